' Posts one device's not-yet-integrated point-of-sale return receipts for a given date into the
' accounting tables, one type-12 invoice per receipt. For each receipt flagged 'H' it numbers an
' invoice and writes its header with zero totals. It then writes one line per grouped detail row
' and sets the header totals from the stored lines. The invoice is then posted to the device's
' customer account, copied into the stock movement tables with stock raised, and each cash or card
' payment becomes a voucher linked to the invoice in faturakapat. Barcodes with no stock card are
' collected in TextBox1, and the receipt is finally flagged 'E'.
Imports eyaz
Imports eyaz.eyazdll4

Partial Module genel
    ''' <summary>
    ''' Cihaz is the device id matched in sys_cihaz and sys_hrmas, and Tar is the date passed
    ''' through TTAR.TR2UK for the receipt filter. TextBox1 is ByRef and only grows: each unknown
    ''' barcode is appended on a new line after its existing text.
    ''' </summary>
    Public Sub Entegre_Et_Iade_1To1(Cihaz As Long, Tar As String, ByRef TextBox1 As String)
        Dim B As String = ""
        Dim DT_HRMAS As New DataTable
        Dim DT_HRSDET As New DataTable
        Dim DT_CIHAZ As New DataTable
        Dim DT_ENTEGRE As New DataTable

        Dim TUR As Integer = 0
        Dim ID As Long = 0

        Dim DET_SIRA As Integer = 0

        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim L As Integer = 0

        Dim MIK As Double = 0
        Dim FIY As Double = 0
        Dim NFIY As Double = 0
        Dim KDV As Double = 0
        Dim KDVT As Double = 0
        Dim TUT As Double = 0
        Dim MTUT As Double = 0
        Dim INDT As Double = 0
        Dim STL As Double = 0

        ' Holds the id returned by the latest Dekont_Ekle call, so each payment voucher can be
        ' linked in faturakapat right after it is created.
        Dim K_ID As Long = 0
        Dim ACK As String = ""

        ' Declared outside both loops, so its value carries over from one card payment row to the
        ' next, and across receipts.
        Dim BK_ID As Long = 0

        TUR = 12
        ' Type 12 and the receipt's ID (taken in the loop below) are shared by every header, line,
        ' account, stock and settlement row written for that receipt.

        B = ""
        B = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        B = B & " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        B = B & " FROM " & KUL.tfrm & "sys_cihaz"
        B = B & " WHERE(a_id = " & Cihaz & ")"
        ' The device row is read once, and its row 0 supplies the customer, depot, branch, cash
        ' desk and bank ids for every receipt in the run.
        DT_CIHAZ = SQL_TABLO(B, "T", False, False, False)

        B = ""
        B = "SELECT        a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_indirim, a_entegre"
        B = B & " FROM " & KUL.tfrm & "sys_hrmas"
        B = B & " WHERE "
        B = B & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
        ' Only the parameter date is converted here; later queries match the receipt's a_tarih
        ' exactly as it was read back from this result.
        B = B & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(TTAR.TR2UK(Tar), "'", "''") & "') AND "
        B = B & " (" & KUL.tfrm & "sys_hrmas.a_fistur = 'IADE FAT') AND "
        B = B & " (" & KUL.tfrm & "sys_hrmas.a_entegre = 'H') "
        B = B & " ORDER BY a_tarih"
        DT_ENTEGRE = SQL_TABLO(B, "T", False, False, False)

        ' With no pending return receipts, nothing is written and TextBox1 is left as it was.
        If DT_ENTEGRE.Rows.Count = 0 Then Exit Sub

        For L = 0 To DT_ENTEGRE.Rows.Count - 1
            ' A fresh invoice number is taken for each receipt. Together with TUR it keys every
            ' header, line, movement and settlement row written for that receipt.
            ID = TSAY.MAX_FIS_SCFAT(TUR, 1)
            B = ""
            B = "INSERT INTO " & KUL.tper & "stkcmas"
            ' The header is built from literals through INSERT ... SELECT without a FROM clause.
            ' The discount, VAT and amount totals start at 0 and are set later from the stored
            ' lines.
            B = B & " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
            B = B & " Select "
            B = B & " " & TUR & " as a_tur,"
            B = B & " " & ID & " as a_id,"
            ' a_kod and a_bno are both "device-invoice", e.g. device 3 and ID 145 give '3-145'.
            ' The same text is used as the transaction and document number of the account posting
            ' below.
            B = B & " '" & Cihaz & "-" & ID & "' as a_kod,"
            B = B & " '" & Cihaz & "-" & ID & "' as a_bno,"
            ' The description embeds the device id and the raw receipt date, and the account
            ' posting's T08_ACK repeats it.
            B = B & " 'POS-SYS_IFiş " & Cihaz & " " & Replace(NULA(DT_ENTEGRE, L, "a_tarih"), "'", "''") & " Satış İade ' as a_ack,"
            B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_tarih,"
            ' Customer, depot and, at the end of the statement, branch all come from the device,
            ' so every invoice of one device posts to the same customer and warehouse.
            B = B & " " & NULN(DT_CIHAZ, 0, "a_carid") & " as a_cari_id,"
            B = B & " " & NULN(DT_CIHAZ, 0, "a_depo") & " as a_ambar_id,"
            B = B & " " & 0 & " as a_giskonto,"
            B = B & " " & 0 & " as a_isktop,"
            B = B & " " & 0 & " as a_kdvtop,"
            B = B & " " & 0 & " as a_tuttop,"
            B = B & " " & Val(KUL.KOD) & " as a_cuser,"
            B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_cdate,"
            ' The time columns hold a fixed '01.01.1900' date followed by the receipt's clock
            ' time, while the date columns carry the real receipt date.
            B = B & " '01.01.1900 " & Replace(NULA(DT_ENTEGRE, L, "a_saat"), "'", "''") & "' as a_ctime,"
            B = B & " " & Val(KUL.KOD) & " as a_muser,"
            B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_mdate,"
            B = B & " '01.01.1900 " & Replace(NULA(DT_ENTEGRE, L, "a_saat"), "'", "''") & "' as a_mtime,"
            B = B & " " & 0 & " as a_bloke,"
            B = B & " " & 1 & " as a_kesin,"
            B = B & " '" & "" & "' as a_fcari,"
            B = B & " '" & "" & "' as a_fadres1,"
            B = B & " '" & "" & "' as a_fadres2,"
            B = B & " '" & "" & "' as a_fvno,"
            B = B & " '" & "" & "' as a_fvda,"
            B = B & " '" & "A" & "' as a_ka,"
            B = B & " '" & "" & "' as a_irsaliye,"
            B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_irsaliyetar,"
            B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_vadetarihi,"
            B = B & " " & 0 & " as a_fattur,"
            B = B & " " & 0 & " as a_katur,"
            B = B & " " & 0 & " as a_kayer,"
            B = B & " " & 0 & " as a_taksay,"
            B = B & " " & 0 & " as a_dkatur,"
            B = B & " " & 0 & " as a_dkayer,"
            B = B & " " & 0 & " as a_dtaksay,"
            B = B & " " & 0 & " as a_harpuan,"
            B = B & " " & 0 & " as a_kdvtevora,"
            B = B & " " & 0 & " as a_kdvtevtut,"
            B = B & " " & 0 & " as a_otvtop,"
            B = B & " " & 0 & " as a_kdvyuv,"
            B = B & " " & NULN(DT_CIHAZ, 0, "a_magaza") & " as a_sube_id"

            ' Everything else for this receipt is nested under a successful header insert. When
            ' that insert fails, the loop just moves to the next receipt.
            If SQL_KOS(B) Then

                'sys_hrsdet kayıtları okunuyor.
                B = ""
                B = "SELECT "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_inyuz, "
                ' Detail rows with the same barcode, price, staff id and discount percent are
                ' summed into one invoice line. For example, two rows of one barcode at price 5
                ' and 0% discount, with quantities 1 and 2, become a single line with TMIK 3.
                B = B & " SUM(" & KUL.tfrm & "sys_hrsdet.a_miktar) AS TMIK, "
                B = B & " SUM(" & KUL.tfrm & "sys_hrsdet.a_tutar) AS TTUT,"
                B = B & " SUM(" & KUL.tfrm & "sys_hrsdet.a_intut) AS IND_TUT,"
                B = B & " SUM(" & KUL.tfrm & "sys_hrsdet.a_nettut) AS NET_TUT"
                B = B & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
                ' A receipt has no number here. Its master and detail rows are matched on device,
                ' date and time together, and the payment query below uses the same three columns.
                B = B & " " & KUL.tfrm & "sys_hrsdet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrsdet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrsdet.a_tarih AND "
                B = B & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrsdet.a_saat"
                B = B & " WHERE "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & NULN(DT_ENTEGRE, L, "a_cihaz") & ") AND "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(NULA(DT_ENTEGRE, L, "a_tarih"), "'", "''") & "') AND "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_saat = '" & Replace(NULA(DT_ENTEGRE, L, "a_saat"), "'", "''") & "') "
                B = B & " GROUP BY " & KUL.tfrm & "sys_hrsdet.a_sbar, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_fiyat, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_perid, "
                B = B & " " & KUL.tfrm & "sys_hrsdet.a_inyuz"
                B = B & " ORDER BY " & KUL.tfrm & "sys_hrsdet.a_sbar"
                DT_HRSDET = SQL_TABLO(B, "T", False, False, False)

                'hareket fisi basligi detayları okunuyor
                DET_SIRA = 0

                For J = 0 To DT_HRSDET.Rows.Count - 1
                    DET_SIRA += 1

                    ' The following lines read the card's fields through ST_KART.SKART after BUL
                    ' has succeeded for this barcode.
                    If ST_KART.BUL(NULA(DT_HRSDET, J, "a_sbar")) = False Then
                        ' An unknown barcode only gets reported here. Its quantity and amounts are
                        ' not written, so they are missing from the invoice and its totals.
                        TextBox1 = TextBox1 & vbCrLf & NULA(DT_HRSDET, J, "a_sbar")
                        Continue For
                    End If
                    'ilgili detaylar ekleniyor
                    MIK = NULD(DT_HRSDET, J, "TMIK")
                    FIY = NULD(DT_HRSDET, J, "a_fiyat")
                    ' MTUT keeps the receipt line's gross value, so the price can be restated per
                    ' converted unit without changing the total.
                    MTUT = (MIK * FIY)
                    ' The quantity is converted with the card's S98_Carpan multiplier. For
                    ' example, 2 packs at 12.0 with multiplier 6 give MTUT 24, MIK 12 and FIY 24 /
                    ' 12 = 2.0.
                    MIK = MIK * ST_KART.SKART.S98_Carpan
                    FIY = MTUT / MIK

                    ' The VAT rate comes from the stock card's S07_alkdvor field, which is stored
                    ' as text and turned into a number with Val.
                    KDV = Val(ST_KART.SKART.S07_alkdvor)
                    ' Removes VAT from the gross price: at 18%, a price of 11.8 gives NFIY 11.8 /
                    ' 1.18 = 10.
                    NFIY = (FIY / (1 + (KDV / 100)))
                    TUT = NFIY * MIK
                    ' The receipt's discount percent is taken off the net amount before VAT is
                    ' worked out. With NFIY 10, MIK 2 and a_inyuz 10, TUT is 20, INDT is 2 and TUT
                    ' becomes 18.
                    INDT = TUT / 100 * NULD(DT_HRSDET, J, "a_inyuz")
                    TUT = TUT - INDT
                    ' VAT is charged on the discounted net amount: 18 at 18% gives KDVT 3.24. Of
                    ' these computed values, only KDVT and MIK reach the stored line.
                    KDVT = TUT / 100 * KDV


                    B = ""
                    B = "INSERT INTO " & KUL.tper & "stkcdet"
                    B = B & " (a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur,"
                    B = B & " a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar,"
                    B = B & " a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                    B = B & " Select "
                    B = B & " " & TUR & " as a_tur,"
                    B = B & " " & ID & " as a_id,"
                    ' a_sira and a_sirano both get the running sequence, including any gaps left
                    ' by skipped barcodes.
                    B = B & " " & DET_SIRA & " as a_sira,"
                    B = B & " " & DET_SIRA & " as a_sirano,"
                    B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' as a_tarih,"
                    B = B & " " & NULN(DT_CIHAZ, 0, "a_carid") & " as a_cari_id,"
                    ' The stock id, description and unit are all taken from the card that BUL
                    ' found for this barcode.
                    B = B & " " & ST_KART.SKART.S00_id & " as a_stok_id,"
                    B = B & " " & NULN(DT_CIHAZ, 0, "a_depo") & " as a_ambar_id,"
                    B = B & " " & 0 & " as a_did,"
                    B = B & " " & 0 & " as a_dtut,"
                    B = B & " " & 0 & " as a_dkur,"
                    B = B & " " & MIK & " as a_mik,"
                    ' The unit price is the receipt's gross TTUT divided by the converted
                    ' quantity. For example, TTUT 23.6 over MIK 2 gives 11.8; this is not the FIY
                    ' or NFIY worked out above.
                    B = B & " " & NULD(DT_HRSDET, J, "TTUT") / MIK & " as a_brmfiy,"
                    B = B & " " & KDV & " as a_kdv,"
                    B = B & " " & KDVT & " as a_kdvtut,"
                    B = B & " " & 0 & " as a_isk,"
                    B = B & " " & 0 & " as a_isk1,"
                    B = B & " " & 0 & " as a_isk2,"
                    B = B & " " & 0 & " as a_isk3,"
                    B = B & " " & 0 & " as a_isk4,"
                    B = B & " " & 0 & " as a_isk5,"
                    ' The discount amount and the line amount are the receipt's own summed IND_TUT
                    ' and NET_TUT, not INDT and TUT from above.
                    B = B & " " & NULD(DT_HRSDET, J, "IND_TUT") & " as a_isktut,"
                    B = B & " " & NULD(DT_HRSDET, J, "NET_TUT") & " as a_tutar,"
                    B = B & " '" & Replace(ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
                    B = B & " " & 0 & " as a_otv,"
                    B = B & " " & 0 & " as a_otvtut,"
                    ' The staff id of the receipt detail is kept on the line; it is also part of
                    ' the grouping key.
                    B = B & " " & NULN(DT_HRSDET, J, "a_perid") & " as a_perid,"
                    B = B & " " & 0 & " as a_bloke,"
                    B = B & " " & 1 & " as a_kesin, "
                    ' a_fattur and a_fatid point the line back to its own invoice, using type 12
                    ' and this ID.
                    B = B & " " & TUR & " as a_fattur,"
                    B = B & " " & ID & " as a_fatid,"
                    B = B & " '" & Replace(ST_KART.SKART.S03_birim, "'", "''") & "' as a_sbrm,"
                    ' The sales-unit multiplier is fixed at 1, so the sales-unit quantity and
                    ' price below equal the converted a_mik and a_brmfiy.
                    B = B & " " & 1 & " as a_sbrmcrp,"

                    B = B & " " & MIK & " as a_sbrmmik,"
                    B = B & " " & NULD(DT_HRSDET, J, "TTUT") / MIK & " as a_sbrmfiy,"
                    B = B & " " & NULN(DT_CIHAZ, 0, "a_magaza") & " as a_sube_id, "
                    B = B & " " & NULD(DT_HRSDET, J, "a_inyuz") & " as a_gsisko,"
                    B = B & " " & NULD(DT_HRSDET, J, "IND_TUT") & " as a_gsiskt"


                    If SQL_KOS(B) Then

                    Else
                        ' A failed line stops the run before totals, stock and payments, so this
                        ' receipt and the ones after it stay 'H'.
                        Exit Sub
                    End If
                Next

                B = ""
                ' Header totals are summed from the lines actually stored. Lines skipped for an
                ' unknown barcode are therefore not counted.
                B = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT"
                B = B & " FROM " & KUL.tper & "stkcdet"
                B = B & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"
                DT_HRMAS = SQL_TABLO(B, "T", False, False, False)

                'cari toplamları hesaplanıyor
                STL = NULD(DT_HRMAS, 0, "TUT")

                ' STL, the sum of the stored line amounts, is also the amount posted to the
                ' customer account and used for the balance update.
                B = ""
                B = "Update " & KUL.tper & "stkcmas"
                B = B & " SET "
                ' The header totals are overwritten with the sums read back from the lines. The
                ' UPDATE result is not checked, and processing goes on either way.
                B = B & " a_kdvtop = " & NULD(DT_HRMAS, 0, "KDV") & ", "
                B = B & " a_tuttop = " & NULD(DT_HRMAS, 0, "TUT") & " "
                B = B & " WHERE a_tur = " & TUR & " AND a_id = " & ID & ""

                If SQL_KOS(B) Then
                End If


                ' The account movement is tied to the invoice through T10_YER "FATURA", T11_YER_ID
                ' = ID and T12_YER_TUR = TUR. Its transaction and document numbers match the
                ' invoice code.
                Dim TS As New TERS_ISLEM

                TS.T03_T_ID = NULN(DT_CIHAZ, 0, "a_carid")
                TS.T04_ISLEM_NO = Cihaz & "-" & ID
                TS.T05_BELGE_NO = Cihaz & "-" & ID
                TS.T06_REF_ID = NULN(DT_CIHAZ, 0, "a_carid")
                TS.T07_TARIH = NULA(DT_ENTEGRE, L, "a_tarih")

                TS.T08_ACK = "POS-SYS_IFiş " & Cihaz & " " & NULA(DT_ENTEGRE, L, "a_tarih") & " Satış İade"
                TS.T09_MEBLA = STL
                TS.T10_YER = "FATURA"
                TS.T11_YER_ID = ID
                TS.T12_YER_TUR = TUR
                TS.T13_TIP = "FATURA"
                TS.T14_VTARIH = NULA(DT_ENTEGRE, L, "a_tarih")

                TS.T18_SUBE_ID = NULN(DT_CIHAZ, 0, "a_magaza")

                ' The customer balance is adjusted by STL with "A+" only when EKLE reports
                ' success. A failed EKLE skips the balance update without stopping the receipt.
                If TS.EKLE(TUR) = True Then

                    BG.cari_guncelle(NULN(DT_CIHAZ, 0, "a_carid"), STL, "A+")

                End If

                ' These work variables are declared inside the loop, so they are fresh for each
                ' receipt.
                Dim AMBAR As Double = 0
                Dim STOK As Double = 0
                Dim MIK2 As Double = 0

                Dim DT_STOK As New DataTable

                Dim GC As String = ""
                ' TUR is 12 throughout this routine, so GC is "G" and the exit on the next line is
                ' not reached.
                If TUR = 12 Then GC = "G"

                If GC = "" Then Exit Sub

                B = ""
                ' The stock movement header is copied by key from the invoice header that was just
                ' updated, so it carries the final totals and gets GC as its direction.
                B = "INSERT INTO " & KUL.tper & "stkhmas"
                B = B & " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
                B = B & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
                B = B & " SELECT '" & GC & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
                B = B & " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
                B = B & " FROM " & KUL.tper & "stkcmas"
                B = B & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"

                ' The lines are copied only after the header copy succeeded. A failed header copy
                ' skips both the lines and the stock quantity updates for this receipt.
                If SQL_KOS(B, False) Then

                    B = ""
                    ' Copies every stored invoice line into the movement detail table with the
                    ' same keys and the same GC direction.
                    B = "INSERT INTO " & KUL.tper & "stkhdet"
                    B = B & " (a_gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                    B = B & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
                    B = B & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt)"
                    B = B & " SELECT '" & GC & "' AS gc, a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                    B = B & " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
                    B = B & " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt"
                    B = B & " FROM " & KUL.tper & "stkcdet"
                    B = B & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"

                    If SQL_KOS(B, False) Then

                        B = ""
                        ' The lines are read back from stkcdet, so only barcodes that were found
                        ' are counted, and a_mik is the converted quantity.
                        B = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                        B = B & " FROM " & KUL.tper & "stkcdet"
                        B = B & " WHERE (a_tur = " & TUR & ") AND (a_id = " & ID & ")"
                        DT_STOK = SQL_TABLO(B, "T", False, False, False)

                        ' Each stored line changes the stock twice: the overall stock quantity and
                        ' the quantity held in that line's depot.
                        For I = 0 To DT_STOK.Rows.Count - 1
                            STOK = NULD(DT_STOK, I, "a_stok_id")
                            AMBAR = NULD(DT_STOK, I, "a_ambar_id")
                            MIK2 = NULD(DT_STOK, I, "a_mik")

                            If GC = "G" Then

                                ' Returned goods come back in, so both the overall and the depot
                                ' quantity are raised with "G+".
                                BG.stok_miktar(STOK, MIK2, "G+")
                                BG.depo_stok_miktar(AMBAR, STOK, MIK2, "G+")

                            End If

                            ' The outgoing "C+" branch is written for GC "C", which TUR 12 does
                            ' not produce.
                            If GC = "C" Then

                                BG.stok_miktar(STOK, MIK2, "C+")
                                BG.depo_stok_miktar(AMBAR, STOK, MIK2, "C+")

                            End If

                        Next

                    End If


                End If


                ' The receipt's payment rows are summed per payment type and code, joined on the
                ' same device, date and time triple as the detail lines.
                B = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar"
                B = B & " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
                B = B & " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
                B = B & " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
                B = B & " WHERE "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & NULN(DT_ENTEGRE, L, "a_cihaz") & ") AND "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(NULA(DT_ENTEGRE, L, "a_tarih"), "'", "''") & "') AND "
                B = B & " (" & KUL.tfrm & "sys_hrmas.a_saat = '" & Replace(NULA(DT_ENTEGRE, L, "a_saat"), "'", "''") & "') "
                B = B & " AND (" & KUL.tfrm & "sys_hrmas.a_fistur = 'IADE FAT') "
                B = B & " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod"
                DT_HRMAS = SQL_TABLO(B, "T", False, False, False)
                ' Each grouped payment row becomes one voucher and one settlement row. Types other
                ' than INAK and IKRD are ignored.
                For I = 0 To DT_HRMAS.Rows.Count - 1
                    ' INAK rows become a cash payment voucher out of the device's cash desk, in
                    ' local currency: exchange rate 1, with the currency amount equal to the
                    ' amount.
                    If NULA(DT_HRMAS, I, "a_tur") = "INAK" Then

                        ACK = "POS-SYS_Fiş " & Cihaz & " " & NULA(DT_ENTEGRE, L, "a_tarih") & " Nakit İade"
                        Dim VF As New XKasa_Dekontlari
                        VF.V00_id = 0
                        ' Voucher type 30 is used both here and as the a_etur value of the
                        ' settlement row, which is how the two are matched.
                        VF.V00_tur = 30
                        VF.V00_TurAdi = "Kasa Tediye Fişi"
                        VF.V01_Cari_Id = NULN(DT_CIHAZ, 0, "a_carid")
                        VF.V01_Kasa_Id = NULN(DT_CIHAZ, 0, "a_kasid")
                        VF.V01_VKasa_Id = 0
                        VF.V02_IslemNosu = ""
                        VF.V03_BelgeNosu = ""
                        VF.V04_RefId = NULN(DT_CIHAZ, 0, "a_carid")
                        VF.V05_Tarihi = NULA(DT_ENTEGRE, L, "a_tarih")
                        VF.V05_VadeTarihi = NULA(DT_ENTEGRE, L, "a_tarih")
                        VF.V06_Aciklama = ACK
                        VF.V07_Tutar = NULD(DT_HRMAS, I, "Tutar")
                        VF.V08_IslemYeri = "KASA"
                        VF.V09_YerTur = 0
                        VF.V10_YerId = 0
                        VF.V11_Dovid = 0
                        VF.V12_Dovkur = 1
                        VF.V13_Dovtut = NULD(DT_HRMAS, I, "Tutar")
                        VF.V14_MasMer = 0
                        VF.V14_MasYer = 0
                        VF.V15_SubeId = NULN(DT_CIHAZ, 0, "a_magaza")
                        VF.X_Mesaj = False
                        ' Dekont_Ekle returns the new voucher id, and that id is stored as a_eid
                        ' in the settlement row below.
                        K_ID = VF.Dekont_Ekle(30)

                        ' The settlement sequence is read fresh for each payment, so several
                        ' payments on one invoice get increasing a_sira values. For example, if
                        ' rows up to 2 exist, this payment gets 3.
                        B = "SELECT MAX(a_sira) AS EBID"
                        B = B & " FROM " & KUL.tper & "faturakapat"
                        B = B & " WHERE (a_ftur = " & TUR & ") AND (a_fid = " & ID & ")"
                        DT_HRSDET = SQL_TABLO(B, "T", False, False, False)


                        B = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        B = B & " VALUES "
                        B = B & " ("
                        B = B & " " & TUR & ", "
                        B = B & " " & ID & ", "
                        B = B & " " & NULN(DT_HRSDET, 0, "EBID") + 1 & ", "
                        B = B & " 'KASA' , "
                        B = B & " " & NULN(DT_CIHAZ, 0, "a_kasid") & ", "
                        B = B & " 30, "
                        B = B & " " & K_ID & ", "
                        B = B & " '" & "" & "' , "
                        B = B & "  " & 0 & ", "
                        B = B & "  " & Cihaz & ", "
                        B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' , "
                        ' Quotes in the description are replaced with spaces rather than doubled,
                        ' so the stored text can differ from the voucher's V06_Aciklama.
                        B = B & " '" & ACK.Replace("'", " ") & "' , "
                        B = B & "  " & NULD(DT_HRMAS, I, "Tutar") & " "
                        B = B & " )"

                        ' The insert result is not checked. A failed settlement row still leaves
                        ' the voucher in place, and the receipt is still marked below.
                        SQL_KOS(B, False)

                    End If

                    ' IKRD rows are card payments and are posted as bank vouchers to the bank
                    ' account chosen by the payment code.
                    If NULA(DT_HRMAS, I, "a_tur") = "IKRD" Then
                        ' Codes "1" to "10" select the device columns a_bank1 to a_bank10. Any
                        ' other code leaves BK_ID as it was: the previous card row's bank, or 0
                        ' before the first one.
                        Select Case NULA(DT_HRMAS, I, "a_nkod")
                            Case "1"
                                'k1
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank1")
                            Case "2"
                                'k2
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank2")
                            Case "3"
                                'k3
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank3")
                            Case "4"
                                'k4
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank4")
                            Case "5"
                                'k5
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank5")
                            Case "6"
                                'k6
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank6")
                            Case "7"
                                'k7
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank7")
                            Case "8"
                                'k8
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank8")
                            Case "9"
                                'k9
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank9")
                            Case "10"
                                'k10
                                BK_ID = NULN(DT_CIHAZ, 0, "a_bank10")

                        End Select

                        ACK = "POS-SYS_Fiş " & Cihaz & " " & NULA(DT_ENTEGRE, L, "a_tarih") & " Banka Tediye"

                        Dim VF As New XBanka_Dekontlari
                        VF.V00_id = 0
                        ' Card receipts are entered as a single-draw, one-installment bank voucher
                        ' of type 28 with V18_Bloke set to 1. Type 28 is also written as the
                        ' settlement's a_etur.
                        VF.V00_tur = 28
                        VF.V00_TurAdi = "Gönderilen Havale"
                        VF.V01_Cari_Id = NULN(DT_CIHAZ, 0, "a_carid")
                        VF.V01_Banka_Id = BK_ID
                        VF.V01_Kasa_Id = 0
                        VF.V01_VBanka_Id = 0
                        VF.V02_IslemNosu = ""
                        VF.V03_BelgeNosu = ""
                        VF.V04_RefId = NULN(DT_CIHAZ, 0, "a_carid")
                        VF.V05_TahsilTarihi = NULA(DT_ENTEGRE, L, "a_tarih")
                        VF.V05_VadeTarihi = NULA(DT_ENTEGRE, L, "a_tarih")
                        VF.V05_Tarihi = NULA(DT_ENTEGRE, L, "a_tarih")
                        VF.V06_Aciklama = ACK
                        VF.V07_Tutar = NULD(DT_HRMAS, I, "Tutar")
                        VF.V08_IslemYeri = "BANKA"
                        VF.V09_YerTur = 0
                        VF.V10_YerId = 0
                        VF.V11_Dovid = 0
                        VF.V12_Dovkur = 1
                        VF.V13_Dovtut = NULD(DT_HRMAS, I, "Tutar")
                        VF.V14_MasMer = 0
                        VF.V14_MasYer = 0
                        VF.V15_SubeId = NULN(DT_CIHAZ, 0, "a_magaza")
                        VF.V16_Cekim_Turu = "Tek"
                        VF.V17_Cekim_Taksit = 1
                        VF.V18_Bloke = 1
                        VF.X_Mesaj = False
                        ' The returned voucher id replaces K_ID, so the settlement insert below
                        ' links this bank voucher rather than an earlier cash one.
                        K_ID = VF.Dekont_Ekle(28)

                        B = "SELECT MAX(a_sira) AS EBID"
                        B = B & " FROM " & KUL.tper & "faturakapat"
                        B = B & " WHERE (a_ftur = " & TUR & ") AND (a_fid = " & ID & ")"
                        DT_HRSDET = SQL_TABLO(B, "T", False, False, False)


                        B = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        B = B & " VALUES "
                        B = B & " ("
                        B = B & " " & TUR & ", "
                        B = B & " " & ID & ", "
                        ' The same max-plus-one numbering as the cash branch is used. Cash and
                        ' card settlements of one invoice therefore share a single a_sira
                        ' sequence.
                        B = B & " " & NULN(DT_HRSDET, 0, "EBID") + 1 & ", "
                        B = B & " 'BANKA' , "
                        ' For card payments, a_refid holds the chosen bank id, where the cash
                        ' branch stores the device's cash desk id.
                        B = B & " " & BK_ID & ", "
                        B = B & " 28, "
                        B = B & " " & K_ID & ", "
                        B = B & " '" & "" & "' , "
                        B = B & "  " & 0 & ", "
                        B = B & "  " & Cihaz & ", "
                        B = B & " '" & Replace(TTAR.TR2UK(NULA(DT_ENTEGRE, L, "a_tarih")), "'", "''") & "' , "
                        B = B & " '" & ACK.Replace("'", " ") & "' , "
                        B = B & "  " & NULD(DT_HRMAS, I, "Tutar") & " "
                        B = B & " )"

                        SQL_KOS(B, False)

                    End If
                Next

                ' The receipt is marked 'E' only when its invoice header and lines were written.
                ' Failed stock or voucher writes do not stop the marking, so a rerun will not retry
                ' them.
                ' A receipt whose header insert failed stays 'H' and is picked up by the next run.
                B = "UPDATE " & KUL.tfrm & "sys_hrmas"
                ' The receipt is found by the same raw device, date and time values used to read
                ' its detail and payment rows.
                B = B & " SET "
                B = B & " a_entegre = 'E' "
                B = B & " WHERE "
                B = B & " (a_cihaz = " & NULN(DT_ENTEGRE, L, "a_cihaz") & ") AND "
                B = B & " (a_tarih = '" & Replace(NULA(DT_ENTEGRE, L, "a_tarih"), "'", "''") & "') AND "
                B = B & " (a_saat = '" & Replace(NULA(DT_ENTEGRE, L, "a_saat"), "'", "''") & "') "
                ' The result of the flag update is not checked, and the loop moves on to the next
                ' receipt either way.
                SQL_KOS(B, False)

            End If

        Next
    End Sub
End Module
