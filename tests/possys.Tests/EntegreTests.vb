' Posting register movements to accounting (Kasa_Entegre, genel.Entegre_Et_*) and cancelling postings
' (Kasa_Ent_Ipt), through the forms' own buttons, on a database made by the program's schema.
Public Class EntegreTests
    Private Const TAR As String = "15.12.2026"

    Public Sub New()
        SQL_BAGLAN("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "possys_ent_" & Guid.NewGuid().ToString("N") & ".db"))
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        Baslangic.Sema_Kur()
        For Each s In {"INSERT INTO " & KUL.tfrm & "sube (a_id, a_adi) VALUES (1, 'Merkez')",
                       "INSERT INTO " & KUL.tfrm & "ambar (a_id, a_adi) VALUES (1, 'Ana Depo')",
                       "INSERT INTO " & KUL.tfrm & "kasa (a_id, a_adi) VALUES (1, 'Kasa')",
                       "INSERT INTO " & KUL.tfrm & "banka (a_id, a_adi, a_kod) VALUES (1, 'Banka', 'B1')",
                       "INSERT INTO " & KUL.tfrm & "cari (a_id, a_kod, a_adi, a_barkod) VALUES (1, 'PER', 'Perakende', ''), (2, 'C2', 'Ali Veli', '200')",
                       "INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_barkod, a_sakdvor) VALUES (1, 'S1', 'Çay', '111', 18), (2, 'S2', 'Şeker', '222', 8)",
                       "INSERT INTO " & KUL.tfrm & "sys_cihaz (a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_carid, a_kasid, a_bank1) VALUES (1, 'K1', 'Kasa 1', 100, 1, 1, 1, 1, 1)"}
            Assert.True(SQL_KOS(s, False), s)
        Next
    End Sub

    ' A receipt: header, lines (barcode, quantity, price, type) and payments (type, bank slot, amount).
    Private Sub Fis(saat As String, fistur As String, carikod As String, satirlar As Object(,), odemeler As Object(,))
        Dim t As String = TTAR.TR2UK(TAR), top As Double = 0
        For i = 0 To satirlar.GetLength(0) - 1
            Dim tut As Double = satirlar(i, 1) * satirlar(i, 2)
            If satirlar(i, 3) <> "IPT" Then top += tut
            SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_sbar, a_skod, a_sid, a_miktar, a_fiyat, a_tutar, a_intut, a_inyuz, a_nettut, a_perid) VALUES " &
                    "(1, '" & t & "', '" & saat & "', " & i + 1 & ", '" & satirlar(i, 3) & "', '" & satirlar(i, 0) & "', '', 0, " & Str(satirlar(i, 1)) & ", " & Str(satirlar(i, 2)) & ", " & Str(tut) & ", 0, 0, " & Str(tut) & ", 0)", False)
        Next
        For i = 0 To odemeler.GetLength(0) - 1
            SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar, a_taksay) VALUES " &
                    "(1, '" & t & "', '" & saat & "', " & i + 1 & ", '" & odemeler(i, 0) & "', '" & odemeler(i, 1) & "', 0, " & Str(odemeler(i, 2)) & ", " & odemeler(i, 3) & ")", False)
        Next
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_indirim, a_entegre) VALUES " &
                "(1, '" & t & "', '" & saat & "', '" & fistur & "', '" & saat & "', '" & carikod & "', '', " & Str(top) & ", 0, 'H')", False)
    End Sub

    Private Function Deger(sql As String) As Double
        Return NULD(SQL_TABLO(sql), 0, "d")
    End Function

    ' Finds the device, puts it on the work list and posts the day ("G" bulk, "T" one to one).
    Private Function Entegre_Et(birebir As Boolean, Optional bitis As String = TAR) As Kasa_Entegre
        Dim F As New Kasa_Entegre
        F.Show()
        F.Button4.PerformClick()
        F.DGV1.Rows(0).Selected = True
        F.Button5.PerformClick()
        F.TbTarih1.TextBox1.Text = TAR
        F.TbTarih2.TextBox1.Text = bitis
        F.RB_1to1.Checked = birebir
        F.RB_1To2.Checked = Not birebir
        F.Button2.PerformClick()
        Assert.Equal("Entegrasyon İşlemi Tamamlandı", MesajKutusu.SonMetin)
        Return F
    End Function

    Private Sub Bakiye_Sifir_Mi()
        For Each t In {"cari", "kasa", "banka"}
            Assert.Equal(0.0, Deger("SELECT SUM(IFNULL(a_borc, 0) - IFNULL(a_alacak, 0)) AS d FROM " & KUL.tfrm & t), 6)
        Next
        Assert.Equal(0.0, Deger("SELECT SUM(IFNULL(a_kalan, 0)) AS d FROM " & KUL.tfrm & "stok"), 6)
    End Sub

    <Fact>
    Public Sub Bulk_posting_makes_one_invoice_with_cash_and_card_vouchers_and_cancelling_restores_every_balance()
        Fis("10:00", "FIS", "", {{"111", 3, 11.8, "SAT"}, {"222", 1, 5, "SAT"}, {"222", 1, 5, "IPT"}}, {{"NAK", "0", 20.4, 0}})
        Fis("11:00", "FIS", "K", {{"111", 1, 11.8, "SAT"}, {"999", 1, 2, "SAT"}}, {{"KRD", "1", 13.8, 0}})
        ' Two days: the unknown barcode of the first is reported once, not again for the second.
        Dim F = Entegre_Et(False, "16.12.2026")
        Assert.Equal(1, Split(F.TextBox1.Text, "999").Length - 1)
        ' The summary (device row and totals row) and the drill-down of the device, by type.
        F.ComboBox5.SelectedIndex = 2
        F.Button1.PerformClick()
        Assert.Equal(2, F.DGV3.Rows.Count)
        Assert.Equal(54.2, NULD(F.DGV3, 1, "SAT"), 2)
        Assert.Equal(20.4, NULD(F.DGV3, 1, "NAK"), 2)
        Assert.Equal(5.0, NULD(F.DGV3, 1, "IPT"), 2)
        F.DGV3.CurrentCell = F.DGV3.Item("a_kod", 1)
        F.DGV3.CurrentCell = F.DGV3.Item("a_kod", 0)
        Assert.Equal(1, F.DGV4.Rows.Count)
        Assert.Equal("222", NULA(F.DGV4, 0, "a_sbar"))
        F.DGV2.Rows(0).Selected = True
        F.Button7.PerformClick()
        Assert.Equal(0, F.DGV2.Rows.Count)
        Assert.Equal(1.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & "stkcmas WHERE a_tur = 10"))
        Assert.Equal(4.0, Deger("SELECT a_cikan AS d FROM " & KUL.tfrm & "stok WHERE a_id = 1"))
        Assert.Equal(0.0, Deger("SELECT IFNULL(a_cikan, 0) AS d FROM " & KUL.tfrm & "stok WHERE a_id = 2"))
        Assert.Equal(4.0, Deger("SELECT a_cikan AS d FROM " & KUL.tfrm & "ambarstok WHERE a_ambar_id = 1 AND a_stok_id = 1"))
        Assert.Equal(47.2, Deger("SELECT a_borc AS d FROM " & KUL.tfrm & "cari WHERE a_id = 1"), 2)
        Assert.Equal(34.2, Deger("SELECT a_alacak AS d FROM " & KUL.tfrm & "cari WHERE a_id = 1"), 2)
        Assert.Equal(20.4, Deger("SELECT a_borc AS d FROM " & KUL.tfrm & "kasa WHERE a_id = 1"), 2)
        Assert.Equal(13.8, Deger("SELECT a_borc AS d FROM " & KUL.tfrm & "banka WHERE a_id = 1"), 2)
        Assert.Equal(0.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tfrm & "sys_hrmas WHERE a_entegre = 'H'"))

        Dim I As New Kasa_Ent_Ipt
        I.Show()
        I.TbTarih1.TextBox1.Text = TAR
        I.TbTarih2.TextBox1.Text = TAR
        I.Button1.PerformClick()
        Assert.Equal(1, I.DGV1.Rows.Count)
        I.Button2.PerformClick()
        I.Button4.PerformClick()
        Assert.Equal("Seçilen Entegrasyon Hareketleri Silindi.", MesajKutusu.SonMetin)
        Bakiye_Sifir_Mi()
        For Each t In {"stkcmas", "stkcdet", "stkhmas", "stkhdet", "faturakapat", "nakitgc"}
            Assert.Equal(0.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & t))
        Next
        Assert.Equal(0.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tfrm & "sys_hrmas WHERE a_entegre = 'E'"))
    End Sub

    <Fact>
    Public Sub One_to_one_posting_makes_an_invoice_a_receipt_for_slips_customers_invoices_returns_and_expense_vouchers()
        Fis("10:00", "FIS", "", {{"111", 1, 10, "SAT"}}, {{"NAK", "0", 10, 0}})
        Fis("10:05", "FIS", "", {{"222", 2, 5, "SAT"}}, {{"KRD", "1", 10, 3}})
        Fis("10:10", "FIS", "200", {{"111", 1, 10, "SAT"}}, {{"NAK", "0", 10, 0}})
        Fis("10:20", "FAT", "C2", {{"222", 1, 5, "SAT"}}, {{"NAK", "0", 5, 0}})
        Fis("10:30", "IADE FAT", "", {{"111", 1, 10, "ISAT"}}, {{"INAK", "0", 10, 0}})
        Fis("10:35", "IADE FAT", "", {{"222", 1, 5, "ISAT"}}, {{"INAK", "0", 5, 0}})
        Fis("10:40", "GPS", "C2", {{"222", 4, 1, "GAL"}}, {{"NAK", "0", 4, 0}})
        Entegre_Et(True)
        Assert.Equal(4.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & "stkcmas WHERE a_tur = 10"))
        ' Each return receipt is its own return invoice.
        Assert.Equal(2.0, Deger("SELECT COUNT(DISTINCT a_id) AS d FROM " & KUL.tper & "stkcmas WHERE a_tur = 12"))
        Assert.Equal(1.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & "stkgmas WHERE a_tur = 88"))
        ' The card sale in 3 installments is one bank voucher row an installment.
        Assert.Equal(3.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & "nakitgc WHERE a_tur = 65"))
        Assert.Equal(-1.0, Deger("SELECT a_kalan AS d FROM " & KUL.tfrm & "stok WHERE a_id = 1"))
        Assert.Equal(2.0, Deger("SELECT a_kalan AS d FROM " & KUL.tfrm & "stok WHERE a_id = 2"))
        Assert.Equal(0.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tfrm & "sys_hrmas WHERE a_entegre = 'H'"))

        Dim I As New Kasa_Ent_Ipt
        I.Show()
        I.TbTarih1.TextBox1.Text = TAR
        I.TbTarih2.TextBox1.Text = TAR
        I.Button1.PerformClick()
        I.Button2.PerformClick()
        I.Button4.PerformClick()
        Bakiye_Sifir_Mi()
        Assert.Equal(0.0, Deger("SELECT COUNT(*) AS d FROM " & KUL.tper & "nakitgc"))
    End Sub

    <Fact>
    Public Sub A_partly_cancelled_expense_voucher_line_keeps_its_net_price()
        Fis("10:40", "GPS", "C2", {{"111", 4, 11.8, "GAL"}, {"111", 1, 11.8, "IPT"}}, {{"NAK", "0", 35.4, 0}})
        Entegre_Et(True)
        ' 3 left at the stored net price 10: 30, VAT 5.40.
        Assert.Equal(3.0, Deger("SELECT a_mik AS d FROM " & KUL.tper & "stkgdet"))
        Assert.Equal(35.4, Deger("SELECT a_tutar AS d FROM " & KUL.tper & "stkgdet"), 2)
        Assert.Equal(5.4, Deger("SELECT a_kdvtut AS d FROM " & KUL.tper & "stkgdet"), 2)
    End Sub

    <Fact>
    Public Sub Posting_refuses_a_missing_date_dates_out_of_order_and_no_device()
        Dim F As New Kasa_Entegre
        F.Show()
        F.TbTarih1.TextBox1.Text = ""
        F.Button2.PerformClick()
        Assert.Equal("Geçerli bir başlangıç tarihi belirtiniz.", MesajKutusu.SonMetin)
        F.TbTarih1.TextBox1.Text = "16.12.2026"
        F.TbTarih2.TextBox1.Text = TAR
        F.Button2.PerformClick()
        Assert.Equal("Tarihler Hatalı", MesajKutusu.SonMetin)
        F.TbTarih2.TextBox1.Text = "16.12.2026"
        F.Button2.PerformClick()
        Assert.Equal("Cihaz Seçiniz.", MesajKutusu.SonMetin)
        Dim I As New Kasa_Ent_Ipt
        I.Show()
        I.Button4.PerformClick()
        Assert.Equal("Silinmek İstenilen Entegrasyonlar Seşilmemiş.", MesajKutusu.SonMetin)
    End Sub
End Class
