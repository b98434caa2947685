' Turns unposted point-of-sale receipts of one device and one day into stock invoices, one invoice
' per receipt. Entegre_Et_Fis_1To1 reads the device card, then for each receipt still marked 'H'
' it builds an invoice header and its grouped sale lines, applies cancellations to those lines,
' and writes back the header totals. It then adds an account transaction, copies the invoice into
' the stock movement tables, lowers stock per line, and records cash and card payments as vouchers
' linked to the invoice through faturakapat rows. Only after all of that is the receipt set to
' 'E'. SqlDizgi doubles quotes in text placed inside the built SQL strings.
Imports System.Data.SqlClient
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports eyaz

Partial Module genel

    ''' <summary>
    ''' Cihaz is the device id used as a key in every source query and in the generated codes. Tar
    ''' is passed through TTAR.TR2UK before it is used as a date filter. TextBox1 is passed ByRef,
    ''' so each barcode that has no stock card is added to it on a new line and the caller sees the
    ''' whole list when the method returns.
    ''' </summary>
    Sub Entegre_Et_Fis_1To1(ByVal Cihaz As Long, ByVal Tar As String, ByRef TextBox1 As String)
        Dim Sql$ = ""
        Dim VListe As New DataTable
        Dim SbarTAB As New DataTable
        Dim KasTAB As New DataTable
        Dim DETTAB As New DataTable
        ' sc_tur, sc_tid and sc_sıra together form the key of the invoice under construction:
        ' type, id and line sequence. The type is set to 10 for each receipt, and the id is drawn
        ' again for each receipt.
        Dim sc_tur As Integer = 0
        Dim sc_tid As Long = 0
        Dim sc_sıra As Integer = 0
        Dim DevamEt As Integer = 0
        Dim ROW_TO_CREAT As Integer = 0
        Dim Fis_Tur As Integer = 0
        ' These working amounts are reused for the sale lines, the cancellations and the totals.
        ' Each one is set again before it is read for a new row, except Kdv_Oran in the
        ' cancellation loop, which keeps the value last set there.
        Dim Sbr_Mik As Double = 0.0
        Dim Sbr_Fiy As Double = 0.0
        Dim Sbr_Tut As Double = 0.0
        Dim Kas_Tut As Double = 0.0
        Dim Kdv_Oran As Double = 0.0
        Dim Kdv_Crp As Double = 0.0
        Dim Kdv_Tut As Double = 0.0
        Dim Tot_Isk As Double = 0.0
        Dim Ind_Tut As Double = 0.0
        Dim Odm_Tut As Double = 0.0
        Dim Dekont_Id As Long = 0
        Dim Ack_Str$ = ""
        Dim m_ID As Long = 0
        Sql = ""
        Sql = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        Sql += " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo,"
        Sql += " a_bank11, a_bank12,a_bank13, a_bank14, a_bank15, a_bank16, a_bank17, a_bank18, a_bank19, a_bank20 "
        Sql += " FROM " & KUL.tfrm & "sys_cihaz"
        Sql += " WHERE(a_id = " & Cihaz & ")"
        ' The device card is read once, and every later NULN(KasTAB, 0, ...) takes its value from
        ' row 0. That value can be the account, warehouse, store, cash box or one of the twenty
        ' bank ids.
        KasTAB = SQL_TABLO(Sql, "T", False, False, False)

        Sql = ""
        Sql = "SELECT        a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_indirim, a_entegre"
        Sql += " FROM " & KUL.tfrm & "sys_hrmas"
        Sql += " WHERE "
        Sql += " (a_cihaz = " & Cihaz & ") AND "
        Sql += " (a_tarih = '" & SqlDizgi(TTAR.TR2UK(Tar)) & "') AND "
        Sql += " (a_carikod IN ('','K')) AND "
        Sql += " (a_fistur = 'FIS') AND "
        Sql += " (a_entegre ='H')"
        Sql += " ORDER BY a_tarih"
        ' Candidate receipts are restricted to this device and this date, to type 'FIS', to
        ' a_carikod of '' or 'K', and to a_entegre = 'H'. That flag is what keeps a receipt from
        ' being posted twice. The ORDER BY column is fixed to a single value by the WHERE clause,
        ' so within the day the row order is left to the database.
        VListe = SQL_TABLO(Sql, "T", False, False, False)
        ' If no receipt is found, the method returns before it writes anything, and TextBox1 is
        ' left unchanged.
        If VListe.Rows.Count = 0 Then Return
        ' Each receipt row is identified by device, date and a_saat. Those three values join it to
        ' its sale, cancellation and payment detail rows further down.
        For DevamEt = 0 To VListe.Rows.Count - 1
            sc_tur = 10

            ' The value returned here becomes the invoice id. It is reused as a_id, a_fatid and
            ' the faturakapat a_fid for every row written for this receipt.
            sc_tid = TSAY.MAX_FIS_SCFAT(sc_tur, 1)
            Sql = "" : Sql = "INSERT INTO " & KUL.tper & "stkcmas"
            Sql += " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
            Sql += " Select "
            Sql += " " & sc_tur & " as a_tur,"
            Sql += " " & sc_tid & " as a_id,"
            ' a_kod is the device id and the invoice id joined by a hyphen, for example device 3
            ' and id 120 give '3-120'. a_bno uses the receipt's own a_fisno in the same way.
            Sql += " '" & Cihaz & "-" & sc_tid & "' as a_kod,"
            Sql += " '" & Cihaz & "-" & SqlDizgi(NULA(VListe, DevamEt, "a_fisno")) & "' as a_bno,"
            Sql += " 'POS-SYS_Fiş " & Cihaz & " " & SqlDizgi(NULA(VListe, DevamEt, "a_tarih")) & " Satışları ' as a_ack,"
            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_tarih,"
            Sql += " " & NULN(KasTAB, 0, "a_carid") & " as a_cari_id,"
            Sql += " " & NULN(KasTAB, 0, "a_depo") & " as a_ambar_id,"
            ' The discount, VAT and total fields start at zero here. They are overwritten by the
            ' UPDATE further down once the lines, after cancellations, have been summed.
            Sql += " " & 0 & " as a_giskonto,"
            Sql += " " & 0 & " as a_isktop,"
            Sql += " " & 0 & " as a_kdvtop,"
            Sql += " " & 0 & " as a_tuttop,"
            Sql += " " & Val(KUL.KOD) & " as a_cuser,"
            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_cdate,"
            ' The creation and modification times take the receipt's a_saat text, placed after a
            ' fixed date part of 01.01.1900.
            Sql += " '" & "01.01.1900 " & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "' as a_ctime,"
            Sql += " " & Val(KUL.KOD) & " as a_muser,"
            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_mdate,"
            Sql += " '" & "01.01.1900 " & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "' as a_mtime,"
            Sql += " " & 0 & " as a_bloke,"
            Sql += " " & 1 & " as a_kesin,"
            Sql += " '" & "" & "' as a_fcari,"
            Sql += " '" & "" & "' as a_fadres1,"
            Sql += " '" & "" & "' as a_fadres2,"
            Sql += " '" & "" & "' as a_fvno,"
            Sql += " '" & "" & "' as a_fvda,"
            Sql += " '" & "A" & "' as a_ka,"
            Sql += " '" & "" & "' as a_irsaliye,"
            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_irsaliyetar,"
            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_vadetarihi,"
            Sql += " " & 0 & " as a_fattur,"
            Sql += " " & 0 & " as a_katur,"
            Sql += " " & 0 & " as a_kayer,"
            Sql += " " & 0 & " as a_taksay,"
            Sql += " " & 0 & " as a_dkatur,"
            Sql += " " & 0 & " as a_dkayer,"
            Sql += " " & 0 & " as a_dtaksay,"
            Sql += " " & 0 & " as a_harpuan,"
            Sql += " " & 0 & " as a_kdvtevora,"
            Sql += " " & 0 & " as a_kdvtevtut,"
            Sql += " " & 0 & " as a_otvtop,"
            Sql += " " & 0 & " as a_kdvyuv,"
            ' a_sube_id comes from the device card's a_magaza. The same value is used for the
            ' lines, the account transaction and the vouchers.
            Sql += " " & NULN(KasTAB, 0, "a_magaza") & " as a_sube_id"

            ' Everything else for this receipt runs only if the header insert succeeds. Otherwise
            ' the receipt keeps 'H' and the loop moves on to the next one.
            If SQL_KOS(Sql) = True Then
                ' ***** SATIRLAR *****
                Sql = ""
                ' Sale rows ('SAT') of this receipt are grouped by barcode, price, a_perid and
                ' discount percent. Two sales of the same barcode at the same price, person and
                ' discount therefore become one invoice line, with summed quantity, gross amount,
                ' discount amount and net amount.
                Sql = "SELECT "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
                Sql += " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
                Sql += " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
                Sql += " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
                Sql += " WHERE "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & NULN(VListe, DevamEt, "a_cihaz") & ") AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "') AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_saat = '" & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "') AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') AND "
                Sql += " (" & KUL.tfrm & "sys_hrsdet.a_tur = 'SAT')"
                Sql += " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
                Sql += " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"
                SbarTAB = SQL_TABLO(Sql, "T", False, False, False)

                ' The sequence is reset for each invoice. It is raised before the stock-card
                ' lookup, so a barcode that is not found still uses up a number and leaves a gap
                ' in a_sira.
                sc_sıra = 0

                For IDAL = 0 To SbarTAB.Rows.Count - 1
                    sc_sıra += 1

                    ' ST_KART.BUL fills ST_KART.SKART when it finds the card. The lines below read
                    ' the card id, unit multiplier, VAT rate, name and unit from SKART, so they
                    ' must stay after this check.
                    If ST_KART.BUL(NULA(SbarTAB, IDAL, "a_sbar")) = False Then
                        TextBox1 &= vbNewLine & NULA(SbarTAB, IDAL, "a_sbar")
                    Else
                        ' Göze Göre En Uygun Kaleme Uyarla
                        Sbr_Mik = NULD(SbarTAB, IDAL, "TMIK")
                        Sbr_Fiy = NULD(SbarTAB, IDAL, "a_fiyat")
                        ' The quantity is scaled by the card's S98_Carpan, and the price is
                        ' recomputed so that the gross amount stays the same. Example: TMIK 3 at
                        ' price 10 with multiplier 2 gives Sbr_Tut 30, Sbr_Mik 6 and Sbr_Fiy 5.
                        Sbr_Tut = Sbr_Mik * Sbr_Fiy
                        Sbr_Mik = Sbr_Mik * ST_KART.SKART.S98_Carpan
                        Sbr_Fiy = Sbr_Tut / Sbr_Mik
                        ' *******************************************************
                        Kdv_Oran = Val(ST_KART.SKART.S08_sakdvor)
                        ' The price is taken to include VAT, so it is divided by 1 + rate/100.
                        ' Continuing the example with rate 18: 5 / 1.18 ≈ 4.2373, times 6 ≈ 25.42.
                        ' A 10 percent a_inyuz leaves ≈ 22.88, and the VAT on that is ≈ 4.12.
                        Kdv_Crp = 1 + (Kdv_Oran / 100)
                        Sbr_Fiy /= Kdv_Crp
                        Kas_Tut = Sbr_Fiy * Sbr_Mik
                        Kas_Tut -= ((Kas_Tut / 100) * NULD(SbarTAB, IDAL, "a_inyuz"))
                        Kdv_Tut = ((Kas_Tut / 100) * Kdv_Oran)
                        '************** SATIR BAS **************************************************************
                        Sql = "" : Sql = "INSERT INTO " & KUL.tper & "stkcdet"
                        Sql += " (a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar, a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                        Sql += " Select "
                        Sql += " " & sc_tur & " as a_tur,"
                        Sql += " " & sc_tid & " as a_id,"
                        Sql += " " & sc_sıra & " as a_sira,"
                        Sql += " " & sc_sıra & " as a_sirano,"
                        Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' as a_tarih,"
                        Sql += " " & NULN(KasTAB, 0, "a_carid") & " as a_cari_id,"
                        Sql += " " & ST_KART.SKART.S00_id & " as a_stok_id,"
                        Sql += " " & NULN(KasTAB, 0, "a_depo") & " as a_ambar_id,"
                        Sql += " " & 0 & " as a_did,"
                        Sql += " " & 0 & " as a_dtut,"
                        Sql += " " & 0 & " as a_dkur,"
                        Sql += " " & Sbr_Mik & " as a_mik,"
                        ' a_brmfiy and a_sbrmfiy store the summed gross amount divided by the
                        ' scaled quantity (30 / 6 = 5 in the example), not the VAT-free price. The
                        ' cancellation search later matches against this stored value.
                        Sql += " " & NULD(SbarTAB, IDAL, "TTUT") / Sbr_Mik & " as a_brmfiy,"
                        Sql += " " & Kdv_Oran & " as a_kdv,"
                        Sql += " " & Kdv_Tut & " as a_kdvtut,"
                        Sql += " " & 0 & " as a_isk,"
                        Sql += " " & 0 & " as a_isk1,"
                        Sql += " " & 0 & " as a_isk2,"
                        Sql += " " & 0 & " as a_isk3,"
                        Sql += " " & 0 & " as a_isk4,"
                        Sql += " " & 0 & " as a_isk5,"
                        ' The discount and line total are the summed receipt values IND_TUT and
                        ' NET_TUT taken directly. Only a_kdvtut comes from the calculation above.
                        Sql += " " & NULD(SbarTAB, IDAL, "IND_TUT") & " as a_isktut,"
                        Sql += " " & NULD(SbarTAB, IDAL, "NET_TUT") & " as a_tutar,"
                        ' The card name is written as the line description. Apostrophes are
                        ' doubled here in the same way SqlDizgi does it.
                        Sql += " '" & Replace(ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
                        Sql += " " & 0 & " as a_otv,"
                        Sql += " " & 0 & " as a_otvtut,"
                        Sql += " " & NULN(SbarTAB, IDAL, "a_perid") & " as a_perid,"
                        Sql += " " & 0 & " as a_bloke,"
                        Sql += " " & 1 & " as a_kesin, "
                        Sql += " " & sc_tur & " as a_fattur,"
                        Sql += " " & sc_tid & " as a_fatid,"
                        Sql += " '" & SqlDizgi(ST_KART.SKART.S03_birim) & "' as a_sbrm,"
                        Sql += " " & 1 & " as a_sbrmcrp,"
                        Sql += " " & Sbr_Mik & " as a_sbrmmik,"
                        Sql += " " & NULD(SbarTAB, IDAL, "TTUT") / Sbr_Mik & " as a_sbrmfiy,"
                        ' a_gsisko keeps the receipt's discount percent and a_gsiskt keeps its
                        ' discount amount. The partial-cancellation UPDATE reads a_inyuz again
                        ' from the cancellation row rather than from these columns.
                        Sql += " " & NULN(KasTAB, 0, "a_magaza") & " as a_sube_id, "
                        Sql += " " & NULD(SbarTAB, IDAL, "a_inyuz") & " as a_gsisko,"
                        Sql += " " & NULD(SbarTAB, IDAL, "IND_TUT") & " as a_gsiskt"

                        If SQL_KOS(Sql) = True Then

                        Else
                            ' SATIR EKLENEMEDİ: the run stops before totals, stock and payments,
                            ' so this receipt and the ones after it stay 'H'.
                            Exit Sub
                        End If
                        '************** SATIR SON **************************************************************
                    End If
                Next
                ' ***** İPTALLER *****
                Sql = ""
                ' This query is the same as the sale query except that it selects 'IPT' rows.
                ' These are cancellations, and they are applied to the lines just inserted for
                ' this invoice instead of being added as new lines.
                Sql = "SELECT "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
                Sql += " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
                Sql += " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
                Sql += " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
                Sql += " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
                Sql += " WHERE "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & NULN(VListe, DevamEt, "a_cihaz") & ") AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "') AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_saat = '" & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "') AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') AND "
                Sql += " (" & KUL.tfrm & "sys_hrsdet.a_tur = 'IPT')"
                Sql += " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                Sql += " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
                Sql += " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"
                SbarTAB = SQL_TABLO(Sql, "T", False, False, False)

                For IDAL = 0 To SbarTAB.Rows.Count - 1
                    If ST_KART.BUL(NULA(SbarTAB, IDAL, "a_sbar")) = False Then
                        TextBox1 &= vbNewLine & NULA(SbarTAB, IDAL, "a_sbar")
                    Else

                        ' Göze Göre En Uygun Kaleme Uyarla
                        Sbr_Mik = NULD(SbarTAB, IDAL, "TMIK")
                        Sbr_Fiy = NULD(SbarTAB, IDAL, "a_fiyat")
                        Sbr_Tut = Sbr_Mik * Sbr_Fiy
                        ' The cancelled quantity is scaled by the same card multiplier as the
                        ' sales, so it can be compared with a_mik. Sbr_Fiy stays the gross unit
                        ' price, which matches what a_brmfiy holds.
                        Sbr_Mik = Sbr_Mik * ST_KART.SKART.S98_Carpan
                        Sbr_Fiy = Sbr_Tut / Sbr_Mik
                        ' *******************************************************

                        Kas_Tut = Sbr_Fiy * Sbr_Mik
                        Kas_Tut -= ((Kas_Tut / 100) * NULD(SbarTAB, IDAL, "a_inyuz"))
                        Kdv_Tut = ((Kas_Tut / 100) * Kdv_Oran)


                        ' Brm_Isk, the discount per unit, is computed in SQL by dividing a_isktut
                        ' by a_mik.
                        Sql = "SELECT     a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik, a_isktut, a_isktut / a_mik AS Brm_Isk"
                        Sql += " FROM " & KUL.tper & "stkcdet "
                        ' The first search looks for a line of this invoice with the same stock id
                        ' and a rounded unit price equal to kurus(Sbr_Fiy, 2). The line's quantity
                        ' must be at least the cancelled amount, and its discount per unit must
                        ' equal the cancellation's IND_TUT divided by the scaled quantity.
                        Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ") AND (ROUND(a_brmfiy, 2) = " & kurus(Sbr_Fiy, 2) & ")"
                        Sql += " AND (a_mik >= " & Sbr_Mik & ") AND (a_isktut / a_mik = " & NULD(SbarTAB, IDAL, "IND_TUT") / Sbr_Mik & ") "
                        DETTAB = SQL_TABLO(Sql, "T", False, False, False)
                        ' If nothing matches, the search is repeated without the discount
                        ' condition and with an unrounded price comparison. Either way, only row 0
                        ' of the result is used.
                        If DETTAB.Rows.Count = 0 Then
                            Sql = "" : Sql = "SELECT a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik"
                            Sql += " FROM " & KUL.tper & "stkcdet "
                            Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ") AND (a_brmfiy = " & Sbr_Fiy & ")"
                            Sql += " AND (a_mik >= " & Sbr_Mik & ")"
                            DETTAB = SQL_TABLO(Sql, "T", False, False, False)
                        End If

                        ' A cancellation with no line large enough takes the empty branch, and the
                        ' invoice lines stay as they are. An exact quantity match removes the
                        ' line. A smaller cancellation reduces the line.
                        If NULD(DETTAB, 0, "a_mik") >= Sbr_Mik Then
                            If NULD(DETTAB, 0, "a_mik") = Sbr_Mik Then
                                ' Satırı Sil
                                Sql = "DELETE "
                                Sql += " FROM " & KUL.tper & "stkcdet "
                                Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ") AND (a_sira = " & NULN(DETTAB, 0, "a_sira") & ")"
                                SQL_KOS(Sql, False)
                            Else
                                ' The remaining quantity is the line quantity minus the cancelled
                                ' quantity. Example: 6 − 2 = 4. With a_brmfiy 5, VAT 18 and
                                ' a_inyuz 10 this gives 5 / 1.18 × 4 ≈ 16.95, a discount ≈ 1.69,
                                ' net ≈ 15.25 and VAT ≈ 2.75. These are written back as a_isktut,
                                ' a_kdvtut and a_tutar ≈ 18.00.
                                Sbr_Mik = NULD(DETTAB, 0, "a_mik") - Sbr_Mik
                                Sbr_Fiy = NULD(DETTAB, 0, "a_brmfiy")
                                ' Göze Göre En Uygun Kaleme Uyarla
                                Kdv_Oran = ST_KART.SKART.S08_sakdvor
                                Kdv_Crp = 1 + (Kdv_Oran / 100)
                                Sbr_Fiy /= Kdv_Crp
                                Kas_Tut = Sbr_Fiy * Sbr_Mik
                                Ind_Tut = ((Kas_Tut / 100) * NULD(SbarTAB, IDAL, "a_inyuz"))
                                Kas_Tut -= Ind_Tut
                                Kdv_Tut = ((Kas_Tut / 100) * Kdv_Oran)

                                Sql = "UPDATE "
                                Sql += " " & KUL.tper & "stkcdet "
                                Sql += " SET "
                                Sql += " a_mik     = " & Sbr_Mik & ", "
                                Sql += " a_sbrmmik = " & Sbr_Mik & ", "
                                Sql += " a_isktut  = " & Ind_Tut & ", "
                                Sql += " a_kdvtut  = " & Kdv_Tut & ", "
                                ' After a partial cancellation, a_tutar holds the recomputed net
                                ' plus VAT. a_brmfiy and a_sbrmfiy are not updated.
                                Sql += " a_tutar   = " & Kas_Tut + Kdv_Tut & ""
                                Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ") AND (a_sira = " & NULN(DETTAB, 0, "a_sira") & ")"
                                SQL_KOS(Sql, False)
                            End If
                        Else
                            ' MİKTAR SORUNU
                        End If
                    End If
                Next
                ' ***** MAS ÜST TOPLAMLARI *****
                Sql = "" : Sql = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT, SUM(a_isktut) AS ISK"
                Sql += " FROM " & KUL.tper & "stkcdet"
                Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ")"
                DETTAB = SQL_TABLO(Sql, "T", False, False, False)
                Kas_Tut = NULD(DETTAB, 0, "TUT")

                ' MAS TOPLAMLARINI GÜNCELLE
                Sql = ""
                Sql = "Update " & KUL.tper & "stkcmas"
                Sql += " SET "
                Sql += " a_kdvtop = " & NULD(DETTAB, 0, "KDV") & ", "
                Sql += " a_tuttop = " & NULD(DETTAB, 0, "TUT") & ", "
                Sql += " a_isktop = " & NULD(DETTAB, 0, "ISK") & " "
                Sql += " WHERE a_tur = " & sc_tur & " AND a_id = " & sc_tid & ""
                ' The result of the header update is checked, but the processing continues either
                ' way.
                If SQL_KOS(Sql) = True Then

                Else
                    ' MAS KAYDI GÜNCELLENEMEDİ
                End If

                ' The transaction takes the device card's a_carid as both its entity id and
                ' reference id, and the invoice code Cihaz-sc_tid as both its operation number and
                ' document number. It points back to the invoice through T11_YER_ID and
                ' T12_YER_TUR.
                Dim TRS_CL As New TERS_ISLEM

                TRS_CL.T03_T_ID = NULN(KasTAB, 0, "a_carid")              ' Varlık ID
                TRS_CL.T04_ISLEM_No = Cihaz & "-" & sc_tid         ' Varlık İşlem No'su
                TRS_CL.T05_BELGE_No = Cihaz & "-" & sc_tid        'Varlık Belge No'su
                TRS_CL.T06_REF_ID = NULN(KasTAB, 0, "a_carid")      ' Varlık Fatura Ref ID'si
                TRS_CL.T07_TARIH = NULA(VListe, DevamEt, "a_tarih")           ' Varlık Tarihi
                TRS_CL.T08_ACK = "POS-SYS_Fiş " & Cihaz & " " & NULA(VListe, DevamEt, "a_tarih") & " Satışları"   ' Varlık Açıklaması
                TRS_CL.T09_MEBLA = Kas_Tut       ' Varlık Meblağı
                TRS_CL.T10_YER = "FATURA"         ' Varlık İşlem Yeri
                TRS_CL.T11_YER_ID = sc_tid     ' Varlık İşlem Yeri ID
                TRS_CL.T12_YER_TUR = sc_tur   ' Varlık İşlem Yeri TÜR'ü Fatura TÜR'ü
                TRS_CL.T13_TIP = "FATURA"         ' Varlık Tipi
                TRS_CL.T14_VTARIH = NULA(VListe, DevamEt, "a_tarih")
                TRS_CL.T18_SUBE_ID = NULN(KasTAB, 0, "a_magaza")
                ' BG.cari_guncelle is called with the account id, the invoice total and "B+" only
                ' when EKLE returns True. A failed insert skips that call, and processing still
                ' goes on to the stock copy.
                If TRS_CL.EKLE(sc_tur) = True Then
                    BG.cari_guncelle(NULN(KasTAB, 0, "a_carid"), Kas_Tut, "B+")
                End If

                ' DEPO MİKTARLARINI GÜNCELLE
                Dim AAMBAR_ID As Double = 0
                Dim ASTOK_ID As Double = 0
                Dim AMIK As Double = 0
                Dim ROW_AMBAR As Integer = 0
                Dim TAB_AMBAR As New DataTable
                Dim ISLET_TIP$ = ""
                ' With sc_tur set to 10 above, ISLET_TIP becomes "C". The header and line copies
                ' are written with that value as a_gc, and the per-line stock calls are chosen by
                ' it.
                If sc_tur = 10 Then
                    ISLET_TIP = "C"
                End If
                If ISLET_TIP$ = "" Then Return
                ' The invoice header is copied as it stands after the total update into stkhmas,
                ' with the a_gc value added. The line copy and the stock changes depend on this
                ' insert succeeding.
                Sql = "" : Sql = "INSERT INTO " & KUL.tper & "stkhmas"
                Sql += " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
                Sql += " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
                Sql += " SELECT '" & ISLET_TIP & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
                Sql += " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
                Sql += " FROM " & KUL.tper & "stkcmas"
                Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ")"
                If SQL_KOS(Sql, False) = True Then


                    ' Depolara Aktar
                    Sql = "" : Sql = "INSERT INTO " & KUL.tper & "stkhdet"
                    Sql += " (a_gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                    Sql += " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
                    Sql += " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt )"
                    Sql += " SELECT '" & ISLET_TIP & "' AS gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                    Sql += " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
                    Sql += " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt "
                    Sql += " FROM " & KUL.tper & "stkcdet"
                    Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ")"
                    If SQL_KOS(Sql, False) = True Then

                        Sql = "" : Sql = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                        Sql += " FROM " & KUL.tper & "stkcdet"
                        Sql += " WHERE (a_tur = " & sc_tur & ") AND (a_id = " & sc_tid & ")"
                        TAB_AMBAR = SQL_TABLO(Sql, "T", False, False, False)

                        ' For each invoice line, BG.stok_miktar and BG.depo_stok_miktar are called
                        ' with that line's stock id, warehouse id and quantity. The stock and
                        ' warehouse ids are read as Double and converted with CLng.
                        For ROW_AMBAR = 0 To TAB_AMBAR.Rows.Count - 1
                            ASTOK_ID = NULD(TAB_AMBAR, ROW_AMBAR, "a_stok_id")
                            AAMBAR_ID = NULD(TAB_AMBAR, ROW_AMBAR, "a_ambar_id")
                            AMIK = NULD(TAB_AMBAR, ROW_AMBAR, "a_mik")
                            If ISLET_TIP$ = "G" Then
                                BG.stok_miktar(CLng(ASTOK_ID), AMIK, "G+")
                                BG.depo_stok_miktar(CLng(AAMBAR_ID), CLng(ASTOK_ID), AMIK, "G+")
                            End If
                            If ISLET_TIP$ = "C" Then
                                BG.stok_miktar(CLng(ASTOK_ID), AMIK, "C+")
                                BG.depo_stok_miktar(CLng(AAMBAR_ID), CLng(ASTOK_ID), AMIK, "C+")
                            End If
                        Next
                    End If
                End If

                ' *********************************** KASA - BANKA - ÇEK - SENET GİRİŞLERİ HAZIRLIĞI ******************
                ' Fiş Kapamaları Ekleniyor
                Sql = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar, " & KUL.tfrm & "sys_hrndet.a_taksay"
                Sql += " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
                Sql += " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
                Sql += " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
                Sql += " WHERE "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & NULN(VListe, DevamEt, "a_cihaz") & ") AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "') AND "
                Sql += " (" & KUL.tfrm & "sys_hrmas.a_saat = '" & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "')  "
                Sql += " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, " & KUL.tfrm & "sys_hrndet.a_taksay"
                DETTAB = SQL_TABLO(Sql, "T", False, False, False)
                For IDAL = 0 To DETTAB.Rows.Count - 1
                    ' Only 'NAK' and 'KRD' payment types create vouchers. Rows of any other type
                    ' are read but produce nothing.
                    Select Case NULA(DETTAB, IDAL, "a_tur")
                        Case "NAK"
                            Ack_Str = "POS-SYS_Fiş " & Cihaz & " " & NULA(VListe, DevamEt, "a_tarih") & " Nakit Tahsilatı"
                            ' The cash voucher posts the summed cash amount to the device card's
                            ' a_kasid with type 29. The id returned by Dekont_Ekle is stored as
                            ' the faturakapat a_eid that links it to the invoice.
                            Dim KAS_DEKONT As New XKasa_Dekontlari
                            KAS_DEKONT.V00_id = 0                           ' Tahsilat ID
                            KAS_DEKONT.V00_tur = 29            ' Tahsilat Türü
                            KAS_DEKONT.V00_TurAdi = "Kasa Tahsilat Fişi"
                            KAS_DEKONT.V01_Cari_Id = NULN(KasTAB, 0, "a_carid")      ' CARİ ID
                            KAS_DEKONT.V01_Kasa_Id = NULN(KasTAB, 0, "a_kasid")   ' Tahsil Edilen Kasa ID'si
                            KAS_DEKONT.V01_VKasa_Id = 0       ' Tahsil Edilen Kasa BULUNMUYOR
                            KAS_DEKONT.V02_IslemNosu = ""
                            KAS_DEKONT.V03_BelgeNosu = ""
                            KAS_DEKONT.V04_RefId = NULN(KasTAB, 0, "a_carid")  ' ATILABİLECEK ALAN YOK
                            KAS_DEKONT.V05_Tarihi = NULA(VListe, DevamEt, "a_tarih")
                            KAS_DEKONT.V05_VadeTarihi = NULA(VListe, DevamEt, "a_tarih")
                            KAS_DEKONT.V06_Aciklama = Ack_Str
                            KAS_DEKONT.V07_Tutar = NULD(DETTAB, IDAL, "Tutar")
                            KAS_DEKONT.V08_IslemYeri = "KASA"
                            KAS_DEKONT.V09_YerTur = 0
                            KAS_DEKONT.V10_YerId = 0
                            KAS_DEKONT.V11_Dovid = 0
                            KAS_DEKONT.V12_Dovkur = 1
                            KAS_DEKONT.V13_Dovtut = NULD(DETTAB, IDAL, "Tutar")
                            KAS_DEKONT.V14_MasMer = 0
                            KAS_DEKONT.V14_MasYer = 0
                            KAS_DEKONT.V15_SubeId = NULN(KasTAB, 0, "a_magaza")
                            KAS_DEKONT.X_Mesaj = False

                            Dekont_Id = KAS_DEKONT.Dekont_Ekle(29)

                            Sql = "SELECT MAX(a_sira) AS EBID"
                            Sql += " FROM " & KUL.tper & "faturakapat"
                            Sql += " WHERE (a_ftur = " & sc_tur & ") AND (a_fid = " & sc_tid & ")"
                            SbarTAB = SQL_TABLO(Sql, "T", False, False, False)

                            Sql = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                            Sql += " VALUES "
                            Sql += " ("
                            Sql += " " & sc_tur & ", "
                            Sql += " " & sc_tid & ", "
                            ' a_sira continues after the highest existing sequence for this
                            ' invoice's faturakapat rows. For example, if the highest is 2, the
                            ' next row gets 3.
                            Sql += " " & NULN(SbarTAB, 0, "EBID") + 1 & ", "
                            Sql += " 'KASA' , "
                            Sql += " " & NULN(KasTAB, 0, "a_kasid") & ", "
                            Sql += " 29, "
                            Sql += " " & Dekont_Id & ", "
                            Sql += " '' , "
                            Sql += "  " & 0 & ", "
                            Sql += "  " & Cihaz & ", "
                            Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' , "
                            ' Apostrophes in the description are replaced with spaces here,
                            ' whereas SqlDizgi doubles them.
                            Sql += " '" & Ack_Str.Replace("'", " ") & "' , "
                            Sql += "  " & NULD(DETTAB, IDAL, "Tutar") & " "
                            Sql += " )"
                            SQL_KOS(Sql, False)
                        Case "KRD"
                            ' a_nkod values "1" to "20" choose the matching a_bank column of the
                            ' device card. For any other value, m_ID keeps what it already held,
                            ' which is 0 before the first card payment of the run and otherwise
                            ' the last bank chosen.
                            Select Case NULA(DETTAB, IDAL, "a_nkod")
                                Case "1" : m_ID = NULN(KasTAB, 0, "a_bank1")
                                Case "2" : m_ID = NULN(KasTAB, 0, "a_bank2")
                                Case "3" : m_ID = NULN(KasTAB, 0, "a_bank3")
                                Case "4" : m_ID = NULN(KasTAB, 0, "a_bank4")
                                Case "5" : m_ID = NULN(KasTAB, 0, "a_bank5")
                                Case "6" : m_ID = NULN(KasTAB, 0, "a_bank6")
                                Case "7" : m_ID = NULN(KasTAB, 0, "a_bank7")
                                Case "8" : m_ID = NULN(KasTAB, 0, "a_bank8")
                                Case "9" : m_ID = NULN(KasTAB, 0, "a_bank9")
                                Case "10" : m_ID = NULN(KasTAB, 0, "a_bank10")
                                Case "11" : m_ID = NULN(KasTAB, 0, "a_bank11")
                                Case "12" : m_ID = NULN(KasTAB, 0, "a_bank12")
                                Case "13" : m_ID = NULN(KasTAB, 0, "a_bank13")
                                Case "14" : m_ID = NULN(KasTAB, 0, "a_bank14")
                                Case "15" : m_ID = NULN(KasTAB, 0, "a_bank15")
                                Case "16" : m_ID = NULN(KasTAB, 0, "a_bank16")
                                Case "17" : m_ID = NULN(KasTAB, 0, "a_bank17")
                                Case "18" : m_ID = NULN(KasTAB, 0, "a_bank18")
                                Case "19" : m_ID = NULN(KasTAB, 0, "a_bank19")
                                Case "20" : m_ID = NULN(KasTAB, 0, "a_bank20")
                            End Select
                            Ack_Str = "POS-SYS_Fiş " & Cihaz & " " & NULA(VListe, DevamEt, "a_tarih") & " Banka Tahsilatı"

                            Dim KAS_DEKONT As New XBanka_Dekontlari
                            KAS_DEKONT.V00_id = 0                           ' Tahsilat ID
                            KAS_DEKONT.V00_tur = 65                          ' Tahsilat Türü
                            KAS_DEKONT.V00_TurAdi = "Kredi Kartı Satış Bankaya Yatan"
                            KAS_DEKONT.V01_Cari_Id = NULN(KasTAB, 0, "a_carid")      ' CARİ ID
                            KAS_DEKONT.V01_Banka_Id = m_ID                       ' Tahsil Edilen Banka ID'si
                            KAS_DEKONT.V01_Kasa_Id = 0
                            KAS_DEKONT.V01_VBanka_Id = 0
                            KAS_DEKONT.V02_IslemNosu = ""
                            KAS_DEKONT.V03_BelgeNosu = ""
                            KAS_DEKONT.V04_RefId = NULN(KasTAB, 0, "a_carid")  ' ATILABİLECEK ALAN YOK
                            KAS_DEKONT.V05_TahsilTarihi = NULA(VListe, DevamEt, "a_tarih")
                            KAS_DEKONT.V05_VadeTarihi = NULA(VListe, DevamEt, "a_tarih")
                            KAS_DEKONT.V05_Tarihi = NULA(VListe, DevamEt, "a_tarih")
                            KAS_DEKONT.V06_Aciklama = Ack_Str
                            KAS_DEKONT.V07_Tutar = NULD(DETTAB, IDAL, "Tutar")
                            KAS_DEKONT.V08_IslemYeri = "BANKA"
                            KAS_DEKONT.V09_YerTur = 0
                            KAS_DEKONT.V10_YerId = 0
                            KAS_DEKONT.V11_Dovid = 0
                            KAS_DEKONT.V12_Dovkur = 1
                            KAS_DEKONT.V13_Dovtut = NULD(DETTAB, IDAL, "Tutar")
                            KAS_DEKONT.V14_MasMer = 0
                            KAS_DEKONT.V14_MasYer = 0
                            KAS_DEKONT.X_Mesaj = False
                            KAS_DEKONT.V15_SubeId = NULN(KasTAB, 0, "a_magaza")
                            ' An a_taksay of 0 is recorded as a single charge ("Tek", 1). Any
                            ' other value is recorded as "Taksit" with that installment count. The
                            ' same rule is repeated on each faturakapat row written below.
                            If NULN(DETTAB, IDAL, "a_taksay") = 0 Then
                                KAS_DEKONT.V16_Cekim_Turu = "Tek"
                                KAS_DEKONT.V17_Cekim_Taksit = 1
                            Else
                                KAS_DEKONT.V16_Cekim_Turu = "Taksit"
                                KAS_DEKONT.V17_Cekim_Taksit = NULN(DETTAB, IDAL, "a_taksay")
                            End If
                            KAS_DEKONT.V18_Bloke = 1
                            ' Dekont_Ekle(65) returns a master id. The nakitgc rows with a_tur 65
                            ' whose a_kkt_mas equals that id are read next.
                            Dekont_Id = KAS_DEKONT.Dekont_Ekle(65)

                            Dim NAKTAB As New DataTable
                            Dim RNK As Integer = 0
                            Sql = ""
                            Sql = "SELECT a_tur, a_id, a_mebla"
                            Sql += " FROM " & KUL.tper & "nakitgc"
                            Sql += " WHERE a_tur=65 AND a_kkt_mas=" & Dekont_Id & ""

                            NAKTAB = SQL_TABLO(Sql, "T", False, False, False)
                            RNK = 0
                            ' One faturakapat row is written for each nakitgc row of the card
                            ' voucher, using that row's a_id and a_mebla. If there are three such
                            ' rows and no earlier rows, the new rows get a_sira 1, 2 and 3.
                            For RNK = 0 To NAKTAB.Rows.Count - 1

                                Sql = "SELECT MAX(a_sira) AS EBID"
                                Sql += " FROM " & KUL.tper & "faturakapat"
                                Sql += " WHERE (a_ftur = " & sc_tur & ") AND (a_fid = " & sc_tid & ")"
                                SbarTAB = SQL_TABLO(Sql, "T", False, False, False)
                                Sql = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar, a_cekimturu, a_cekimtaksit)"
                                Sql += " VALUES "
                                Sql += " ( "
                                Sql += " " & sc_tur & ", "
                                Sql += " " & sc_tid & ", "
                                Sql += " " & NULN(SbarTAB, 0, "EBID") + 1 & ", "
                                Sql += " 'BANKA' , "
                                Sql += " " & m_ID & ", "
                                Sql += " 65, "
                                Sql += " " & NULD(NAKTAB, RNK, "a_id") & ", "
                                Sql += " '' , "
                                Sql += "  " & 0 & ", "
                                Sql += "  " & Cihaz & ", "
                                Sql += " '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "' , "
                                Sql += " '" & Ack_Str.Replace("'", " ") & "' , "
                                Sql += "  " & NULD(NAKTAB, RNK, "a_mebla") & " ,"
                                If NULN(DETTAB, IDAL, "a_taksay") = 0 Then
                                    Sql += " 'Tek',"
                                    Sql += "  " & 1 & ""
                                Else
                                    Sql += " 'Taksit',"
                                    Sql += "  " & NULN(DETTAB, IDAL, "a_taksay") & ""
                                End If
                                Sql += " )"
                                SQL_KOS(Sql, False)
                            Next
                    End Select
                Next
                ' The receipt is marked as posted last, keyed by device, date and time, the same
                ' key used to read its lines and payments. Failed payment inserts above do not
                ' prevent this.
                Sql = "UPDATE " & KUL.tfrm & "sys_hrmas"
                Sql += " SET "
                Sql += " a_entegre = 'E' "
                Sql += " WHERE (a_cihaz = " & NULN(VListe, DevamEt, "a_cihaz") & ") AND (a_tarih = '" & SqlDizgi(TTAR.TR2UK(NULA(VListe, DevamEt, "a_tarih"))) & "')"
                Sql += " AND (" & KUL.tfrm & "sys_hrmas.a_saat = '" & SqlDizgi(NULA(VListe, DevamEt, "a_saat")) & "') "
                SQL_KOS(Sql, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Doubles every apostrophe so the text can be placed inside a quoted SQL literal. For example,
    ''' a'b becomes a''b.
    ''' </summary>
    Private Function SqlDizgi(ByVal Deger As String) As String
        Return Replace(Deger, "'", "''")
    End Function

End Module
