' Turns one POS device's unintegrated receipts for one day into a single sales invoice, with
' stock, account and payment records. Entegre_Et_Fis first reads the device row into T_, which
' supplies the customer, depot, store, cash and bank ids used throughout. It aggregates sale lines
' into invoice details, then nets cancelled lines against those details, and writes the resulting
' totals back to the invoice header. The invoice total is then posted to the customer account and
' copied into stock movement tables. Cash and card payments become vouchers and invoice-settlement
' rows, and only at the end are the source receipts flagged as integrated.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports eyaz.eyazdll4
Imports DevExpress.Utils

Partial Module genel

    ''' <summary>
    ''' Cihaz and Tar select the receipts to integrate. Barcodes with no stock card are appended to
    ''' TextBox1, one per line, which returns them to the caller through ByRef.
    ''' </summary>
    Public Sub Entegre_Et_Fis(ByVal Cihaz As Long, ByVal Tar As String, ByRef TextBox1 As String)
        Dim s As String = ""
        Dim T_ As New DataTable
        Dim T_D As New DataTable
        Dim HRMAS As New DataTable
        Dim TUR As Integer = 0
        Dim ID As Long = 0
        Dim I As Integer = 0
        Dim I_ As Integer = 0
        Dim C As Integer = 0
        Dim SL_MIK As Double = 0
        Dim SL_FIY As Double = 0
        Dim SL_TUT As Double = 0
        Dim SL_KDV As Double = 0
        Dim SL_VKDV As Double = 0
        Dim SL_PER_ISK As Double = 0
        Dim SL_KDVOR As Double = 0
        Dim TOP_TUT As Double = 0
        Dim TOP_KDV As Double = 0
        Dim TOP_ISK As Double = 0
        Dim DEK_ID As Long = 0
        Dim Dek_Ack As String = ""
        Dim BANKA_ID As Long = 0
        TUR = 10
        ' Document type 10 and the ID from TSAY.MAX_FIS_SCFAT together key every header, detail,
        ' stock-copy and settlement row this method writes.
        ID = TSAY.MAX_FIS_SCFAT(TUR, 1)

        s = ""
        s = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        s = s & " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo,"
        s = s & " a_bank11, a_bank12," & _
                "a_bank13, a_bank14, a_bank15, a_bank16, a_bank17, a_bank18, a_bank19, a_bank20"

        ' The query builds one device row. Every later NULN(T_, 0, ...) reads row 0 of it for the
        ' customer, depot, store, cash and bank ids.
        s = s & " FROM " & KUL.tfrm & "sys_cihaz"
        s = s & " WHERE(a_id = " & Cihaz & ")"

        T_ = SQL_TABLO(s, "T", False, False, False)

        ' Sale lines ('SAT') are grouped by barcode, unit price, personnel id and discount
        ' percent. Quantities and amounts are summed across all of the day's FIS receipts that
        ' have an empty or 'K' customer code and a_entegre = 'H'.
        s = ""
        s = "SELECT "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
        s = s & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
        ' Receipt header and lines are matched on device, date and time together, so the time
        ' value acts as the receipt key within a device's day.
        s = s & " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
        s = s & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
        s = s & " WHERE "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & TTAR.TR2UK(Tar) & "') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_fistur = 'FIS') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_carikod IN ('','K')) AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') AND "
        s = s & " (" & KUL.tfrm & "sys_hrsdet.a_tur = 'SAT')"
        s = s & " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
        s = s & " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"

        T_D = SQL_TABLO(s, "T", False, False, False)

        ' With no sale lines nothing is written at all, no header is created, and the receipts
        ' keep their 'H' flag.
        If T_D.Rows.Count = 0 Then Exit Sub

        s = ""
        s = "INSERT INTO " & KUL.tper & "stkcmas"
        s = s & " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, "
        s = s & " a_cuser, a_cdate, a_ctime, "
        s = s & " a_muser, a_mdate, a_mtime, a_bloke, a_kesin, "
        s = s & "a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, "
        s = s & "a_ka, "
        s = s & "a_irsaliye, a_irsaliyetar, "
        s = s & "a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, "
        s = s & "a_dkatur, a_dkayer, a_dtaksay, "
        s = s & "a_harpuan, a_kdvtevora, a_kdvtevtut, "
        s = s & "a_otvtop, a_kdvyuv, a_sube_id) "
        s = s & " Select "
        s = s & " " & TUR & " as a_tur,"
        s = s & " " & ID & " as a_id,"
        ' a_kod and a_bno are "device-ID". For example, device 3 and ID 150 give '3-150'. The same
        ' string becomes the account movement's process and document numbers below.
        s = s & " '" & Cihaz & "-" & ID & "' as a_kod,"
        s = s & " '" & Cihaz & "-" & ID & "' as a_bno,"
        s = s & " 'POS-SYS_Fiş " & Cihaz & " " & Tar & " Satışları ' as a_ack,"
        s = s & " '" & TTAR.TR2UK(Tar) & "' as a_tarih,"
        s = s & " " & NULN(T_, 0, "a_carid") & " as a_cari_id,"
        s = s & " " & NULN(T_, 0, "a_depo") & " as a_ambar_id,"
        ' The discount, VAT and amount totals start at zero and are only filled in by the header
        ' update after the cancellations have been netted.
        s = s & " " & 0 & " as a_giskonto,"
        s = s & " " & 0 & " as a_isktop,"
        s = s & " " & 0 & " as a_kdvtop,"
        s = s & " " & 0 & " as a_tuttop,"
        s = s & " " & Val(KUL.KOD) & " as a_cuser,"
        s = s & " '" & TTAR.TR2UK(Date.Now.ToShortDateString) & "' as a_cdate,"
        s = s & " '" & Date.Now.ToShortTimeString & "' as a_ctime,"
        s = s & " " & Val(KUL.KOD) & " as a_muser,"
        s = s & " '" & TTAR.TR2UK(Date.Now.ToShortDateString) & "' as a_mdate,"
        s = s & " '" & Date.Now.ToShortTimeString & "' as a_mtime,"
        s = s & " " & 0 & " as a_bloke,"
        s = s & " " & 1 & " as a_kesin,"
        s = s & " '" & "" & "' as a_fcari,"
        s = s & " '" & "" & "' as a_fadres1,"
        s = s & " '" & "" & "' as a_fadres2,"
        s = s & " '" & "" & "' as a_fvno,"
        s = s & " '" & "" & "' as a_fvda,"
        s = s & " '" & "A" & "' as a_ka,"
        s = s & " '" & "" & "' as a_irsaliye,"
        s = s & " '" & TTAR.TR2UK(Tar) & "' as a_irsaliyetar,"
        s = s & " '" & TTAR.TR2UK(Tar) & "' as a_vadetarihi,"
        s = s & " " & 0 & " as a_fattur,"
        s = s & " " & 0 & " as a_katur,"
        s = s & " " & 0 & " as a_kayer,"
        s = s & " " & 0 & " as a_taksay,"
        s = s & " " & 0 & " as a_dkatur,"
        s = s & " " & 0 & " as a_dkayer,"
        s = s & " " & 0 & " as a_dtaksay,"
        s = s & " " & 0 & " as a_harpuan,"
        s = s & " " & 0 & " as a_kdvtevora,"
        s = s & " " & 0 & " as a_kdvtevtut,"
        s = s & " " & 0 & " as a_otvtop,"
        s = s & " " & 0 & " as a_kdvyuv,"
        s = s & " " & NULN(T_, 0, "a_magaza") & " as a_sube_id"
        ' If this insert fails, nothing else is written and the receipts stay 'H'.
        If SQL_KOS(s) = False Then
            Exit Sub
        End If

        ' C is incremented before the stock card lookup, so a missing barcode still uses up a row
        ' number. If the second of three lines is missing, the inserted rows get a_sira 1 and 3.
        For I = 0 To T_D.Rows.Count - 1
            C = C + 1
            ' The card fields read after a true result come from ST_KART.SKART, so each line must
            ' look up its own barcode before those fields are used.
            If ST_KART.BUL(NULA(T_D, I, "a_sbar")) = False Then
                TextBox1 = TextBox1 & vbCrLf & NULA(T_D, I, "a_sbar")
            Else
                ' Worked example: TMIK 3, a_fiyat 12, multiplier 1, VAT 20 and discount 10. The
                ' gross total is 36 and the net-of-VAT unit price is 12 / 1.2 = 10, giving 30.
                ' After the 10% discount the net is 27, and the VAT on it is 5.4.
                SL_MIK = NULD(T_D, I, "TMIK")
                SL_FIY = NULD(T_D, I, "a_fiyat")
                SL_TUT = SL_MIK * SL_FIY
                ' Quantity is converted by the card's S98_Carpan and the unit price is re-derived
                ' from the gross total. For example, 2 units at 6 with multiplier 12 become 24
                ' units at 0.5.
                SL_MIK = SL_MIK * ST_KART.SKART.S98_Carpan
                SL_FIY = SL_TUT / SL_MIK
                SL_KDVOR = Val(ST_KART.SKART.S08_sakdvor)
                SL_VKDV = 1 + (SL_KDVOR / 100)
                SL_FIY = SL_FIY / SL_VKDV
                SL_TUT = SL_FIY * SL_MIK
                SL_TUT = SL_TUT - ((SL_TUT / 100) * NULD(T_D, I, "a_inyuz"))
                SL_KDV = (SL_TUT / 100) * SL_KDVOR
                s = ""
                s = "INSERT INTO " & KUL.tper & "stkcdet"
                s = s & " (a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy"
                s = s & ", a_kdv, a_kdvtut, a_isk, a_isk1"
                s = s & ", a_isk2, a_isk3, a_isk4, a_isk5"
                s = s & ", a_isktut, a_tutar, "
                s = s & "a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin"
                s = s & ", a_fattur, a_fatid"
                s = s & ", a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                s = s & " Select "
                s = s & " " & TUR & " as a_tur,"
                s = s & " " & ID & " as a_id,"
                s = s & " " & C & " as a_sira,"
                s = s & " " & C & " as a_sirano,"
                s = s & " '" & TTAR.TR2UK(Tar) & "' as a_tarih,"
                s = s & " " & NULN(T_, 0, "a_carid") & " as a_cari_id,"
                s = s & " " & ST_KART.SKART.S00_id & " as a_stok_id,"
                s = s & " " & NULN(T_, 0, "a_depo") & " as a_ambar_id,"
                s = s & " " & 0 & " as a_did,"
                s = s & " " & 0 & " as a_dtut,"
                s = s & " " & 0 & " as a_dkur,"
                ' a_mik and a_sbrmmik both carry the converted quantity, and a_sbrmcrp is fixed at
                ' 1. The stored line is therefore already in the card's base unit.
                s = s & " " & SL_MIK & " as a_mik,"
                ' The stored unit price is the gross sum TTUT divided by the converted quantity.
                ' The cancellation search later compares against this price rounded to 2 decimals.
                s = s & " " & NULD(T_D, I, "TTUT") / SL_MIK & " as a_brmfiy,"
                s = s & " " & SL_KDVOR & " as a_kdv,"
                ' Only the VAT amount comes from the computed SL_TUT. a_isktut and a_tutar take
                ' the receipt sums IND_TUT and NET_TUT directly.
                s = s & " " & SL_KDV & " as a_kdvtut,"
                s = s & " " & 0 & " as a_isk,"
                s = s & " " & 0 & " as a_isk1,"
                s = s & " " & 0 & " as a_isk2,"
                s = s & " " & 0 & " as a_isk3,"
                s = s & " " & 0 & " as a_isk4,"
                s = s & " " & 0 & " as a_isk5,"
                s = s & " " & NULD(T_D, I, "IND_TUT") & " as a_isktut,"
                s = s & " " & NULD(T_D, I, "NET_TUT") & " as a_tutar,"
                ' Single quotes in the card name and unit are doubled so they stay inside the SQL
                ' string literal.
                s = s & " '" & Replace(ST_KART.SKART.S02_adi & "", "'", "''") & "' as a_ack,"
                s = s & " " & 0 & " as a_otv,"
                s = s & " " & 0 & " as a_otvtut,"
                s = s & " " & NULN(T_D, I, "a_perid") & " as a_perid,"
                s = s & " " & 0 & " as a_bloke,"
                s = s & " " & 1 & " as a_kesin, "
                s = s & " " & TUR & " as a_fattur,"
                s = s & " " & ID & " as a_fatid,"
                s = s & " '" & Replace(ST_KART.SKART.S03_birim & "", "'", "''") & "' as a_sbrm,"
                s = s & " " & 1 & " as a_sbrmcrp,"
                s = s & " " & SL_MIK & " as a_sbrmmik,"
                s = s & " " & NULD(T_D, I, "TTUT") / SL_MIK & " as a_sbrmfiy,"
                s = s & " " & NULN(T_, 0, "a_magaza") & " as a_sube_id, "
                s = s & " " & NULD(T_D, I, "a_inyuz") & " as a_gsisko,"
                s = s & " " & NULD(T_D, I, "IND_TUT") & " as a_gsiskt"
                ' A failed detail insert ends the method. The header and any earlier rows stay in
                ' place, while later steps, including the flag update, do not run.
                If SQL_KOS(s) = False Then
                    Exit Sub
                End If
            End If
        Next

        ' The query repeats the sale aggregation for cancelled lines ('IPT'). Each cancellation
        ' group is netted against the detail rows just inserted for this invoice.
        s = ""
        s = "SELECT "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
        s = s & " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
        s = s & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
        s = s & " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
        s = s & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
        s = s & " WHERE "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & TTAR.TR2UK(Tar) & "') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_fistur = 'FIS') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_carikod IN ('','K')) AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') AND "
        s = s & " (" & KUL.tfrm & "sys_hrsdet.a_tur = 'IPT')"
        s = s & " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        s = s & " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
        s = s & " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"

        T_D = SQL_TABLO(s, "T", False, False, False)

        For I = 0 To T_D.Rows.Count - 1
            If ST_KART.BUL(NULA(T_D, I, "a_sbar")) = False Then
                TextBox1 = TextBox1 & vbCrLf & NULA(T_D, I, "a_sbar")
            Else
                SL_MIK = NULD(T_D, I, "TMIK")
                SL_FIY = NULD(T_D, I, "a_fiyat")
                SL_TUT = SL_MIK * SL_FIY
                ' The same unit conversion is applied as for sales, so SL_MIK and SL_FIY are in
                ' the units stored in stkcdet. SL_FIY stays gross here so it can be compared with
                ' a_brmfiy.
                SL_MIK = SL_MIK * ST_KART.SKART.S98_Carpan
                SL_FIY = SL_TUT / SL_MIK
                SL_TUT = SL_FIY * SL_MIK
                SL_TUT = SL_TUT - ((SL_TUT / 100) * NULD(T_D, I, "a_inyuz"))
                SL_KDV = (SL_TUT / 100) * SL_KDVOR
                ' The first search looks for a detail row of this invoice with the same stock, the
                ' same rounded unit price, enough quantity, and the same per-unit discount as the
                ' cancellation.
                s = "SELECT     a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik, a_isktut, a_isktut / a_mik AS Brm_Isk"
                s = s & " FROM " & KUL.tper & "stkcdet "
                s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ") AND (ROUND(a_brmfiy, 2) = " & kurus(SL_FIY, 2) & ")"
                s = s & " AND (a_mik >= " & SL_MIK & ") AND (a_isktut / a_mik = " & NULD(T_D, I, "IND_TUT") / SL_MIK & ") "
                HRMAS = SQL_TABLO(s, "T", False, False, False)
                ' If no row matches the discount as well, the search is repeated without the
                ' per-unit discount condition.
                If HRMAS.Rows.Count = 0 Then
                    s = ""
                    s = "SELECT a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik"
                    s = s & " FROM " & KUL.tper & "stkcdet "
                    s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ") AND (ROUND(a_brmfiy, 2) = " & kurus(SL_FIY, 2) & ")"
                    s = s & " AND (a_mik >= " & SL_MIK & ")"
                    HRMAS = SQL_TABLO(s, "T", False, False, False)
                End If
                ' Only the first returned row is adjusted. A cancellation is never split across
                ' several detail rows.
                If NULD(HRMAS, 0, "a_mik") >= SL_MIK Then
                    ' A cancellation that equals the row's quantity removes the row completely.
                    If NULD(HRMAS, 0, "a_mik") = SL_MIK Then
                        s = "DELETE "
                        s = s & " FROM " & KUL.tper & "stkcdet "
                        s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ") AND (a_sira = " & NULN(HRMAS, 0, "a_sira") & ")"
                        SQL_KOS(s, False)
                    ElseIf NULD(HRMAS, 0, "a_mik") > SL_MIK Then
                        SL_MIK = NULD(HRMAS, 0, "a_mik") - SL_MIK
                        SL_FIY = NULD(HRMAS, 0, "a_brmfiy")
                        SL_KDVOR = ST_KART.SKART.S08_sakdvor
                        SL_VKDV = 1 + (SL_KDVOR / 100)
                        SL_FIY = SL_FIY / SL_VKDV
                        SL_TUT = SL_FIY * SL_MIK
                        SL_PER_ISK = (SL_TUT / 100) * NULD(T_D, I, "a_inyuz")
                        SL_TUT = SL_TUT - SL_PER_ISK
                        SL_KDV = (SL_TUT / 100) * SL_KDVOR
                        s = "UPDATE "
                        s = s & " " & KUL.tper & "stkcdet "
                        s = s & " SET "
                        s = s & " a_mik     = " & SL_MIK & ", "
                        s = s & " a_sbrmmik = " & SL_MIK & ", "
                        ' After the update, a_isktut holds the discount recomputed for the
                        ' remaining quantity, replacing the summed receipt discount stored at
                        ' insert.
                        s = s & " a_isktut  = " & SL_PER_ISK & ", "
                        s = s & " a_kdvtut  = " & SL_KDV & ", "
                        s = s & " a_tutar   = " & SL_TUT + SL_KDV & ""
                        s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ") AND (a_sira = " & NULN(HRMAS, 0, "a_sira") & ")"
                        If SQL_KOS(s, False) = True Then
                        End If
                    End If
                End If
            End If
        Next

        ' The header totals are recomputed by summing the surviving detail rows, so they reflect
        ' both the inserts and the cancellation deletes and updates.
        s = ""
        s = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT, SUM(a_isktut) AS ISK"
        s = s & " FROM " & KUL.tper & "stkcdet"
        s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"

        HRMAS = SQL_TABLO(s, "T", False, False, False)
        ' TOP_TUT, the summed a_tutar, is the amount posted to the customer account below.
        TOP_TUT = NULD(HRMAS, 0, "TUT")

        s = ""
        s = "Update " & KUL.tper & "stkcmas"
        s = s & " SET "
        s = s & " a_kdvtop = " & NULD(HRMAS, 0, "KDV") & ", "
        s = s & " a_tuttop = " & NULD(HRMAS, 0, "TUT") & ", "
        s = s & " a_isktop = " & NULD(HRMAS, 0, "ISK") & " "
        s = s & " WHERE a_tur = " & TUR & " AND a_id = " & ID & ""
        If SQL_KOS(s) = True Then
        End If


        ' The account movement references the invoice through its type, ID and "device-ID" number,
        ' for the device's customer and store.
        Dim TIsl As New TERS_ISLEM
        TIsl.T03_T_ID = NULN(T_, 0, "a_carid")
        TIsl.T04_ISLEM_NO = Cihaz & "-" & ID
        TIsl.T05_BELGE_NO = Cihaz & "-" & ID
        TIsl.T06_REF_ID = NULN(T_, 0, "a_carid")
        TIsl.T07_TARIH = Tar
        TIsl.T08_ACK = "POS-SYS_Fiş " & Cihaz & " " & Tar & " Satışları"
        TIsl.T09_MEBLA = TOP_TUT
        TIsl.T10_YER = "FATURA"
        TIsl.T11_YER_ID = ID
        TIsl.T12_YER_TUR = TUR
        TIsl.T13_TIP = "FATURA"
        TIsl.T14_VTARIH = Tar
        TIsl.T18_SUBE_ID = NULN(T_, 0, "a_magaza")
        ' The customer balance is updated with TOP_TUT only when the movement record was added
        ' successfully.
        If TIsl.EKLE(TUR) = True Then
            BG.cari_guncelle(NULN(T_, 0, "a_carid"), TOP_TUT, "B+")
        End If

        SL_MIK = 0
        SL_FIY = 0
        SL_TUT = 0
        HRMAS = New DataTable
        Dim STK_GIRIS As String = ""
        ' TUR is set to 10 at the start, so STK_GIRIS is "C" here and the stock copy runs as an
        ' outgoing movement.
        If TUR = 10 Then
            STK_GIRIS = "C"

        End If

        If STK_GIRIS = "" Then Exit Sub
        s = ""
        ' The invoice header is copied into stkhmas with a_gc set to STK_GIRIS. The copy is made
        ' after the totals update, so it carries the final totals.
        s = "INSERT INTO " & KUL.tper & "stkhmas"
        s = s & " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
        s = s & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
        s = s & " SELECT '" & STK_GIRIS & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
        s = s & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
        s = s & " FROM " & KUL.tper & "stkcmas"
        s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"
        ' The steps are nested: detail lines are copied only if the header copy succeeded, and
        ' stock counts change only if both copies succeeded.
        If SQL_KOS(s, False) = True Then
            s = ""
            s = "INSERT INTO " & KUL.tper & "stkhdet"
            s = s & " (a_gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
            s = s & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
            s = s & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt )"
            s = s & " SELECT '" & STK_GIRIS & "' AS gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
            s = s & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
            s = s & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt "
            s = s & " FROM " & KUL.tper & "stkcdet"
            s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"
            If SQL_KOS(s, False) = True Then
                s = ""
                s = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                s = s & " FROM " & KUL.tper & "stkcdet"
                s = s & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"
                HRMAS = SQL_TABLO(s, "T", False, False, False)
                ' SL_PER_ISK, SL_FIY and SL_TUT are reused here to hold the stock id, depot id and
                ' quantity of each detail row. These feed the overall and per-depot stock updates.
                For I = 0 To HRMAS.Rows.Count - 1
                    SL_PER_ISK = NULD(HRMAS, I, "a_stok_id")
                    SL_FIY = NULD(HRMAS, I, "a_ambar_id")
                    SL_TUT = NULD(HRMAS, I, "a_mik")
                    If STK_GIRIS = "G" Then
                        BG.stok_miktar(CLng(SL_PER_ISK), SL_TUT, "G+")
                        BG.depo_stok_miktar(CLng(SL_FIY), CLng(SL_PER_ISK), SL_TUT, "G+")
                    End If
                    If STK_GIRIS = "C" Then
                        BG.stok_miktar(CLng(SL_PER_ISK), SL_TUT, "C+")
                        BG.depo_stok_miktar(CLng(SL_FIY), CLng(SL_PER_ISK), SL_TUT, "C+")
                    End If
                Next
            End If
        End If


        ' Payment lines of the same receipts are summed per payment type, code and installment
        ' count. Each resulting group becomes one voucher.
        Dim F_DEKONTLAR As New DataTable
        s = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar, " & KUL.tfrm & "sys_hrndet.a_taksay"
        s = s & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
        s = s & " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
        s = s & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
        s = s & " WHERE "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & TTAR.TR2UK(Tar) & "') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') "
        s = s & " AND (" & KUL.tfrm & "sys_hrmas.a_fistur = 'FIS') AND "
        s = s & " (" & KUL.tfrm & "sys_hrmas.a_carikod IN ('','K'))"
        s = s & " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, " & KUL.tfrm & "sys_hrndet.a_taksay"
        F_DEKONTLAR = SQL_TABLO(s, "T", False, False, False)

        For I = 0 To F_DEKONTLAR.Rows.Count - 1
            Select Case NULA(F_DEKONTLAR, I, "a_tur")
                Case "NAK"
                    Dek_Ack = "POS-SYS_Fiş " & Cihaz & " " & Tar & " Nakit Tahsilatı"
                    ' A cash group becomes a type 29 cash collection voucher for the device's cash
                    ' account and customer. Dekont_Ekle returns its id into DEK_ID.
                    Dim D As New eyaz.XKasa_Dekontlari
                    D.V00_id = 0
                    D.V00_tur = 29
                    D.V00_TurAdi = "Kasa Tahsilat Fişi"
                    D.V01_Cari_Id = NULN(T_, 0, "a_carid")
                    D.V01_Kasa_Id = NULN(T_, 0, "a_kasid")
                    D.V01_VKasa_Id = 0
                    D.V02_IslemNosu = ""
                    D.V03_BelgeNosu = ""
                    D.V04_RefId = NULN(T_, 0, "a_carid")
                    D.V05_Tarihi = Tar
                    D.V05_VadeTarihi = Tar
                    D.V06_Aciklama = Dek_Ack
                    D.V07_Tutar = NULD(F_DEKONTLAR, I, "Tutar")
                    D.V08_IslemYeri = "KASA"
                    D.V09_YerTur = 0
                    D.V10_YerId = 0
                    D.V11_Dovid = 0
                    D.V12_Dovkur = 1
                    D.V13_Dovtut = NULD(F_DEKONTLAR, I, "Tutar")
                    D.V14_MasMer = 0
                    D.V14_MasYer = 0
                    D.V15_SubeId = NULN(T_, 0, "a_magaza")
                    DEK_ID = D.Dekont_Ekle(29)

                    ' The next settlement row number for this invoice is MAX(a_sira) + 1. For
                    ' example, if the highest existing a_sira is 2, the new row gets 3.
                    s = "SELECT MAX(a_sira) AS EBID"
                    s = s & " FROM " & KUL.tper & "faturakapat"
                    s = s & " WHERE (a_ftur = " & TUR & ") AND (a_fid = " & ID & ")"
                    T_D = SQL_TABLO(s, "T", False, False, False)
                    s = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                    s = s & " VALUES "
                    s = s & " ("
                    s = s & " " & TUR & ", "
                    s = s & " " & ID & ", "
                    s = s & " " & NULN(T_D, 0, "EBID") + 1 & ", "
                    s = s & " 'KASA' , "
                    s = s & " " & NULN(T_, 0, "a_kasid") & ", "
                    s = s & " 29, "
                    s = s & " " & DEK_ID & ", "
                    s = s & " '' , "
                    s = s & "  0, "
                    s = s & "  " & Cihaz & ", "
                    s = s & " '" & TTAR.TR2UK(Tar) & "' , "
                    ' Single quotes in the description are replaced with spaces before being
                    ' placed in the SQL literal.
                    s = s & " '" & Dek_Ack.Replace("'", " ") & "' , "
                    s = s & "  " & NULD(F_DEKONTLAR, I, "Tutar") & " "
                    s = s & " )"
                    SQL_KOS(s, False)

                Case "KRD"
                    ' The payment code "1" to "20" selects the matching a_bank column of the
                    ' device row. A code outside that range leaves BANKA_ID at the value from an
                    ' earlier group, or 0 if there was none.
                    Select Case NULA(F_DEKONTLAR, I, "a_nkod")
                        Case "1"
                            BANKA_ID = NULN(T_, 0, "a_bank1")
                        Case "2"
                            BANKA_ID = NULN(T_, 0, "a_bank2")

                        Case "3"
                            BANKA_ID = NULN(T_, 0, "a_bank3")

                        Case "4"
                            BANKA_ID = NULN(T_, 0, "a_bank4")

                        Case "5"
                            BANKA_ID = NULN(T_, 0, "a_bank5")
                        Case "6"
                            BANKA_ID = NULN(T_, 0, "a_bank6")
                        Case "7"
                            BANKA_ID = NULN(T_, 0, "a_bank7")

                        Case "8"
                            BANKA_ID = NULN(T_, 0, "a_bank8")
                        Case "9"
                            BANKA_ID = NULN(T_, 0, "a_bank9")
                        Case "10"
                            BANKA_ID = NULN(T_, 0, "a_bank10")

                        Case "11"
                            BANKA_ID = NULN(T_, 0, "a_bank11")
                        Case "12"
                            BANKA_ID = NULN(T_, 0, "a_bank12")
                        Case "13"
                            BANKA_ID = NULN(T_, 0, "a_bank13")

                        Case "14"
                            BANKA_ID = NULN(T_, 0, "a_bank14")
                        Case "15"
                            BANKA_ID = NULN(T_, 0, "a_bank15")
                        Case "16"
                            BANKA_ID = NULN(T_, 0, "a_bank16")

                        Case "17"
                            BANKA_ID = NULN(T_, 0, "a_bank17")
                        Case "18"
                            BANKA_ID = NULN(T_, 0, "a_bank18")
                        Case "19"
                            BANKA_ID = NULN(T_, 0, "a_bank19")

                        Case "20"
                            BANKA_ID = NULN(T_, 0, "a_bank20")

                    End Select
                    Dek_Ack = "POS-SYS_Fiş " & Cihaz & " " & Tar & " Banka Tahsilatı"

                    Dim D As New eyaz.XBanka_Dekontlari
                    D.V00_id = 0
                    D.V00_tur = 65
                    D.V00_TurAdi = "Kredi Kartı Satış Bankaya Yatan"
                    D.V01_Cari_Id = NULN(T_, 0, "a_carid")
                    D.V01_Banka_Id = BANKA_ID
                    D.V01_Kasa_Id = 0
                    D.V01_VBanka_Id = 0
                    D.V02_IslemNosu = ""
                    D.V03_BelgeNosu = ""
                    D.V04_RefId = NULN(T_, 0, "a_carid")
                    D.V05_TahsilTarihi = Tar
                    D.V05_VadeTarihi = Tar
                    D.V05_Tarihi = Tar
                    D.V06_Aciklama = Dek_Ack
                    D.V07_Tutar = NULD(F_DEKONTLAR, I, "Tutar")
                    D.V08_IslemYeri = "BANKA"
                    D.V09_YerTur = 0
                    D.V10_YerId = 0
                    D.V11_Dovid = 0
                    D.V12_Dovkur = 1
                    D.V13_Dovtut = NULD(F_DEKONTLAR, I, "Tutar")
                    D.V14_MasMer = 0
                    D.V14_MasYer = 0
                    D.V15_SubeId = NULN(T_, 0, "a_magaza")
                    ' An installment count of 0 is recorded as a single charge with 1 installment.
                    ' Any other count is recorded as "Taksit" with that number of installments.
                    If NULN(F_DEKONTLAR, I, "a_taksay") = 0 Then
                        D.V16_Cekim_Turu = "Tek"
                        D.V17_Cekim_Taksit = 1
                    Else
                        D.V16_Cekim_Turu = "Taksit"
                        D.V17_Cekim_Taksit = NULN(F_DEKONTLAR, I, "a_taksay")
                    End If
                    D.V18_Bloke = 1

                    DEK_ID = D.Dekont_Ekle(65)

                    ' The type 65 voucher's records in nakitgc are found by a_kkt_mas = DEK_ID.
                    ' Each such record gets its own settlement row, using its own id and amount.
                    Dim BGC As New DataTable
                    Dim II As Integer = 0
                    s = ""
                    s = "SELECT a_tur, a_id, a_mebla"
                    s = s & " FROM " & KUL.tper & "nakitgc"
                    s = s & " WHERE a_tur=65 AND a_kkt_mas=" & DEK_ID & ""
                    BGC = SQL_TABLO(s, "T", False, False, False)

                    For II = 0 To BGC.Rows.Count - 1
                        s = "SELECT MAX(a_sira) AS EBID"
                        s = s & " FROM " & KUL.tper & "faturakapat"
                        s = s & " WHERE (a_ftur = " & TUR & ") AND (a_fid = " & ID & ")"
                        T_D = SQL_TABLO(s, "T", False, False, False)
                        s = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar, a_cekimturu, a_cekimtaksit)"
                        s = s & " VALUES "
                        s = s & " ( "
                        s = s & " " & TUR & ", "
                        s = s & " " & ID & ", "
                        s = s & " " & NULN(T_D, 0, "EBID") + 1 & ", "
                        s = s & " 'BANKA' , "
                        s = s & " " & BANKA_ID & ", "
                        s = s & " 65, "
                        s = s & " " & NULD(BGC, II, "a_id") & ", "
                        s = s & " '' , "
                        s = s & "  0, "
                        s = s & "  " & Cihaz & ", "
                        s = s & " '" & TTAR.TR2UK(Tar) & "' , "
                        s = s & " '" & Dek_Ack.Replace("'", " ") & "' , "
                        s = s & "  " & NULD(BGC, II, "a_mebla") & " ,"
                        If NULN(F_DEKONTLAR, I, "a_taksay") = 0 Then
                            s = s & " 'Tek',"
                            s = s & "  " & 1
                        Else
                            s = s & " 'Taksit',"
                            s = s & "  " & NULN(F_DEKONTLAR, I, "a_taksay")
                        End If
                        s = s & " )"
                        SQL_KOS(s, False)
                    Next

            End Select
        Next

        ' Every FIS receipt with an empty or 'K' customer code for this device and date is flagged
        ' 'E'. This is the last step, so any early exit above leaves the receipts at 'H'.
        s = "UPDATE " & KUL.tfrm & "sys_hrmas"
        s = s & " SET "
        s = s & " a_entegre = 'E' "
        s = s & " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(Tar) & "') AND (a_fistur = 'FIS') AND (a_carikod IN ('','K'))"
        SQL_KOS(s, False)

    End Sub

End Module
