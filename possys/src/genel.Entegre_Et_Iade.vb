' Turns one POS device's unintegrated return receipts ('IADE FAT') for one date into accounting
' records. It reads the device's settings row and groups the receipt detail lines by barcode,
' price, personnel and discount rate. It writes them as one invoice header and its lines, all
' keyed by type 12 and a freshly fetched id. The stored lines then set the invoice totals, a
' customer posting through TERS_ISLEM, copied stock movement records and per-item stock updates.
' The receipts' payment rows become cash or bank vouchers linked to the invoice in faturakapat,
' and only at the end are the receipts flagged 'E', so an early exit leaves them at 'H' for a
' later run.
Imports eyaz
Imports eyaz.eyazdll4

Partial Module genel
    ''' <summary>
    ''' Cihaz selects the device and Tar the receipt date, which goes through TTAR.TR2UK wherever it
    ''' enters SQL and is used raw in descriptions and posting objects; TextBox1 is ByRef so the
    ''' caller receives every barcode that has no stock card, each on its own new line.
    ''' </summary>
    Public Sub Entegre_Et_Iade(ByVal Cihaz As Long, ByVal Tar As String, ByRef TextBox1 As String)
        Dim ZSQL As String = ""
        Dim Dtb As New DataTable
        Dim Dta As New DataTable
        Dim DTD As New DataTable
        Dim F_TUR As Integer = 0
        Dim F_FID As Long = 0
        Dim i As Integer = 0
        Dim K As Integer = 0
        Dim J As Integer = 0
        Dim TMIK As Double = 0
        Dim FIYAT As Double = 0
        Dim KDV As Double = 0
        Dim KdvCarpan As Double = 0
        Dim KdvTut As Double = 0
        Dim NetTutar As Double = 0
        Dim FatTutar As Double = 0
        Dim TopTutar As Double = 0
        Dim IndTut As Double = 0
        Dim Dekont_id As Long = 0
        Dim ACK As String = ""
        Dim Banka_id As Long = 0

        ' F_TUR is fixed at 12 and F_FID is fetched once, so the header, its lines, the movement
        ' copies and the faturakapat rows all share the key (12, F_FID).
        F_TUR = 12
        F_FID = TSAY.MAX_FIS_SCFAT(F_TUR, 1)

        ZSQL = ""
        ' Only row 0 of this device row is read below; it supplies the customer (a_carid),
        ' warehouse (a_depo), branch (a_magaza), cash box (a_kasid) and the ten bank slots.
        ZSQL = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        ZSQL += " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        ZSQL = ZSQL & " FROM " & KUL.tfrm & "sys_cihaz"
        ZSQL = ZSQL & " WHERE(a_id = " & Cihaz & ")"
        Dta = SQL_TABLO(ZSQL, "T", False, False, False)
        ZSQL = ""
        ' Summing per distinct barcode, price, personnel id and discount rate gives one invoice
        ' line per combination; the same barcode returned at two prices yields two lines.
        ZSQL = "SELECT "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
        ZSQL = ZSQL & " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
        ZSQL = ZSQL & " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
        ZSQL = ZSQL & " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
        ZSQL = ZSQL & " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
        ZSQL = ZSQL & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
        ZSQL += " WHERE "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & TTAR.TR2UK(Tar) & "') AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_fistur = 'IADE FAT') AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrsdet.a_tur = 'ISAT')"
        ZSQL = ZSQL & " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
        ZSQL = ZSQL & " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"
        DTD = SQL_TABLO(ZSQL, "T", False, False, False)

        ' With no matching ISAT detail rows nothing is written, the payment rows are not processed
        ' either, and the receipts stay 'H'.
        If DTD.Rows.Count = 0 Then
            Exit Sub
        End If

        ZSQL = ""
        ' The header is inserted with zero totals; the real VAT and amount totals are filled in
        ' after the lines exist. a_kod and a_bno read device-id, so device 3 with id 57 gives
        ' '3-57'.
        ZSQL = "INSERT INTO " & KUL.tper & "stkcmas"
        ZSQL = ZSQL & " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
        ZSQL = ZSQL & " Select "
        ZSQL = ZSQL & " " & F_TUR & " as a_tur,"
        ZSQL = ZSQL & " " & F_FID & " as a_id,"
        ZSQL = ZSQL & " '" & Cihaz & "-" & F_FID & "' as a_kod,"
        ZSQL = ZSQL & " '" & Cihaz & "-" & F_FID & "' as a_bno,"
        ' Apostrophes in Tar are doubled so the date text cannot end the SQL string literal.
        ZSQL = ZSQL & " '" & "POS-SYS_IFiş " & Cihaz & " " & Replace(Tar, "'", "''") & " " & "Satış İade " & "' as a_ack,"
        ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' as a_tarih,"
        ZSQL = ZSQL & " " & NULN(Dta, 0, "a_carid") & " as a_cari_id,"
        ZSQL = ZSQL & " " & NULN(Dta, 0, "a_depo") & " as a_ambar_id,"

        ZSQL = ZSQL & " " & 0 & " as a_giskonto,"
        ZSQL = ZSQL & " " & 0 & " as a_isktop,"
        ZSQL = ZSQL & " " & 0 & " as a_kdvtop,"
        ZSQL = ZSQL & " " & 0 & " as a_tuttop,"

        ' Creation and modification stamps both take the current user and the current date and
        ' time.
        ZSQL = ZSQL & " " & Val(KUL.KOD) & " as a_cuser,"
        ZSQL = ZSQL & " '" & TTAR.TR2UK(Date.Now.ToShortDateString) & "' as a_cdate,"
        ZSQL = ZSQL & " '" & Date.Now.ToShortTimeString & "' as a_ctime,"
        ZSQL = ZSQL & " " & Val(KUL.KOD) & " as a_muser,"
        ZSQL = ZSQL & " '" & TTAR.TR2UK(Date.Now.ToShortDateString) & "' as a_mdate,"
        ZSQL = ZSQL & " '" & Date.Now.ToShortTimeString & "' as a_mtime,"

        ZSQL = ZSQL & " 0 as a_bloke,"
        ZSQL = ZSQL & " 1 as a_kesin,"

        ZSQL = ZSQL & " '" & "" & "' as a_fcari,"
        ZSQL = ZSQL & " '" & "" & "' as a_fadres1,"
        ZSQL = ZSQL & " '" & "" & "' as a_fadres2,"
        ZSQL = ZSQL & " '" & "" & "' as a_fvno,"
        ZSQL = ZSQL & " '" & "" & "' as a_fvda,"

        ZSQL = ZSQL & " 'A' as a_ka,"
        ZSQL = ZSQL & " '" & "" & "' as a_irsaliye,"
        ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' as a_irsaliyetar,"
        ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' as a_vadetarihi,"

        ZSQL = ZSQL & " " & 0 & " as a_fattur,"
        ZSQL = ZSQL & " " & 0 & " as a_katur,"
        ZSQL = ZSQL & " " & 0 & " as a_kayer,"
        ZSQL = ZSQL & " " & 0 & " as a_taksay,"

        ZSQL = ZSQL & " " & 0 & " as a_dkatur,"
        ZSQL = ZSQL & " " & 0 & " as a_dkayer,"
        ZSQL = ZSQL & " " & 0 & " as a_dtaksay,"

        ZSQL = ZSQL & " " & 0 & " as a_harpuan,"
        ZSQL = ZSQL & " " & 0 & " as a_kdvtevora,"
        ZSQL = ZSQL & " " & 0 & " as a_kdvtevtut,"
        ZSQL = ZSQL & " " & 0 & " as a_otvtop,"
        ZSQL = ZSQL & " " & 0 & " as a_kdvyuv,"

        ZSQL = ZSQL & " " & NULN(Dta, 0, "a_magaza") & " as a_sube_id"

        ' If this insert fails, nothing else is written and the receipts stay 'H'.
        If SQL_KOS(ZSQL) = False Then
            Exit Sub
        End If

        ' J counts before the barcode check, so a skipped barcode still uses a sequence number and
        ' a_sira can have gaps.
        For i = 0 To DTD.Rows.Count - 1
            J += 1
            ' After a successful ST_KART.BUL the item fields (id, unit factor, VAT rate, name,
            ' unit) are read from ST_KART.SKART for this row.
            If ST_KART.BUL(NULA(DTD, i, "a_sbar")) = False Then
                TextBox1 += vbCrLf & NULA(DTD, i, "a_sbar")
                Continue For
            End If

            TMIK = NULD(DTD, i, "TMIK")
            FIYAT = NULD(DTD, i, "a_fiyat")

            ' NetTutar holds the gross amount before the quantity is converted, so the unit price
            ' can be recomputed per converted unit; e.g. 2 at 60 gives 120.
            NetTutar = TMIK * FIYAT

            ' With S98_Carpan 12 those 2 become 24, and the next line makes FIYAT 120 / 24 = 5,
            ' keeping the gross amount unchanged.
            TMIK = TMIK * ST_KART.SKART.S98_Carpan

            FIYAT = NetTutar / TMIK

            KDV = Val(ST_KART.SKART.S07_alkdvor)

            ' The price is treated as VAT-inclusive: with KDV 18, KdvCarpan is 1.18, a price of 59
            ' becomes 50, and 2 units give TopTutar 100.
            KdvCarpan = (1 + KDV / 100)
            FIYAT = (FIYAT / KdvCarpan)
            TopTutar = FIYAT * TMIK

            ' The line discount comes off the net amount before VAT: a_inyuz 10 on 100 gives
            ' IndTut 10, TopTutar 90 and KdvTut 90 / 100 * 18 = 16.2.
            IndTut = TopTutar / 100 * NULD(DTD, i, "a_inyuz")
            TopTutar -= IndTut

            KdvTut = (TopTutar / 100) * KDV


            ZSQL = ""
            ZSQL = "INSERT INTO " & KUL.tper & "stkcdet"
            ZSQL = ZSQL & " (a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar, a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
            ZSQL = ZSQL & " Select "
            ZSQL = ZSQL & " " & F_TUR & " as a_tur,"
            ZSQL = ZSQL & " " & F_FID & " as a_id,"
            ZSQL = ZSQL & " " & J & " as a_sira,"
            ZSQL = ZSQL & " " & J & " as a_sirano,"
            ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' as a_tarih,"
            ZSQL = ZSQL & " " & NULN(Dta, 0, "a_carid") & " as a_cari_id,"
            ZSQL = ZSQL & " " & ST_KART.SKART.S00_id & " as a_stok_id,"
            ZSQL = ZSQL & " " & NULN(Dta, 0, "a_depo") & " as a_ambar_id,"

            ZSQL = ZSQL & " " & 0 & " as a_did,"
            ZSQL = ZSQL & " " & 0 & " as a_dtut,"
            ZSQL = ZSQL & " " & 0 & " as a_dkur,"
            ' Quantity is stored in converted units and a_sbrmcrp is written as 1, so a_mik and
            ' a_sbrmmik hold the same value.
            ZSQL = ZSQL & " " & TMIK & " as a_mik,"
            ' The unit price written is the grouped receipt total TTUT over the converted
            ' quantity, not the VAT-stripped FIYAT; only KdvTut comes from the computed amounts.
            ZSQL = ZSQL & " " & NULD(DTD, i, "TTUT") / TMIK & " as a_brmfiy,"
            ZSQL = ZSQL & " " & KDV & " as a_kdv,"
            ZSQL = ZSQL & " " & KdvTut & " as a_kdvtut,"
            ZSQL = ZSQL & " " & 0 & " as a_isk,"
            ZSQL = ZSQL & " " & 0 & " as a_isk1,"
            ZSQL = ZSQL & " " & 0 & " as a_isk2,"
            ZSQL = ZSQL & " " & 0 & " as a_isk3,"
            ZSQL = ZSQL & " " & 0 & " as a_isk4,"
            ZSQL = ZSQL & " " & 0 & " as a_isk5,"
            ZSQL = ZSQL & " " & NULD(DTD, i, "IND_TUT") & " as a_isktut,"

            ' a_tutar is the receipts' summed net amount, and it is this column that later sets
            ' the invoice total and the customer posting.
            ZSQL = ZSQL & " " & NULD(DTD, i, "NET_TUT") & " as a_tutar,"
            ZSQL = ZSQL & " '" & Replace(ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
            ZSQL = ZSQL & " " & 0 & " as a_otv,"
            ZSQL = ZSQL & " " & 0 & " as a_otvtut,"
            ZSQL = ZSQL & " " & NULN(DTD, i, "a_perid") & " as a_perid,"
            ZSQL = ZSQL & " 0 as a_bloke,"
            ZSQL = ZSQL & " 1 as a_kesin, "
            ZSQL = ZSQL & " " & F_TUR & " as a_fattur,"
            ZSQL = ZSQL & " " & F_FID & " as a_fatid,"

            ZSQL = ZSQL & " '" & Replace(ST_KART.SKART.S03_birim, "'", "''") & "' as a_sbrm,"
            ZSQL = ZSQL & " " & 1 & " as a_sbrmcrp,"
            ZSQL = ZSQL & " " & TMIK & " as a_sbrmmik,"
            ZSQL = ZSQL & " " & NULD(DTD, i, "TTUT") / TMIK & " as a_sbrmfiy,"
            ZSQL = ZSQL & " " & NULN(Dta, 0, "a_magaza") & " as a_sube_id, "

            ZSQL = ZSQL & " " & NULD(DTD, i, "a_inyuz") & " as a_gsisko,"
            ZSQL = ZSQL & " " & NULD(DTD, i, "IND_TUT") & " as a_gsiskt"

            ' A failed line insert ends the procedure with the header and earlier lines already
            ' stored and the receipts still at 'H'.
            If SQL_KOS(ZSQL) = False Then
                Exit Sub
            End If

        Next

        ' Totals are read back from the stored lines, so skipped barcodes are left out.
        ZSQL = ""
        ZSQL = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT"
        ZSQL = ZSQL & " FROM " & KUL.tper & "stkcdet"
        ZSQL = ZSQL & " WHERE (a_tur = " & F_TUR & ") AND (a_id = " & F_FID & ")"
        Dtb = SQL_TABLO(ZSQL, "T", False, False, False)
        ' FatTutar, the sum of a_tutar, is the amount posted to the customer below.
        FatTutar = NULD(Dtb, 0, "TUT")

        ZSQL = ""
        ' Writes the summed VAT and amount of the stored lines into the header that was created
        ' with zeros.
        ZSQL = "Update " & KUL.tper & "stkcmas"
        ZSQL = ZSQL & " SET "
        ZSQL = ZSQL & " a_kdvtop = " & NULD(Dtb, 0, "KDV") & ", "
        ZSQL = ZSQL & " a_tuttop = " & NULD(Dtb, 0, "TUT") & " "
        ZSQL = ZSQL & " WHERE a_tur = " & F_TUR & " AND a_id = " & F_FID & "" & ""

        If SQL_KOS(ZSQL) = True Then

        End If

        ' The customer posting carries FatTutar and points back to the invoice through place
        ' 'FATURA', F_FID and F_TUR, with the same device-id document number as the header.
        Dim TKYT As TERS_ISLEM = New TERS_ISLEM
        TKYT.T03_T_ID = NULN(Dta, 0, "a_carid")
        TKYT.T04_ISLEM_NO = Cihaz & "-" & F_FID
        TKYT.T05_BELGE_NO = Cihaz & "-" & F_FID
        TKYT.T06_REF_ID = NULN(Dta, 0, "a_carid")
        TKYT.T07_TARIH = Tar
        TKYT.T08_ACK = "POS-SYS_IFiş " & Cihaz & " " & Tar & " " & "Satış İade"
        TKYT.T09_MEBLA = FatTutar
        TKYT.T10_YER = "FATURA"
        TKYT.T11_YER_ID = F_FID
        TKYT.T12_YER_TUR = F_TUR
        TKYT.T13_TIP = "FATURA"
        TKYT.T14_VTARIH = Tar
        TKYT.T18_SUBE_ID = NULN(Dta, 0, "a_magaza")
        ' The customer balance is updated only when EKLE reports success.
        If TKYT.EKLE(F_TUR) = True Then
            BG.cari_guncelle(NULN(Dta, 0, "a_carid"), FatTutar, "A+")
        End If

        Dim MIK As Double = 0
        Dim STK_ID As Double = 0
        Dim DEPO_ID As Double = 0
        Dim DTTT As DataTable = New DataTable

        Dim stk_hrk_tur As String = ""

        ' For invoice type 12 the stock movement direction is "G"; any type left without a
        ' direction would stop here before the stock records.
        If F_TUR = 12 Then
            stk_hrk_tur = "G"
        End If

        If stk_hrk_tur = "" Then
            Exit Sub
        End If

        ZSQL = ""
        ' Copies the invoice header into the stock movement header, adding the direction in a_gc;
        ' the lines are copied only if this copy succeeds.
        ZSQL = "INSERT INTO " & KUL.tper & "stkhmas"
        ZSQL = ZSQL & " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
        ZSQL = ZSQL & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
        ZSQL = ZSQL & " SELECT '" & stk_hrk_tur & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
        ZSQL = ZSQL & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
        ZSQL = ZSQL & " FROM " & KUL.tper & "stkcmas"
        ZSQL = ZSQL & " WHERE (a_tur = " & F_TUR & ") AND (a_id = " & F_FID & ")"

        If SQL_KOS(ZSQL, False) = True Then

            ZSQL = ""
            ' Copies every stored invoice line into the movement lines under the same key and
            ' direction.
            ZSQL = "INSERT INTO " & KUL.tper & "stkhdet"
            ZSQL = ZSQL & " (a_gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
            ZSQL = ZSQL & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
            ZSQL = ZSQL & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt)"
            ZSQL = ZSQL & " SELECT '" & stk_hrk_tur & "' AS gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
            ZSQL = ZSQL & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
            ZSQL = ZSQL & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt"
            ZSQL = ZSQL & " FROM " & KUL.tper & "stkcdet"
            ZSQL = ZSQL & " WHERE (a_tur = " & F_TUR & ") AND (a_id = " & F_FID & ")"

            If SQL_KOS(ZSQL, False) = True Then
                ZSQL = ""
                ' Quantities are read back from the stored lines, so only barcodes that were
                ' written change stock, each against its line's warehouse.
                ZSQL = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                ZSQL = ZSQL & " FROM " & KUL.tper & "stkcdet"
                ZSQL = ZSQL & " WHERE (a_tur = " & F_TUR & ") AND (a_id = " & F_FID & ")"
                DTTT = SQL_TABLO(ZSQL, "T", False, False, False)
                For K = 0 To DTTT.Rows.Count - 1
                    STK_ID = NULD(DTTT, K, "a_stok_id")
                    DEPO_ID = NULD(DTTT, K, "a_ambar_id")
                    MIK = NULD(DTTT, K, "a_mik")
                    ' A "G" movement adds the line quantity to both the item total and the
                    ' warehouse quantity via "G+"; "C" would use "C+" the same way.
                    If stk_hrk_tur = "G" Then
                        BG.stok_miktar(CLng(STK_ID), MIK, "G+")
                        BG.depo_stok_miktar(CLng(DEPO_ID), CLng(STK_ID), MIK, "G+")
                    End If
                    If stk_hrk_tur = "C" Then
                        BG.stok_miktar(CLng(STK_ID), MIK, "C+")
                        BG.depo_stok_miktar(CLng(DEPO_ID), CLng(STK_ID), MIK, "C+")
                    End If

                Next
            End If
        End If

        ' Payment rows of the same unintegrated return receipts are summed per payment type and
        ' code; this query has no detail-type filter.
        ZSQL = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar"
        ZSQL = ZSQL & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
        ZSQL = ZSQL & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
        ZSQL += " WHERE "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & TTAR.TR2UK(Tar) & "') AND "
        ZSQL = ZSQL & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') "
        ZSQL = ZSQL & " AND (" & KUL.tfrm & "sys_hrmas.a_fistur = 'IADE FAT') "
        ZSQL = ZSQL & " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod"
        Dtb = SQL_TABLO(ZSQL, "T", False, False, False)

        For K = 0 To Dtb.Rows.Count - 1

            ' Only "INAK" (cash) and "IKRD" (card/bank) rows are handled; any other payment type
            ' is passed over.
            Select Case NULA(Dtb, K, "a_tur")
                Case "INAK"
                    ACK = "POS-SYS_Fiş " & Cihaz & " " & Tar & " " & "Nakit İade"
                    ' A cash voucher of type 30 is built for the summed amount, in local currency
                    ' with rate 1, so V07 and V13 carry the same value.
                    Dim KyT As XKasa_Dekontlari = New XKasa_Dekontlari
                    KyT.V00_id = 0
                    KyT.V00_tur = 30
                    KyT.V00_TurAdi = "Kasa Tediye Fişi"
                    KyT.V01_Cari_Id = NULN(Dta, 0, "a_carid")
                    KyT.V01_Kasa_Id = NULN(Dta, 0, "a_kasid")
                    KyT.V01_VKasa_Id = 0
                    KyT.V02_IslemNosu = ""
                    KyT.V03_BelgeNosu = ""
                    KyT.V04_RefId = NULN(Dta, 0, "a_carid")
                    KyT.V05_Tarihi = Tar
                    KyT.V05_VadeTarihi = Tar
                    KyT.V06_Aciklama = ACK
                    KyT.V07_Tutar = NULD(Dtb, K, "Tutar")
                    KyT.V08_IslemYeri = "KASA"
                    KyT.V09_YerTur = 0
                    KyT.V10_YerId = 0
                    KyT.V11_Dovid = 0
                    KyT.V12_Dovkur = 1
                    KyT.V13_Dovtut = NULD(Dtb, K, "Tutar")
                    KyT.V14_MasMer = 0
                    KyT.V14_MasYer = 0
                    KyT.V15_SubeId = NULN(Dta, 0, "a_magaza")
                    ' The new voucher id is kept so the faturakapat row can point to it through
                    ' a_eid.
                    Dekont_id = KyT.Dekont_Ekle(30)
                    ' DTD is reused here because the line loop has ended and its grouped rows are
                    ' no longer needed.
                    ZSQL = "SELECT MAX(a_sira) AS EBID"
                    ZSQL = ZSQL & " FROM " & KUL.tper & "faturakapat"
                    ZSQL = ZSQL & " WHERE (a_ftur = " & F_TUR & ") AND (a_fid = " & F_FID & ")"
                    DTD = SQL_TABLO(ZSQL, "T", False, False, False)
                    ZSQL = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                    ZSQL = ZSQL & " VALUES "
                    ZSQL = ZSQL & " ("
                    ZSQL = ZSQL & " " & F_TUR & ", "
                    ZSQL = ZSQL & " " & F_FID & ", "
                    ' a_sira continues after the largest sequence already stored for this invoice,
                    ' so a cash row and a bank row get consecutive numbers.
                    ZSQL = ZSQL & " " & NULN(DTD, 0, "EBID") + 1 & ", "
                    ZSQL = ZSQL & " '" & "KASA" & "' , "
                    ZSQL = ZSQL & " " & NULN(Dta, 0, "a_kasid") & ", "
                    ZSQL = ZSQL & " " & 30 & ", "
                    ZSQL = ZSQL & " " & Dekont_id & ", "
                    ZSQL = ZSQL & " '" & "" & "' , "
                    ZSQL = ZSQL & "  " & 0 & ", "
                    ZSQL = ZSQL & "  " & Cihaz & ", "
                    ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' , "
                    ' Apostrophes in the description are turned into spaces before it is put in
                    ' the SQL literal.
                    ZSQL = ZSQL & " '" & ACK.Replace("'", " ") & "' , "
                    ZSQL = ZSQL & "  " & NULD(Dtb, K, "Tutar") & " "
                    ZSQL = ZSQL & " )"

                    SQL_KOS(ZSQL, False)
                Case "IKRD"
                    ' a_nkod picks one of the device's ten bank slots; for any other code Banka_id
                    ' is not reassigned and keeps its value from an earlier row, or 0.
                    Select Case NULA(Dtb, K, "a_nkod")
                        Case "1"
                            Banka_id = NULN(Dta, 0, "a_bank1")
                        Case "2"
                            Banka_id = NULN(Dta, 0, "a_bank2")
                        Case "3"
                            Banka_id = NULN(Dta, 0, "a_bank3")
                        Case "4"
                            Banka_id = NULN(Dta, 0, "a_bank4")
                        Case "5"
                            Banka_id = NULN(Dta, 0, "a_bank5")
                        Case "6"
                            Banka_id = NULN(Dta, 0, "a_bank6")
                        Case "7"
                            Banka_id = NULN(Dta, 0, "a_bank7")
                        Case "8"
                            Banka_id = NULN(Dta, 0, "a_bank8")
                        Case "9"
                            Banka_id = NULN(Dta, 0, "a_bank9")
                        Case "10"
                            Banka_id = NULN(Dta, 0, "a_bank10")
                    End Select
                    ACK = "POS-SYS_Fiş " & Cihaz & " " & Tar & " " & "Banka Tediye"
                    ' A bank voucher of type 28 is built as a single-installment, blocked transfer
                    ' from the device's chosen bank, in local currency with rate 1.
                    Dim bKyT As XBanka_Dekontlari = New XBanka_Dekontlari
                    bKyT.V00_id = 0
                    bKyT.V00_tur = 28
                    bKyT.V00_TurAdi = "Gönderilen Havale"
                    bKyT.V01_Cari_Id = NULN(Dta, 0, "a_carid")
                    bKyT.V01_Banka_Id = Banka_id
                    bKyT.V01_Kasa_Id = 0
                    bKyT.V01_VBanka_Id = 0
                    bKyT.V02_IslemNosu = ""
                    bKyT.V03_BelgeNosu = ""
                    bKyT.V04_RefId = NULN(Dta, 0, "a_carid")
                    bKyT.V05_TahsilTarihi = Tar
                    bKyT.V05_VadeTarihi = Tar
                    bKyT.V05_Tarihi = Tar
                    bKyT.V06_Aciklama = ACK
                    bKyT.V07_Tutar = NULD(Dtb, K, "Tutar")
                    bKyT.V08_IslemYeri = "BANKA"
                    bKyT.V09_YerTur = 0
                    bKyT.V10_YerId = 0
                    bKyT.V11_Dovid = 0
                    bKyT.V12_Dovkur = 1
                    bKyT.V13_Dovtut = NULD(Dtb, K, "Tutar")
                    bKyT.V14_MasMer = 0
                    bKyT.V14_MasYer = 0
                    bKyT.V15_SubeId = NULN(Dta, 0, "a_magaza")
                    bKyT.V16_Cekim_Turu = "Tek"
                    bKyT.V17_Cekim_Taksit = 1
                    bKyT.V18_Bloke = 1
                    ' The bank voucher id links the faturakapat row below, mirroring the cash
                    ' branch with 'BANKA' and the chosen bank as a_refid.
                    Dekont_id = bKyT.Dekont_Ekle(28)
                    ZSQL = "SELECT MAX(a_sira) AS EBID"
                    ZSQL = ZSQL & " FROM " & KUL.tper & "faturakapat"
                    ZSQL = ZSQL & " WHERE (a_ftur = " & F_TUR & ") AND (a_fid = " & F_FID & ")"
                    DTD = SQL_TABLO(ZSQL, "T", False, False, False)
                    ZSQL = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                    ZSQL = ZSQL & " VALUES "
                    ZSQL = ZSQL & " ("
                    ZSQL = ZSQL & " " & F_TUR & ", "
                    ZSQL = ZSQL & " " & F_FID & ", "
                    ZSQL = ZSQL & " " & NULN(DTD, 0, "EBID") + 1 & ", "
                    ZSQL = ZSQL & " '" & "BANKA" & "' , "
                    ZSQL = ZSQL & " " & Banka_id & ", "
                    ZSQL = ZSQL & " " & 28 & ", "
                    ZSQL = ZSQL & " " & Dekont_id & ", "
                    ZSQL = ZSQL & " '" & "" & "' , "
                    ZSQL = ZSQL & "  " & 0 & ", "
                    ZSQL = ZSQL & "  " & Cihaz & ", "
                    ZSQL = ZSQL & " '" & TTAR.TR2UK(Tar) & "' , "
                    ZSQL = ZSQL & " '" & ACK.Replace("'", " ") & "' , "
                    ZSQL = ZSQL & "  " & NULD(Dtb, K, "Tutar") & " "
                    ZSQL = ZSQL & " )"

                    SQL_KOS(ZSQL, False)
            End Select
        Next

        ' Reached only when no early exit occurred; it flags every return receipt of this device
        ' and date as 'E', so a rerun no longer selects them.
        ZSQL = "UPDATE " & KUL.tfrm & "sys_hrmas"
        ZSQL = ZSQL & " SET "
        ZSQL = ZSQL & " a_entegre = 'E' "
        ZSQL += " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & TTAR.TR2UK(Tar) & "') AND (a_fistur = 'IADE FAT')"
        SQL_KOS(ZSQL, False)


    End Sub

End Module
