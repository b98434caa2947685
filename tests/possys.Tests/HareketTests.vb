' Register movement imports (Hareket_Al calling module Cihazlar) from the sample files in tests/hareket
' (05.03.2024; two receipts each with a cancelled line, cash and card), and Kasa_Hareket's jobs.
Imports System.Globalization

''' <summary>
''' Each instance builds its own temporary database with one branch, one store, six devices and
''' three stocks; devices 1 to 3 get a command file in the sample folder, while devices 4 to 6 get
''' only the folder.
''' </summary>
Public Class HareketTests
    ''' <summary>
    ''' The sample folder with a trailing slash; device rows and expected paths append file names to
    ''' it.
    ''' </summary>
    ReadOnly VERI As String = Klasor()

    Private Shared Function Klasor() As String
        Dim D As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the test binary's folder until it finds one that holds tests/hareket, so
        ' the tests work at any build output depth.
        Do Until IO.Directory.Exists(IO.Path.Combine(D.FullName, "tests", "hareket"))
            D = D.Parent
        Loop
        Return IO.Path.Combine(D.FullName, "tests", "hareket") & "/"
    End Function

    Public Sub New()
        ' A new file for each instance keeps one test from seeing another's imports.
        SQL_BAGLAN("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "possys_hareket_" & Guid.NewGuid().ToString("N") & ".db"))
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        Baslangic.Sema_Kur()
        SQL_KOS_P("INSERT INTO " & KUL.tfrm & "sube (a_id, a_adi) VALUES (1, 'Merkez')", True)
        SQL_KOS_P("INSERT INTO " & KUL.tfrm & "ambar (a_id, a_adi) VALUES (1, 'Ana Depo')", True)
        ' Each entry is id, code, name, device type and command file name; a_vklas, the movement
        ' folder, is the sample folder for all of them.
        Dim Cihazlar = {({1, "001", "Inter", 300, "KOMUT.001"}), ({2, "002", "EsPos", 302, "KOMUT.002"}), ({3, "003", "Wincor", 301, "KOMUT.003"}),
                        ({4, "004", "NCR", 304, ""}), ({5, "005", "IBM Genius", 305, ""}), ({6, "006", "OL7000", 100, ""})}
        For Each C In Cihazlar
            SQL_KOS_P("INSERT INTO " & KUL.tfrm & "sys_cihaz (a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_cklas, a_vklas, a_oe_klo, a_oe_mik) VALUES (@p0, @p1, @p2, @p3, 1, 1, @p4, @p5, '', '')", True, C(0), C(1), C(2), C(3), VERI & C(4), VERI)
        Next
        For Each S In {({1, "S1", "Ekmek", "8690000000011"}), ({2, "S2", "Süt", "8690000000028"}), ({3, "S3", "Peynir", "8690000000035"})}
            SQL_KOS_P("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_barkod) VALUES (@p0, @p1, @p2, @p3)", True, S(0), S(1), S(2), S(3))
        Next
    End Sub

    ' Hareket_Al as a user runs it: one device ticked (list order = a_kod), a date, whole or incremental.
    Private Function Al(F As Hareket_Al, Cihaz As Integer, Optional Butun As Boolean = True, Optional Tarih As String = "05.03.2024", Optional Oli As String = "") As Hareket_Al
        ' A form passed in is reused, so its log list keeps earlier lines and the line from a
        ' second import lands at index 1.
        If F Is Nothing Then F = New Hareket_Al : F.Show()
        F.TbTarih1.TextBox1.Text = Tarih
        F.CheckBox1.Checked = Butun
        F.TextBox1.Text = Oli
        ' Only item Cihaz-1 stays ticked; e.g. device 3 is item 2.
        For I = 0 To F.CheckedListBox1.Items.Count - 1
            F.CheckedListBox1.SetItemChecked(I, I = Cihaz - 1)
        Next
        F.Button1.PerformClick()
        Return F
    End Function

    ' Headers by type (count, total) | lines by type | payments by type and card code.
    Private Function Ozet(Cihaz As Integer, Optional Onek As String = "sys_hr") As String
        Dim S As String = ""
        ' Each group is written as key, N column and total: FIS2=90 is two FIS headers worth 90,
        ' line rows leave N empty (SAT=110), and payments put the card code there (KRD1=40).
        For Each Q In {"SELECT a_fistur AS K, COUNT(*) AS N, SUM(a_tutar) AS T FROM " & KUL.tfrm & Onek & "mas WHERE a_cihaz = @p0 GROUP BY a_fistur ORDER BY a_fistur",
                       "SELECT a_tur AS K, '' AS N, SUM(a_tutar) AS T FROM " & KUL.tfrm & Onek & "sdet WHERE a_cihaz = @p0 GROUP BY a_tur ORDER BY a_tur",
                       "SELECT a_tur AS K, a_nkod AS N, SUM(a_tutar) AS T FROM " & KUL.tfrm & Onek & "ndet WHERE a_cihaz = @p0 GROUP BY a_tur, a_nkod ORDER BY a_tur, a_nkod"}
            Dim DT = SQL_TABLO_P(Q, Cihaz)
            For I = 0 To DT.Rows.Count - 1
                ' Invariant formatting keeps a total such as 2.5 from printing with a comma.
                S &= NULA(DT, I, "K") & NULA(DT, I, "N") & "=" & NULD(DT, I, "T").ToString(CultureInfo.InvariantCulture) & " "
            Next
            ' The bar is added even after an empty group, so no rows at all reads "| | |".
            S &= "| "
        Next
        Return S.Trim()
    End Function

    <Fact>
    Public Sub Inter_incremental_read_then_no_change_and_its_cancellation_file()
        Dim F = Al(Nothing, 1, Butun:=False)
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD1=40 NAK0=50 |", Ozet(1))
        ' The sys_hri tables hold the cancellation file's contents: one receipt of 40.
        Assert.Equal("FIS1=40 | SAT=40 | |", Ozet(1, "sys_hri"))
        Assert.EndsWith("Iptal Hareketleri Aktarıldı : " & VERI & "IPTAL.001", F.ListBox1.Items(0).ToString())
        ' The stored offset equals the movement file's length, so the whole file was read.
        Assert.Equal(FileLen(VERI & "HR050324.001"), NULD(SQL_TABLO_P("SELECT a_byte FROM " & KUL.tfrm & "sys_okuma WHERE a_cihaz = 1"), 0, "a_byte"))
        F.CheckBox2.Checked = False
        ' Same form and same day: with the offset already at the end, nothing is imported and the
        ' totals stay the same.
        F.Button1.PerformClick()
        Assert.EndsWith(" - Dosyada Değişiklik Yok", F.ListBox1.Items(1).ToString())
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD1=40 NAK0=50 |", Ozet(1))
    End Sub

    <Fact>
    Public Sub EsPos4000_whole_file_and_a_missing_file()
        SQL_KOS_P("UPDATE " & KUL.tfrm & "stok SET a_barkod = '0' || a_barkod", True)
        Dim F = Al(Nothing, 2)
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD2=40 NAK0=50 |", Ozet(2))
        ' Barcodes are kept as text, leading zero and all.
        Assert.Empty(SQL_TABLO_P("SELECT a_sbar FROM " & KUL.tfrm & "sys_hrsdet WHERE a_sbar NOT LIKE '0869%'").Rows)
        Assert.EndsWith("Hareketler Aktarıldı : " & VERI & "HR050324.002", F.ListBox1.Items(0).ToString())
        ' A date with no file logs a not-found line at index 1, after the first import's line.
        Al(F, 2, Tarih:="06.03.2024")
        Assert.EndsWith("Hareket Dosyası Bulunamadı : " & VERI & "HR060324.002", F.ListBox1.Items(1).ToString())
    End Sub

    ' The stored offset: a second incremental read takes only the receipt appended since the first.
    <Fact>
    Public Sub Incremental_read_takes_only_what_was_appended()
        ' Device 2's file is copied to a private folder, so appending to it leaves the sample
        ' unchanged.
        Dim GeciciKlasor = IO.Path.Combine(IO.Path.GetTempPath(), "possys_hareket_" & Guid.NewGuid().ToString("N")) & "/"
        IO.Directory.CreateDirectory(GeciciKlasor)
        IO.File.Copy(VERI & "HR050324.002", GeciciKlasor & "HR050324.002")
        SQL_KOS_P("UPDATE " & KUL.tfrm & "sys_cihaz SET a_vklas = @p0 WHERE a_id = 2", True, GeciciKlasor)
        Dim F = Al(Nothing, 2, Butun:=False)
        ' One more cash receipt of 25, in the file's own line format.
        IO.File.AppendAllText(GeciciKlasor & "HR050324.002", String.Join(vbCrLf, {"16,002,00,FIS,K02,000203", "17,002,00,TAR,05/03/2024,09:45:00",
            "18,002,00,SAT,000001000001,00000000000000002500", "19,002,00,TOP,,2500", "20,002,00,NAK,,2500", "21,002,00,SON,,,"}) & vbCrLf)
        F.Button1.PerformClick()
        ' Three receipts now: 90+25 = 115, and cash 50+25 = 75, with cancellations unchanged.
        Assert.Equal("FIS3=115 | IPT=20 SAT=135 | KRD2=40 NAK0=75 |", Ozet(2))
        ' The next day's log is read from its start, not from the offset left in the day before's.
        IO.File.WriteAllText(GeciciKlasor & "HR060324.002", IO.File.ReadAllText(GeciciKlasor & "HR050324.002").Replace("05/03/2024", "06/03/2024"))
        Al(F, 2, Butun:=False, Tarih:="06.03.2024")
        ' Day two adds all three receipts again: 6 headers worth 115*2 = 230.
        Assert.Equal("FIS6=230 | IPT=40 SAT=270 | KRD2=80 NAK0=150 |", Ozet(2))
    End Sub

    <Fact>
    Public Sub WinCore_receipts_and_a_return_invoice()
        Al(Nothing, 3)
        ' The return invoice appears as an IADE FAT header with ISAT and INAK lines of 25.
        Assert.Equal("FIS2=90 IADE FAT1=25 | IPT=20 ISAT=25 SAT=110 | INAK0=25 KRD3=40 NAK0=50 |", Ozet(3))
    End Sub

    <Fact>
    Public Sub NCR_log_of_the_day_posts_at_its_totals()
        Al(Nothing, 4)
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD4=40 NAK0=50 |", Ozet(4))
        ' Posted in bulk (Kasa_Entegre): the invoice is worth the day's sales, and the retail
        ' customer is debited what the payments credit.
        For Each S In {"INSERT INTO " & KUL.tfrm & "cari (a_id, a_kod, a_adi) VALUES (1, 'PER', 'Perakende')", "INSERT INTO " & KUL.tfrm & "kasa (a_id, a_adi) VALUES (1, 'Kasa')",
                       "INSERT INTO " & KUL.tfrm & "banka (a_id, a_adi) VALUES (1, 'Banka')", "UPDATE " & KUL.tfrm & "sys_cihaz SET a_carid = 1, a_kasid = 1, a_bank4 = 1 WHERE a_id = 4"}
            SQL_KOS_P(S, True)
        Next
        Dim E As New Kasa_Entegre
        E.Show()
        E.Button4.PerformClick()
        ' Row 3 is device 4, as the rows are listed in code order.
        E.DGV1.Rows(3).Selected = True
        E.Button5.PerformClick()
        E.TbTarih1.TextBox1.Text = "05.03.2024"
        E.TbTarih2.TextBox1.Text = "05.03.2024"
        E.RB_1To2.Checked = True
        E.Button2.PerformClick()
        ' The invoice table uses the KUL.tper prefix; the invoice of type 10 carries the day's 90.
        Assert.Equal(90.0, NULD(SQL_TABLO_P("SELECT a_tuttop FROM " & KUL.tper & "stkcmas WHERE a_tur = 10"), 0, "a_tuttop"), 2)
        Dim C = SQL_TABLO_P("SELECT a_borc, a_alacak FROM " & KUL.tfrm & "cari WHERE a_id = 1")
        ' Both of the customer's columns come to 90.
        Assert.Equal({90.0, 90.0}, {Math.Round(NULD(C, 0, "a_borc"), 2), Math.Round(NULD(C, 0, "a_alacak"), 2)})
    End Sub

    <Fact>
    Public Sub IBM_Genius_fixed_width_file()
        ' The routine ends with MsgBox("Bilgiler Cihazdan Alındı."): close it as the user would.
        Dim T As New Timer With {.Interval = 300}
        Dim Kapanan As String = ""
        AddHandler T.Tick, Sub()
                               ' Closes every modal form and records its type name.
                               For Each K In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
                                   Kapanan &= K.GetType().Name : K.Close()
                               Next
                           End Sub
        T.Start()
        Al(Nothing, 5)
        T.Stop()
        ' A non-empty name shows that a modal form came up and was closed.
        Assert.NotEqual("", Kapanan)
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD5=40 NAK0=50 |", Ozet(5))
        ' Line 4 of the first receipt is a free item (0,00 with no discount): it is stored with a_inyuz 0.
        Assert.Equal(1.0, NULD(SQL_TABLO_P("SELECT COUNT(*) AS N FROM " & KUL.tfrm & "sys_hrsdet WHERE a_cihaz = 5 AND a_sira = 4 AND a_inyuz = 0"), 0, "N"))
    End Sub

    <Fact>
    Public Sub Oli7000_chosen_file_is_one_receipt_with_its_cancelled_line_negative()
        ' The header is stamped with today and TTAR.SAAT (HH:mm): one file per minute.
        Al(Nothing, 6, Oli:=VERI & "OLI1.TXT")
        Assert.Equal("FIS1=50 | SAT=50 | |", Ozet(6))
        ' a_miktar*20 = -20 means the quantity was stored as -1.
        Assert.Equal(-20.0, NULD(SQL_TABLO_P("SELECT a_miktar * 20 AS T FROM " & KUL.tfrm & "sys_hrsdet WHERE a_cihaz = 6 AND a_sira = 3 AND a_tutar = -20"), 0, "T"))
        ' The header date is today, in the form TTAR.TR2UK gives.
        Assert.Equal(TTAR.TR2UK(TTAR.TARIH), NULA(SQL_TABLO_P("SELECT MIN(a_tarih) AS T FROM " & KUL.tfrm & "sys_hrmas WHERE a_cihaz = 6"), 0, "T"))
    End Sub

    ' Kasa_Hareket with movements of Inter, EsPos and WinCore imported, those three in the work list.
    Private Function Kasa() As Kasa_Hareket
        ' Devices 1, 2 and 3 are imported whole on one form.
        Dim F = Al(Nothing, 1)
        Al(F, 2) : Al(F, 3)
        Dim K As New Kasa_Hareket
        K.Show()
        ' Button4 lists the devices; the first three rows (001 to 003) are selected and Button5
        ' adds them to DGV2.
        K.Button4.PerformClick()
        For I = 0 To 2
            K.DGV1.Rows(I).Selected = True
        Next
        K.Button5.PerformClick()
        K.TbTarih1.TextBox1.Text = "05.03.2024"
        K.TbTarih2.TextBox1.Text = "05.03.2024"
        Return K
    End Function

    Private Shared Function Satir(K As Kasa_Hareket, R As Integer) As String
        ' Reads the columns in this fixed order, formatted invariantly; e.g. "001 90 20 0 50 40 0
        ' 0 0".
        Return String.Join(" ", {"a_kod", "SAT", "IPT", "GAL", "NAK", "KRD1", "KRD2", "KRD3", "IADE"}.Select(Function(C) Convert.ToString(K.DGV3.Item(C, R).Value, CultureInfo.InvariantCulture)))
    End Function

    <Fact>
    Public Sub Kasa_Hareket_finds_devices_and_the_type_filter_narrows_them()
        Dim K As New Kasa_Hareket
        K.Show()
        K.Button4.PerformClick()
        ' With no filter, all six seeded devices are listed.
        Assert.Equal(6, K.DGV1.Rows.Count)
        K.ComboBox1.Text = "Yazar Kasa"
        K.Button4.PerformClick()
        Assert.Equal("006", NULA(K.DGV1, 0, "a_kod"))
        Assert.Equal(1, K.DGV1.Rows.Count)
    End Sub

    <Fact>
    Public Sub Kasa_Hareket_adds_devices_once_and_removes_the_selected()
        Dim K = Kasa()
        K.DGV1.Rows(0).Selected = True
        ' Adding 001 a second time still leaves three rows.
        K.Button5.PerformClick()
        Assert.Equal(3, K.DGV2.Rows.Count)
        K.DGV2.ClearSelection()
        K.DGV2.Rows(1).Selected = True
        K.Button7.PerformClick()
        ' Removing row 1 drops 002.
        Assert.Equal({"001", "003"}, K.DGV2.Rows.Cast(Of DataGridViewRow)().Select(Function(R) R.Cells("a_kod").Value.ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub Kasa_Hareket_summarises_sales_cancellations_returns_and_payments()
        Dim K = Kasa()
        K.Button1.PerformClick()
        ' Each device's card total lands in its own KRDn column, and only 003 has a return.
        Assert.Equal("001 90 20 0 50 40 0 0 0", Satir(K, 0))
        Assert.Equal("002 90 20 0 50 0 40 0 0", Satir(K, 1))
        Assert.Equal("003 90 20 0 50 0 0 40 25", Satir(K, 2))
        ' Row 3 sums the three devices: 90*3 = 270.
        Assert.Equal("Toplamlar 270 60 0 150 40 40 40 25", Satir(K, 3))
        K.TbTarih1.TextBox1.Text = "06.03.2024"
        K.TbTarih2.TextBox1.Text = "06.03.2024"
        K.Button1.PerformClick()
        ' A day with no imports leaves every total at zero.
        Assert.Equal("Toplamlar 0 0 0 0 0 0 0 0", Satir(K, 3))
    End Sub

    <Fact>
    Public Sub Kasa_Hareket_drills_down_to_items_by_record_type()
        Dim K = Kasa()
        K.Button1.PerformClick()
        ' Focusing device 003 fills DGV4 with its items.
        K.DGV3.CurrentCell = K.DGV3.Item("a_kod", 2)
        ' The items are sorted so the comparison does not depend on the grid's order.
        Dim Kalemler = Function() String.Join(", ", K.DGV4.Rows.Cast(Of DataGridViewRow)().Select(Function(R) R.Cells("a_tur").Value & " " & R.Cells("a_adi").Value & " " & R.Cells("Miktar").Value & " " & R.Cells("Tutar").Value).OrderBy(Function(X) X))
        Assert.Equal("IPT Süt 1 20, ISAT Ekmek 1 25, SAT Ekmek 2 50, SAT Peynir 1 40, SAT Süt 1 20", Kalemler())
        K.ComboBox5.Text = "İptal"
        ' Moving away and back changes the row again, so DGV4 reloads with the type filter
        ' applied.
        K.DGV3.CurrentCell = K.DGV3.Item("a_kod", 0)
        K.DGV3.CurrentCell = K.DGV3.Item("a_kod", 2)
        Assert.Equal("IPT Süt 1 20", Kalemler())
    End Sub

    <Fact>
    Public Sub Kasa_Hareket_deletes_the_movements_of_the_listed_devices_and_dates()
        Dim K = Kasa()
        K.DGV2.ClearSelection()
        K.DGV2.Rows(2).Selected = True
        ' 003 leaves the work list, so its movements must survive the delete.
        K.Button7.PerformClick()
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        ' Answering no deletes nothing.
        K.Button2.PerformClick()
        Assert.Equal("FIS2=90 | IPT=20 SAT=110 | KRD1=40 NAK0=50 |", Ozet(1))
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        K.Button2.PerformClick()
        Assert.Equal("Seçilen Cihazların verilen Tarih arasındaki tüm kayıtları silinecektir.", MesajKutusu.SonMetin)
        Assert.Equal("| | |", Ozet(1))
        Assert.Equal("| | |", Ozet(2))
        Assert.Equal("FIS2=90 IADE FAT1=25 | IPT=20 ISAT=25 SAT=110 | INAK0=25 KRD3=40 NAK0=50 |", Ozet(3))
        ' Two devices remain, so the totals row is now index 2, and it reads all zeros.
        Assert.Equal("Toplamlar 0 0 0 0 0 0 0 0", Satir(K, 2))
    End Sub
End Class
