' Posts one device's not-yet-integrated invoice-type POS receipts for one date into the stock,
' account, cash and bank tables. Each 'FAT' receipt still marked 'H' in sys_hrmas gets a new
' type-10 invoice header in stkcmas. Its 'SAT' lines are copied as stkcdet lines, and its 'IPT'
' rows then remove or shrink matching lines. The line sums go back into the header and are posted
' to the customer account. Header and lines are copied to stkhmas/stkhdet for stock quantity
' updates, and cash and card payments become vouchers linked through faturakapat before the
' receipt is flagged 'E'. The device settings row supplies the fallback customer, warehouse,
' branch, cash box and bank ids used throughout.
Partial Module genel
    ''' <summary>
    ''' Cihaz is the device id used in every filter and in document codes such as "Cihaz-STK_FID".
    ''' Tar is the receipt date string, converted by TTAR.TR2UK before it is compared with a_tarih.
    ''' TextBox1 is ByRef and grows by one new line per receipt row whose barcode has no stock card.
    ''' The method returns nothing; all of its results are database writes.
    ''' </summary>
    Public Sub Entegre_Et_Fat(ByVal Cihaz As Int64, ByVal Tar As String, ByRef TextBox1 As String)
        Dim SQL As String = ""

        Dim tablo_cari As New DataTable
        Dim tablo As New DataTable
        Dim tablo0 As New DataTable
        Dim tablo4 As New DataTable

        ' STK_FTUR is the invoice type, set to 10 for each receipt. STK_FID is the new invoice id
        ' for that type. Together they key every stkcmas, stkcdet, stkhmas, stkhdet and
        ' faturakapat row written for one receipt.
        Dim STK_FTUR As Integer = 0
        Dim STK_FID As Int64 = 0
        Dim STSAY As Integer = 0
        Dim STDET As Integer = 0
        Dim SAY As Integer = 0
        Dim i As Integer = 0

        Dim MIKTAR As Double = 0
        Dim MLIFIY As Double = 0
        Dim MLUTAR As Double = 0
        Dim MLTUTAR As Double = 0
        Dim MLKDV As Double = 0
        Dim KDVORAN As Double = 0
        Dim KDV As Double = 0

        Dim KASA_SOZ_ID As Int64 = 0
        Dim ACK As String = ""
        Dim Banka_SOZ_ID As Int64 = 0

        Dim TK_CARI_ID As Int64 = 0

        Dim STUTAR As Double = 0

        SQL = ""
        ' Settings row for the device. Every later read takes row 0 of tablo4: a_carid as the
        ' default customer, a_depo as the warehouse, a_magaza as the branch, a_kasid as the cash
        ' box and a_bank1 to a_bank10 as card banks.
        SQL = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        SQL += " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        SQL += " FROM " & eyaz.KUL.tfrm & "sys_cihaz"
        SQL += " WHERE(a_id = " & Cihaz & ")"
        tablo4 = eyaz.SQL_TABLO(SQL, "T")

        ' Receipts for this device and date with type 'FAT' and a_entegre 'H'. Each fully
        ' processed receipt is set to 'E' at the end of its iteration, so running the method again
        ' on the same date skips receipts that already went through.
        SQL = "SELECT a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_entegre, a_tutar, a_kasiyer"
        SQL += " FROM " & eyaz.KUL.tfrm & "sys_hrmas"
        SQL += " WHERE "
        SQL += " (a_cihaz   = " & Cihaz & ") AND "
        ' String values in this method are inserted with single quotes doubled. Dates pass through
        ' TTAR.TR2UK first, so both the stored and the compared dates use that converted form.
        SQL += " (a_tarih   = '" & Replace(eyaz.TTAR.TR2UK(Tar), "'", "''") & "') AND "
        SQL += " (a_fistur  = 'FAT') AND "
        SQL += " (a_entegre = 'H')"
        tablo0 = eyaz.SQL_TABLO(SQL, "T")

        ' One iteration per receipt. Its sale lines, cancellation rows and payments are found by
        ' device, date and a_saat, so a_saat serves as the receipt key in those queries.
        For i = 0 To tablo0.Rows.Count - 1
            STK_FTUR = 10
            ' A new id is taken for type 10 on every receipt, so each receipt becomes a separate
            ' invoice.
            STK_FID = eyaz.TSAY.MAX_FIS_SCFAT(STK_FTUR, 1)
            Dim CARI_ID As Int64

            ' An empty customer code or "K" means no specific customer, and the device's default
            ' customer a_carid is used.
            If eyaz.NULA(tablo0, i, "a_carikod") = "" Or eyaz.NULA(tablo0, i, "a_carikod") = "K" Then
                CARI_ID = eyaz.NULN(tablo4, 0, "a_carid")
            Else
                SQL = ""
                SQL = "SELECT a_id, a_kod, a_adi"
                SQL += " FROM " & eyaz.KUL.tfrm & "cari"
                ' The receipt's customer code may match either a customer code or a customer
                ' barcode. Only the first returned row is read.
                SQL += " WHERE (a_kod = '" & Replace(eyaz.NULA(tablo0, i, "a_carikod"), "'", "''") & "') OR (a_barkod = '" & Replace(eyaz.NULA(tablo0, i, "a_carikod"), "'", "''") & "')"
                tablo_cari = eyaz.SQL_TABLO(SQL, "T")

                ' When the lookup gives id 0, the device default customer is used instead.
                If eyaz.NULN(tablo_cari, 0, "a_id") <> 0 Then
                    CARI_ID = eyaz.NULN(tablo_cari, 0, "a_id")
                Else
                    CARI_ID = eyaz.NULN(tablo4, 0, "a_carid")
                End If

            End If

            SQL = ""
            ' The header is inserted from a SELECT of constants. The discount, VAT and total
            ' fields start at 0 and are filled from the line sums after the sale and cancellation
            ' loops.
            SQL = "INSERT INTO " & eyaz.KUL.tper & "stkcmas"
            SQL += " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
            SQL += " Select "
            SQL += " " & STK_FTUR & " as a_tur,"
            SQL += " " & STK_FID & " as a_id,"
            ' The document code joins device and invoice id; for example, device 3 and id 57 give
            ' '3-57'. The same string is used later as the account entry's transaction and
            ' document numbers.
            SQL += " '" & Cihaz & "-" & STK_FID & "' as a_kod,"
            SQL += " '" & Replace(eyaz.NULA(tablo0, i, "a_fisno"), "'", "''") & "' as a_bno,"
            SQL += " 'POS-SYS_Fat " & Cihaz & " " & Replace(eyaz.NULA(tablo0, i, "a_tarih"), "'", "''") & " Satışları' as a_ack,"
            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_tarih,"
            SQL += " " & CARI_ID & " as a_cari_id,"
            SQL += " " & eyaz.NULN(tablo4, 0, "a_depo") & " as a_ambar_id,"
            SQL += " " & 0 & " as a_giskonto," 'genel iskonto
            SQL += " " & 0 & " as a_isktop," 'toplam iskonto
            SQL += " " & 0 & " as a_kdvtop," 'toplam kdv
            SQL += " " & 0 & " as a_tuttop," 'toplam tutar
            SQL += " " & Val(eyaz.KUL.KOD) & " as a_cuser,"
            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_cdate,"
            ' Creation and modification times are stored as the fixed date '01.01.1900' followed
            ' by the receipt's a_saat, so only the time part carries information.
            SQL += " '01.01.1900 " & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "' as a_ctime,"
            SQL += " " & Val(eyaz.KUL.KOD) & " as a_muser,"
            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_mdate,"
            SQL += " '01.01.1900 " & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "' as a_mtime,"
            SQL += " " & 0 & " as a_bloke,"
            SQL += " " & 1 & " as a_kesin,"
            SQL += " '" & "" & "' as a_fcari,"
            SQL += " '" & "" & "' as a_fadres1,"
            SQL += " '" & "" & "' as a_fadres2,"
            SQL += " '" & "" & "' as a_fvno,"
            SQL += " '" & "" & "' as a_fvda,"
            SQL += " 'A' as a_ka,"
            SQL += " '" & "" & "' as a_irsaliye,"
            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_irsaliyetar,"
            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_vadetarihi,"
            SQL += " " & 0 & " as a_fattur,"
            SQL += " " & 0 & " as a_katur,"
            SQL += " " & 0 & " as a_kayer,"
            SQL += " " & 0 & " as a_taksay,"
            SQL += " " & 0 & " as a_dkatur,"
            SQL += " " & 0 & " as a_dkayer,"
            SQL += " " & 0 & " as a_dtaksay,"
            SQL += " " & 0 & " as a_harpuan,"
            SQL += " " & 0 & " as a_kdvtevora,"
            SQL += " " & 0 & " as a_kdvtevtut,"
            SQL += " " & 0 & " as a_otvtop,"
            SQL += " " & 0 & " as a_kdvyuv,"
            SQL += " " & eyaz.NULN(tablo4, 0, "a_magaza") & " as a_sube_id"
            ' The header insert result is not checked; the line inserts below run either way.
            If eyaz.SQL_KOS(SQL) = True Then
            End If

            ' Sale rows ('SAT') of this receipt in a_sira order. STDET numbers the written lines
            ' from 1.
            SQL = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            SQL += " FROM " & eyaz.KUL.tfrm & "sys_hrsdet"
            SQL += " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "') AND (a_tur = 'SAT')"
            SQL += " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            tablo = eyaz.SQL_TABLO(SQL, "T")
            ' STDET counts every sale row, matched or not, so a row with an unknown barcode leaves
            ' a gap. For example, if the second of three rows is unknown, the written lines get
            ' a_sira 1 and 3.
            STDET = 0
            Dim TS As eyaz.TERS_ISLEM
            Dim CARI_TUTAR As Double
            For j As Integer = 0 To tablo.Rows.Count - 1
                STDET += 1
                ' ST_KART.BUL looks up the barcode. On success the card in ST_KART.SKART supplies
                ' the stock id, VAT rate, unit multiplier, name and unit used below. On failure
                ' the barcode is logged and the row is skipped.
                If eyaz.ST_KART.BUL(eyaz.NULA(tablo, j, "a_sbar")) = False Then
                    TextBox1 += vbNewLine & eyaz.NULA(tablo, j, "a_sbar")
                Else
                    ' STUTAR is the receipt's gross line value. The multiplier turns the quantity
                    ' into base units, the value is spread over them, then VAT is removed. Worked
                    ' example: 2 × 11.8 with multiplier 1 and 18% VAT gives 23.6 and unit 11.8, so
                    ' 10 net. MLUTAR is 20, a 10% a_inyuz makes it 18, and KDV is 3.24.
                    MIKTAR = eyaz.NULD(tablo, j, "a_miktar")
                    MLIFIY = eyaz.NULD(tablo, j, "a_fiyat")
                    STUTAR = MIKTAR * MLIFIY

                    MIKTAR *= eyaz.ST_KART.SKART.S98_Carpan
                    MLIFIY = STUTAR / MIKTAR
                    KDVORAN = Val(eyaz.ST_KART.SKART.S08_sakdvor)
                    MLKDV = 1 + KDVORAN / 100
                    MLIFIY = MLIFIY / MLKDV

                    MLUTAR = MLIFIY * MIKTAR
                    MLUTAR = MLUTAR - (MLUTAR / 100) * eyaz.NULD(tablo, j, "a_inyuz")

                    KDV = MLUTAR / 100 * KDVORAN

                    SQL = ""
                    SQL = "INSERT INTO " & eyaz.KUL.tper & "stkcdet"
                    SQL += " (a_tur, a_id, a_sira, a_sirano, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar, a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                    SQL += " Select "
                    SQL += " " & STK_FTUR & " as a_tur,"
                    SQL += " " & STK_FID & " as a_id,"
                    SQL += " " & STDET & " as a_sira,"
                    SQL += " " & STDET & " as a_sirano,"
                    SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' as a_tarih,"
                    SQL += " " & CARI_ID & " as a_cari_id,"
                    SQL += " " & eyaz.ST_KART.SKART.S00_id & " as a_stok_id,"
                    SQL += " " & eyaz.NULN(tablo4, 0, "a_depo") & " as a_ambar_id,"
                    SQL += " " & 0 & " as a_did,"
                    SQL += " " & 0 & " as a_dtut,"
                    SQL += " " & 0 & " as a_dkur,"
                    SQL += " " & MIKTAR & " as a_mik,"
                    ' The stored unit price is the receipt line total divided by the base-unit
                    ' quantity, so it includes VAT. For example, a_tutar 23.6 over MIKTAR 2 gives
                    ' 11.8. The cancellation lookup later matches on this column.
                    SQL += " " & (eyaz.NULD(tablo, j, "a_tutar") / MIKTAR) & " as a_brmfiy,"
                    SQL += " " & KDVORAN & " as a_kdv,"
                    ' The VAT amount comes from the net value after the line discount. The
                    ' discount and net total below are copied from the receipt row itself, and the
                    ' header totals are summed from these copied columns.
                    SQL += " " & KDV & " as a_kdvtut,"
                    SQL += " " & 0 & " as a_isk,"
                    SQL += " " & 0 & " as a_isk1,"
                    SQL += " " & 0 & " as a_isk2,"
                    SQL += " " & 0 & " as a_isk3,"
                    SQL += " " & 0 & " as a_isk4,"
                    SQL += " " & 0 & " as a_isk5,"
                    SQL += " " & eyaz.NULD(tablo, j, "a_intut") & " as a_isktut,"
                    SQL += " " & eyaz.NULD(tablo, j, "a_nettut") & " as a_tutar,"
                    SQL += " '" & Replace(eyaz.ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
                    SQL += " " & 0 & " as a_otv,"
                    SQL += " " & 0 & " as a_otvtut,"
                    SQL += " " & eyaz.NULN(tablo, j, "a_perid") & " as a_perid,"
                    SQL += " " & 0 & " as a_bloke,"
                    SQL += " " & 1 & " as a_kesin, "
                    SQL += " " & STK_FTUR & " as a_fattur,"
                    SQL += " " & STK_FID & " as a_fatid,"
                    SQL += " '" & Replace(eyaz.ST_KART.SKART.S03_birim, "'", "''") & "' as a_sbrm,"
                    SQL += " " & 1 & " as a_sbrmcrp,"
                    SQL += " " & MIKTAR & " as a_sbrmmik,"
                    SQL += " " & (eyaz.NULD(tablo, j, "a_tutar") / MIKTAR) & " as a_sbrmfiy,"
                    SQL += " " & eyaz.NULN(tablo4, 0, "a_magaza") & " as a_sube_id, "
                    SQL += " " & eyaz.NULD(tablo, j, "a_inyuz") & " as a_gsisko,"
                    SQL += " " & eyaz.NULD(tablo, j, "a_intut") & " as a_gsiskt"
                    If eyaz.SQL_KOS(SQL) = True Then
                    Else
                        ' A failed line stops the run before totals, stock and payments, so this
                        ' receipt and the ones after it stay 'H'.
                        Exit Sub
                    End If
                End If
            Next

            ' Cancellation rows ('IPT') of the same receipt. Each one is matched against the lines
            ' just written for this invoice, by stock id and unit price.
            SQL = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            SQL += " FROM " & eyaz.KUL.tfrm & "sys_hrsdet"
            SQL += " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "') AND (a_tur = 'IPT')"
            SQL += " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            tablo = eyaz.SQL_TABLO(SQL, "T")
            For j As Integer = 0 To tablo.Rows.Count - 1
                If eyaz.ST_KART.BUL(eyaz.NULA(tablo, j, "a_sbar")) = False Then
                    TextBox1 += vbNewLine & eyaz.NULA(tablo, j, "a_sbar")
                Else
                    MIKTAR = eyaz.NULD(tablo, j, "a_miktar")
                    MLIFIY = eyaz.NULD(tablo, j, "a_fiyat")
                    STUTAR = MIKTAR * MLIFIY
                    MIKTAR *= eyaz.ST_KART.SKART.S98_Carpan
                    ' This gives the gross price per base unit, the same form as a_brmfiy written
                    ' for sale lines. It is the value compared in the lookup below.
                    MLIFIY = STUTAR / MIKTAR

                    MLUTAR = MLIFIY * MIKTAR
                    MLUTAR = MLUTAR - (MLUTAR / 100) * eyaz.NULD(tablo, j, "a_inyuz")

                    KDV = MLUTAR / 100 * KDVORAN

                    SQL = ""
                    SQL = "SELECT a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik"
                    SQL += " FROM " & eyaz.KUL.tper & "stkcdet "
                    ' Lines of this invoice with the same stock card and an exactly equal unit
                    ' price, compared as doubles. MIKTAR holds the base-unit quantity still to
                    ' cancel.
                    SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_stok_id = " & eyaz.ST_KART.SKART.S00_id & ") AND (a_brmfiy = " & MLIFIY & ")"
                    tablo_cari = eyaz.SQL_TABLO(SQL, "T")
                    For k As Integer = 0 To tablo_cari.Rows.Count - 1
                        ' A line with exactly the cancelled quantity is deleted, and cancellation
                        ' for this row stops.
                        If eyaz.NULD(tablo_cari, k, "a_mik") = MIKTAR Then
                            SQL = "DELETE "
                            SQL += " FROM " & eyaz.KUL.tper & "stkcdet "
                            SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & eyaz.NULN(tablo_cari, k, "a_sira") & ")"
                            eyaz.SQL_KOS(SQL, False)
                            Exit For
                        ElseIf eyaz.NULD(tablo_cari, k, "a_mik") > MIKTAR Then
                            MIKTAR = eyaz.NULD(tablo_cari, k, "a_mik") - MIKTAR
                            MLIFIY = eyaz.NULD(tablo_cari, k, "a_brmfiy")

                            KDVORAN = eyaz.ST_KART.SKART.S08_sakdvor
                            MLKDV = 1 + KDVORAN / 100
                            MLIFIY = MLIFIY / MLKDV

                            MLUTAR = MLIFIY * MIKTAR
                            Dim ISK As Double = MLUTAR / 100 * eyaz.NULD(tablo, j, "a_inyuz")
                            MLUTAR = MLUTAR - ISK

                            KDV = MLUTAR / 100 * KDVORAN

                            SQL = "UPDATE "
                            SQL += " " & eyaz.KUL.tper & "stkcdet "
                            SQL += " SET "
                            SQL += " a_mik     = " & MIKTAR & ", "
                            SQL += " a_sbrmmik = " & MIKTAR & ", "
                            SQL += " a_isktut  = " & ISK & ", "
                            SQL += " a_kdvtut  = " & KDV & ", "
                            SQL += " a_tutar   = " & ((MLUTAR + KDV) & "")
                            SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & eyaz.NULN(tablo_cari, k, "a_sira") & ")"
                            eyaz.SQL_KOS(SQL, False)
                            Exit For
                        ElseIf eyaz.NULD(tablo_cari, k, "a_mik") < MIKTAR Then
                            SQL = "DELETE "
                            SQL += " FROM " & eyaz.KUL.tper & "stkcdet "
                            SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & eyaz.NULN(tablo_cari, k, "a_sira") & ")"
                            eyaz.SQL_KOS(SQL, False)
                            MIKTAR = MIKTAR - eyaz.NULD(tablo_cari, k, "a_mik")
                        End If
                    Next
                End If
            Next

            SQL = ""
            ' Totals are taken from the lines left after the cancellations, and the header is
            ' updated with them. TUT is also the amount posted to the customer account.
            SQL = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT, SUM(a_isktut) AS ISK"
            SQL += " FROM " & eyaz.KUL.tper & "stkcdet"
            SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
            tablo_cari = eyaz.SQL_TABLO(SQL, "T")
            CARI_TUTAR = eyaz.NULD(tablo_cari, 0, "TUT")

            SQL = ""
            SQL = "Update " & eyaz.KUL.tper & "stkcmas"
            SQL += " SET "
            SQL += " a_kdvtop = " & eyaz.NULD(tablo_cari, 0, "KDV") & ", "
            SQL += " a_tuttop = " & eyaz.NULD(tablo_cari, 0, "TUT") & ", "
            SQL += " a_isktop = " & eyaz.NULD(tablo_cari, 0, "ISK") & " "
            SQL += " WHERE a_tur = " & STK_FTUR & " AND a_id = " & STK_FID & ""
            If eyaz.SQL_KOS(SQL) = True Then
            End If

            ' Account entry for the customer, carrying the invoice total. It links to this invoice
            ' through T11_YER_ID and T12_YER_TUR, and uses the '3-57'-style code as its
            ' transaction and document numbers.
            TS = New eyaz.TERS_ISLEM
            TS.T03_T_ID = CARI_ID
            TS.T04_ISLEM_NO = "" & Cihaz & "-" & STK_FID
            TS.T05_BELGE_NO = "" & Cihaz & "-" & STK_FID
            TS.T06_REF_ID = "" & CARI_ID
            TS.T07_TARIH = eyaz.NULA(tablo0, i, "a_tarih")
            TS.T08_ACK = "POS-SYS_Fat " & Cihaz & " " & eyaz.NULA(tablo0, i, "a_tarih") & " Satışları"
            TS.T09_MEBLA = CARI_TUTAR
            TS.T10_YER = "FATURA"
            TS.T11_YER_ID = STK_FID
            TS.T12_YER_TUR = STK_FTUR
            TS.T13_TIP = "FATURA"
            TS.T14_VTARIH = eyaz.NULA(tablo0, i, "a_tarih")
            TS.T18_SUBE_ID = eyaz.NULN(tablo4, 0, "a_magaza")

            ' The customer balance is updated with "B+" only when the account entry is added.
            If TS.EKLE(STK_FTUR) = True Then
                eyaz.BG.cari_guncelle(CARI_ID, CARI_TUTAR, "B+")
            End If

            '->stk hizala
            Dim Dekont_Id As Int64

            Dim G_DEPO As Double = 0
            Dim G_MIK As Double = 0
            Dim G_STOK_ID As Double = 0
            Dim tablo_han As New DataTable

            Dim gctf As String = ""
            ' The stock movement direction comes from the invoice type. STK_FTUR is set to 10 at
            ' the top of each iteration, so gctf is "C" at this point.
            If STK_FTUR = 10 Then gctf = "C"
            If gctf = "" Then Exit Sub

            SQL = ""
            ' Copies the updated header into the movement table with a_gc set to gctf. It reads
            ' stkcmas after the total update, so the copy carries the final totals.
            SQL = "INSERT INTO " & eyaz.KUL.tper & "stkhmas"
            SQL += " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            SQL += " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
            SQL += " SELECT '" & gctf & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            SQL += " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
            SQL += " FROM " & eyaz.KUL.tper & "stkcmas"
            SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
            ' The lines are copied only when the header copy succeeds, and stock quantities change
            ' only when both copies succeed.
            If eyaz.SQL_KOS(SQL, False) = True Then

                SQL = ""
                SQL = "INSERT INTO " & eyaz.KUL.tper & "stkhdet"
                SQL += " (a_gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                SQL += " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
                SQL += " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt )"
                SQL += " SELECT '" & gctf & "' AS gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                SQL += " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
                SQL += " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt "
                SQL += " FROM " & eyaz.KUL.tper & "stkcdet"
                SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
                If eyaz.SQL_KOS(SQL, False) = True Then
                    SQL = ""
                    ' Lines are re-read to get each line's stock id, warehouse and base-unit
                    ' quantity for the quantity updates.
                    SQL = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                    SQL += " FROM " & eyaz.KUL.tper & "stkcdet"
                    SQL += " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
                    tablo_han = eyaz.SQL_TABLO(SQL, "T")

                    For t As Integer = 0 To tablo_han.Rows.Count - 1
                        G_STOK_ID = eyaz.NULD(tablo_han, t, "a_stok_id")
                        G_DEPO = eyaz.NULD(tablo_han, t, "a_ambar_id")
                        G_MIK = eyaz.NULD(tablo_han, t, "a_mik")

                        If gctf = "G" Then
                            eyaz.BG.stok_miktar(G_STOK_ID, G_MIK, "G+")
                            eyaz.BG.depo_stok_miktar(G_DEPO, G_STOK_ID, G_MIK, "G+")
                        End If
                        If gctf = "C" Then
                            ' The same quantity goes with "C+" to both the product-level and the
                            ' warehouse-level stock updaters.
                            eyaz.BG.stok_miktar(G_STOK_ID, G_MIK, "C+")
                            eyaz.BG.depo_stok_miktar(G_DEPO, G_STOK_ID, G_MIK, "C+")
                        End If

                    Next
                End If
            End If

            '<--ÖDEMELER-->
            SQL = "SELECT " & eyaz.KUL.tfrm & "sys_hrndet.a_tur, " & eyaz.KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & eyaz.KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar, " & eyaz.KUL.tfrm & "sys_hrndet.a_taksay"
            SQL += " FROM " & eyaz.KUL.tfrm & "sys_hrmas INNER JOIN"
            SQL += " " & eyaz.KUL.tfrm & "sys_hrndet ON " & eyaz.KUL.tfrm & "sys_hrmas.a_cihaz = " & eyaz.KUL.tfrm & "sys_hrndet.a_cihaz AND " & eyaz.KUL.tfrm & "sys_hrmas.a_tarih = " & eyaz.KUL.tfrm & "sys_hrndet.a_tarih AND "
            SQL += " " & eyaz.KUL.tfrm & "sys_hrmas.a_saat = " & eyaz.KUL.tfrm & "sys_hrndet.a_saat"
            SQL += " WHERE "
            SQL += " (" & eyaz.KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
            SQL += " (" & eyaz.KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "') AND "
            SQL += " (" & eyaz.KUL.tfrm & "sys_hrmas.a_saat  = '" & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "') "
            SQL += " GROUP BY " & eyaz.KUL.tfrm & "sys_hrndet.a_tur, " & eyaz.KUL.tfrm & "sys_hrndet.a_nkod, " & eyaz.KUL.tfrm & "sys_hrndet.a_taksay"
            tablo_cari = eyaz.SQL_TABLO(SQL, "T")
            For j As Integer = 0 To tablo_cari.Rows.Count - 1

                ' 'NAK' rows become cash vouchers and 'KRD' rows become bank card vouchers. Any
                ' other payment type is passed over.
                Select Case eyaz.NULA(tablo_cari, j, "a_tur")

                    Case "NAK"

                        ACK = "POS-SYS_Fis " & Cihaz & " " & eyaz.NULA(tablo0, i, "a_tarih") & " Nakit Tahsilatı"

                        ' Type 29 cash collection voucher into the device's cash box, for the
                        ' summed cash amount. Dekont_Ekle returns the new voucher id, which the
                        ' link row below stores.
                        With New eyaz.XKasa_Dekontlari
                            .V00_id = 0 'Güncelleme Durumunda kullanılacak.
                            .V00_tur = 29
                            .V00_TurAdi = "Kasa Tahsilat Fişi"
                            .V01_Cari_Id = CARI_ID
                            .V01_Kasa_Id = eyaz.NULN(tablo4, 0, "a_kasid")
                            .V01_VKasa_Id = 0
                            .V02_IslemNosu = ""
                            .V03_BelgeNosu = ""
                            .V04_RefId = CARI_ID
                            .V05_Tarihi = eyaz.NULA(tablo0, i, "a_tarih")
                            .V05_VadeTarihi = eyaz.NULA(tablo0, i, "a_tarih")
                            .V06_Aciklama = ACK
                            .V07_Tutar = eyaz.NULD(tablo_cari, j, "Tutar")
                            .V08_IslemYeri = "KASA" 'FATURA,ÇEK,KASA,BANKA...
                            .V09_YerTur = 0
                            .V10_YerId = 0
                            .V11_Dovid = 0
                            .V12_Dovkur = 1

                            .V13_Dovtut = eyaz.NULD(tablo_cari, j, "Tutar") 'tutar Dövizli ise DövizTutarı Aksi takdirde Tutar Yazılır.

                            .V14_MasMer = 0
                            .V14_MasYer = 0
                            .V15_SubeId = eyaz.NULN(tablo4, 0, "a_magaza")
                            Dekont_Id = .Dekont_Ekle(29)
                        End With

                        ' The link row's a_sira is one more than the largest a_sira already linked
                        ' to this invoice, so successive payments number upward.
                        SQL = "SELECT MAX(a_sira) AS EBID"
                        SQL += " FROM " & eyaz.KUL.tper & "faturakapat"
                        SQL += " WHERE (a_ftur = " & STK_FTUR & ") AND (a_fid = " & STK_FID & ")"
                        tablo = eyaz.SQL_TABLO(SQL, "T")

                        SQL = "INSERT INTO " & eyaz.KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        SQL += " VALUES "
                        SQL += " ("
                        SQL += " " & STK_FTUR & ", "
                        SQL += " " & STK_FID & ", "
                        SQL += " " & eyaz.NULN(tablo, 0, "EBID") + 1 & ", "
                        SQL += " 'KASA' , "
                        SQL += " " & eyaz.NULN(tablo4, 0, "a_kasid") & ", "
                        ' a_etur 29 and a_eid Dekont_Id point at the cash voucher that was just added.
                        SQL += " 29, "
                        SQL += " " & Dekont_Id & ", "
                        SQL += " '' , "
                        SQL += "  0, "
                        SQL += "  " & Cihaz & ", "
                        SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' , "
                        ' Single quotes in the description are replaced with spaces here, where
                        ' other string values in this method have them doubled.
                        SQL += " '" & ACK.Replace("'", " ") & "' , "
                        SQL += "  " & eyaz.NULD(tablo_cari, j, "Tutar") & " "
                        SQL += " )"
                        eyaz.SQL_KOS(SQL, False)

                    Case "KRD"

                        '<--Kredi Kartı-->

                        Select Case eyaz.NULA(tablo_cari, j, "a_nkod")
                            ' Card code "1" to "10" picks the matching a_bank column of the
                            ' device. Any other code leaves Banka_SOZ_ID as it was, meaning 0 or
                            ' the bank chosen for an earlier card row.
                            Case "1"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank1")
                            Case "2"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank2")
                            Case "3"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank3")
                            Case "4"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank4")
                            Case "5"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank5")
                            Case "6"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank6")
                            Case "7"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank7")
                            Case "8"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank8")
                            Case "9"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank9")
                            Case "10"
                                Banka_SOZ_ID = eyaz.NULN(tablo4, 0, "a_bank10")
                        End Select


                        ' Type 65 bank voucher for card sales, for the summed card amount, with
                        ' the receipt date as collection, due and voucher date.
                        ACK = "POS-SYS_Fis " & Cihaz & " " & eyaz.NULA(tablo0, i, "a_tarih") & " Banka Tahsilatı"
                        With New eyaz.XBanka_Dekontlari
                            .V00_id = 0
                            .V00_tur = 65
                            .V00_TurAdi = "Kredi Kartı Satış Bankaya Yatan"
                            .V01_Cari_Id = CARI_ID
                            .V01_Banka_Id = Banka_SOZ_ID
                            .V01_Kasa_Id = 0
                            .V01_VBanka_Id = 0
                            .V02_IslemNosu = ""
                            .V03_BelgeNosu = ""
                            .V04_RefId = CARI_ID
                            .V05_TahsilTarihi = eyaz.NULA(tablo0, i, "a_tarih")
                            .V05_VadeTarihi = eyaz.NULA(tablo0, i, "a_tarih")
                            .V05_Tarihi = eyaz.NULA(tablo0, i, "a_tarih")
                            .V06_Aciklama = ACK
                            .V07_Tutar = eyaz.NULD(tablo_cari, j, "Tutar")
                            .V08_IslemYeri = "BANKA"
                            .V09_YerTur = 0
                            .V10_YerId = 0
                            .V11_Dovid = 0
                            .V12_Dovkur = 1
                            .V13_Dovtut = eyaz.NULD(tablo_cari, j, "Tutar")
                            .V14_MasMer = 0
                            .V14_MasYer = 0
                            .V15_SubeId = eyaz.NULN(tablo4, 0, "a_magaza")

                            '<--Tek çekim Taksitleri-->
                            If eyaz.NULN(tablo_cari, j, "a_taksay") = 0 Then
                                .V16_Cekim_Turu = "Tek"
                                .V17_Cekim_Taksit = 1
                            Else
                                .V16_Cekim_Turu = "Taksit"
                                .V17_Cekim_Taksit = eyaz.NULN(tablo_cari, j, "a_taksay")
                            End If

                            .V18_Bloke = 1
                            Dekont_Id = .Dekont_Ekle(65)
                        End With

                        Dim tablo_nakit As New DataTable

                        Dim k As Integer = 0
                        SQL = ""
                        ' Reads the nakitgc rows of type 65 whose a_kkt_mas is the new voucher id.
                        ' Each such row gets its own faturakapat link, carrying its own a_mebla
                        ' and a_id.
                        SQL = "SELECT a_tur, a_id, a_mebla"
                        SQL += " FROM " & eyaz.KUL.tper & "nakitgc"
                        SQL += " WHERE a_tur=65 AND a_kkt_mas=" & Dekont_Id & ""
                        tablo_nakit = eyaz.SQL_TABLO(SQL, "T")

                        For k = 0 To tablo_nakit.Rows.Count - 1
                            ' The maximum is read again inside the loop, so each inserted link
                            ' takes the next a_sira.
                            SQL = "SELECT MAX(a_sira) AS EBID"
                            SQL += " FROM " & eyaz.KUL.tper & "faturakapat"
                            SQL += " WHERE (a_ftur = " & STK_FTUR & ") AND (a_fid = " & STK_FID & ")"
                            tablo = eyaz.SQL_TABLO(SQL, "T")

                            SQL = "INSERT INTO " & eyaz.KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar, a_cekimturu, a_cekimtaksit)"
                            SQL += " VALUES "
                            SQL += " ( "
                            SQL += " " & STK_FTUR & ", "
                            SQL += " " & STK_FID & ", "
                            SQL += " " & eyaz.NULN(tablo, 0, "EBID") + 1 & ", "
                            SQL += " 'BANKA' , "
                            SQL += " " & Banka_SOZ_ID & ", "
                            SQL += " 65, "
                            SQL += " " & eyaz.NULD(tablo_nakit, k, "a_id") & ", "
                            SQL += " '' , "
                            SQL += "  0, "
                            SQL += "  " & Cihaz & ", "
                            SQL += " '" & Replace(eyaz.TTAR.TR2UK(eyaz.NULA(tablo0, i, "a_tarih")), "'", "''") & "' , "
                            SQL += " '" & ACK.Replace("'", " ") & "' , "
                            SQL += "  " & eyaz.NULD(tablo_nakit, k, "a_mebla") & " ,"

                            If eyaz.NULN(tablo_cari, j, "a_taksay") = 0 Then
                                SQL += " 'Tek',"
                                SQL += "  " & 1
                            Else
                                SQL += " 'Taksit',"
                                SQL += "  " & eyaz.NULN(tablo_cari, j, "a_taksay")
                            End If

                            SQL += " )"
                            eyaz.SQL_KOS(SQL, False)
                        Next

                    Case Else

                End Select

            Next

            ' Marks the receipt as integrated. This is reached only when no earlier Exit Sub ended
            ' the run. The date filter uses Tar, which matches the receipt's date because tablo0
            ' was filtered by it.
            SQL = "UPDATE " & eyaz.KUL.tfrm & "sys_hrmas"
            SQL += " SET "
            SQL += " a_entegre = 'E' "
            SQL += " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(eyaz.TTAR.TR2UK(Tar), "'", "''") & "') AND (a_saat = '" & Replace(eyaz.NULA(tablo0, i, "a_saat"), "'", "''") & "')"
            eyaz.SQL_KOS(SQL, False)

        Next

    End Sub
End Module
