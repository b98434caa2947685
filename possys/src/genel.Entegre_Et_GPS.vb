' Posts one POS device's unintegrated GPS receipts for one day into the stock, customer-account,
' cash and bank tables. Entegre_Et_GPS reads the device row once. For each receipt still flagged
' 'H', it creates a type-88 document header, adds one line per 'GAL' item row, applies 'IPT'
' cancellation rows by shrinking or deleting matching lines, and writes the summed line totals
' back to the header. It then posts that total to the account through TERS_ISLEM, copies header
' and lines into stkhmas/stkhdet, updates stock quantities, and turns each payment group into a
' cash or bank voucher linked through faturakapat. Only after all of that is the receipt marked
' 'E', so the order of these steps matters.
Imports eyaz
Imports eyaz.eyazdll4
Imports eyaz.eyazdll4.TTAR
Imports eyaz.eyazdll4.TSAY
Imports eyaz.eyazdll4.BG

Partial Module genel
    ''' <summary>
    ''' Cihaz keys every query on the device tables, and Tar is the day whose receipts are picked
    ''' up. TextBox1 is passed ByRef so the caller gets back every barcode that had no stock card,
    ''' each on its own line after the text it passed in.
    ''' </summary>
    Public Sub Entegre_Et_GPS(Cihaz As Long, Tar As String, ByRef TextBox1 As String)
        Dim SS As String = ""
        Dim Sor As String = ""
        Dim R As New DataTable
        Dim Rx As New DataTable
        Dim Rd As New DataTable
        Dim Rc As New DataTable

        Dim B_Tur As Integer = 0
        Dim B_Id As Long = 0
        Dim I_Id As Integer = 0

        Dim Durum As Integer = 0
        Dim masterIndex As Integer = 0
        Dim mIndex As Integer = 0

        Dim Kart_Miktari As Integer = 0
        Dim bMiktar As Double = 0
        Dim bTutar As Double = 0
        Dim bMiktarFiyat As Double = 0
        Dim KDVsiz_Tutar As Double = 0
        Dim KDV_Yuzdesi As Double = 0
        Dim Br_BirimFiyat As Double = 0
        Dim kdvsiz_bf As Double = 0
        Dim KDV_bf As Double = 0
        Dim Btutar_fark As Double = 0
        Dim indirim_fark As Double = 0
        Dim bKdvTop As Double = 0
        Dim bTutTop As Double = 0

        Dim Banka_Id As Long = 0
        Dim Dekont_Id As Long = 0
        Dim CariId As Long = 0
        Dim SirId As Long = 0
        Dim kdvsizbrmfiy As Double = 0
        Dim brmfiy As Double = 0
        Dim kdvyuzde As Double = 0
        Dim Kar As Double = 0
        Dim KDVToplam As Double = 0
        Dim Iskonto_Toplam As Double = 0
        Dim tutarToplam As Double = 0
        Dim yiskontotql As Double = 0
        Dim indirimTutar As Double = 0
        Dim itemIndex1 As Integer = 0
        Dim itemIndex2 As Integer = 0
        Dim iskonto As Double = 0
        Dim ValueMiktar As Double = 0
        Dim Kalan As Double = 0

        SS = ""
        ' Rx holds the device row, and only its row 0 is read. It supplies the default account
        ' (a_carid), warehouse (a_depo), branch (a_magaza), cash box (a_kasid) and the ten bank
        ' slots used by card payments.
        SS = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        SS &= " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        SS &= " FROM " & KUL.tfrm & "sys_cihaz"
        SS &= " WHERE(a_id = " & Cihaz & ")"
        Rx = SQL_TABLO(SS, "T", False, False)

        ' Only receipts of type 'GPS' with a_entegre 'H' are selected, so a receipt marked 'E' at
        ' the end of its loop is never processed again by a later call for the same day.
        SS = "SELECT a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_entegre, a_tutar, a_kasiyer"
        SS &= " FROM " & KUL.tfrm & "sys_hrmas"
        SS &= " WHERE "
        SS &= " (a_cihaz = " & Cihaz & ") AND "
        SS &= " (a_tarih = '" & Replace(TR2UK(Tar), "'", "''") & "') AND "
        SS &= " (a_fistur = '" & "GPS" & "') AND "
        SS &= " (a_entegre = '" & "H" & "')"
        Rd = SQL_TABLO(SS, "T", False, False)

        ' Each receipt is handled start to finish in its own pass: header, lines, cancellations,
        ' totals, account posting, stock movement, payments, flag. Variables such as CariId,
        ' Banka_Id and the totals carry over between passes unless reassigned.
        For mIndex = 0 To Rd.Rows.Count - 1
            B_Tur = 88
            ' The id returned by MAX_FIS_SGFAT for type 88 becomes the a_id of every row written
            ' for this receipt in stkgmas, stkgdet, stkhmas, stkhdet and faturakapat.
            B_Id = MAX_FIS_SGFAT(B_Tur, 1)
            ' A blank or 'K' customer code falls back to the device's default account. Any other
            ' code is looked up by code or barcode, and a code with no match also falls back to
            ' the default.
            If (NULA(Rd, mIndex, "a_carikod") = "" Or NULA(Rd, mIndex, "a_carikod") = "K") Then
                CariId = NULN(Rx, 0, "a_carid")
            Else
                SS = ""
                SS = "SELECT a_id, a_kod, a_adi"
                SS &= " FROM " & KUL.tfrm & "cari"
                ' The code is tested against both a_kod and a_barkod with OR, and only the first
                ' returned row is used. When several cards match, the one chosen depends on the
                ' database's row order.
                SS &= " WHERE (a_kod = '" & Replace(NULA(Rd, mIndex, "a_carikod"), "'", "''") & "') OR (a_barkod = '" & Replace(NULA(Rd, mIndex, "a_carikod"), "'", "''") & "')"
                Rc = SQL_TABLO(SS, "T", False, False)
                If NULN(Rc, 0, "a_id") <> 0 Then
                    CariId = NULN(Rc, 0, "a_id")
                Else
                    CariId = NULN(Rx, 0, "a_carid")
                End If
            End If

            SS = ""
            ' The header is inserted with discount, VAT and total all 0. They are filled in from
            ' the summed lines once items and cancellations are final, so the header never has to
            ' be kept in step line by line.
            SS = "INSERT INTO " & KUL.tper & "stkgmas"
            SS &= " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
            SS &= " Select "
            SS &= " " & B_Tur & " as a_tur,"
            SS &= " " & B_Id & " as a_id,"
            ' The document code joins device and id, so device 5 with id 120 gives '5-120'. The
            ' same string is reused as the account posting's transaction and document number.
            SS &= " '" & Cihaz & "-" & B_Id & "' as a_kod,"
            SS &= " '" & Replace(NULA(Rd, mIndex, "a_fisno"), "'", "''") & "' as a_bno,"
            SS &= " 'POS-SYS_Gps " & Cihaz & " " & Replace(NULA(Rd, mIndex, "a_tarih"), "'", "''") & " Gider Pusulası' as a_ack,"
            SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_tarih,"
            SS &= " " & CariId & " as a_cari_id,"
            SS &= " " & NULN(Rx, 0, "a_depo") & " as a_ambar_id,"
            SS &= " " & 0 & " as a_giskonto,"
            SS &= " " & 0 & " as a_isktop,"
            SS &= " " & 0 & " as a_kdvtop,"
            SS &= " " & 0 & " as a_tuttop,"
            SS &= " " & Val(KUL.KOD) & " as a_cuser,"
            SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_cdate,"
            ' Only a time is stored in the time columns, so the receipt's a_saat is prefixed with
            ' a fixed date. The creation and modification fields get identical values.
            SS &= " '" & "01.01.1900 " & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "' as a_ctime,"
            SS &= " " & Val(KUL.KOD) & " as a_muser,"
            SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_mdate,"
            SS &= " '" & "01.01.1900 " & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "' as a_mtime,"
            SS &= " " & 0 & " as a_bloke,"
            SS &= " " & 1 & " as a_kesin,"
            SS &= " '" & "" & "' as a_fcari,"
            SS &= " '" & "" & "' as a_fadres1,"
            SS &= " '" & "" & "' as a_fadres2,"
            SS &= " '" & "" & "' as a_fvno,"
            SS &= " '" & "" & "' as a_fvda,"
            SS &= " '" & "A" & "' as a_ka,"
            SS &= " '" & "" & "' as a_irsaliye,"
            SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_irsaliyetar,"
            SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_vadetarihi,"
            SS &= " " & 0 & " as a_fattur,"
            SS &= " " & 0 & " as a_katur,"
            SS &= " " & 0 & " as a_kayer,"
            SS &= " " & 0 & " as a_taksay,"
            SS &= " " & 0 & " as a_dkatur,"
            SS &= " " & 0 & " as a_dkayer,"
            SS &= " " & 0 & " as a_dtaksay,"
            SS &= " " & 0 & " as a_harpuan,"
            SS &= " " & 0 & " as a_kdvtevora,"
            SS &= " " & 0 & " as a_kdvtevtut,"
            SS &= " " & 0 & " as a_otvtop,"
            SS &= " " & 0 & " as a_kdvyuv,"
            SS &= " " & NULN(Rx, 0, "a_magaza") & " as a_sube_id"
            ' Processing goes on whatever SQL_KOS returns for the header.
            If SQL_KOS(SS) = True Then
            End If

            ' The item rows are matched to their receipt by device, date and the receipt's a_saat.
            ' They are read in a_sira order, so the document lines keep the till's line order.
            SS = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            SS &= " FROM " & KUL.tfrm & "sys_hrsdet"
            SS &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "') AND (a_tur = '" & "GAL" & "')"
            SS &= " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            R = SQL_TABLO(SS, "T", False, False)

            ' masterIndex is raised before the barcode check, so a skipped row still uses up a
            ' number. If the second of three rows has an unknown barcode, the lines get a_sira 1
            ' and 3.
            masterIndex = 0
            For I_Id = 0 To R.Rows.Count - 1
                masterIndex += 1

                ' When the barcode has no stock card, the row is reported through TextBox1 and
                ' jumps to the end of the loop. The lines below read ST_KART.SKART only after BUL
                ' has returned True.
                If ST_KART.BUL(NULA(R, I_Id, "a_sbar")) = False Then
                    TextBox1 = TextBox1 & vbNewLine & NULA(R, I_Id, "a_sbar")
                    GoTo LineError
                End If

                ' Miktar
                bMiktar = NULD(R, I_Id, "a_miktar")

                ' Br_BirimFiyat
                Br_BirimFiyat = NULD(R, I_Id, "a_fiyat")

                ' KDV_Yuzdesi 
                KDV_Yuzdesi = Val(ST_KART.SKART.S08_sakdvor)

                ' Br_BirimFiyat
                Br_BirimFiyat = Br_BirimFiyat / (1 + (KDV_Yuzdesi / 100))
                ' KDVsiz_Tutar
                KDVsiz_Tutar = bMiktar * Br_BirimFiyat

                ' The quantity is scaled by the card's S98_Carpan, but the unit price is then
                ' recomputed from the VAT-free total. The line total therefore stays the same. For
                ' example, 2 at 118 with 18% VAT gives 200 net; with a multiplier of 12 the
                ' quantity becomes 24 and the price 8.333, still 200.
                bMiktar = bMiktar * ST_KART.SKART.S98_Carpan
                ' Br_BirimFiyat
                Br_BirimFiyat = KDVsiz_Tutar / bMiktar
                ' bTutar
                bTutar = Br_BirimFiyat * bMiktar
                ' The a_inyuz percentage is taken off the net total. With 200 net and 10, bTutar
                ' becomes 180 and bKdvTop 18% of that, 32.4.
                bTutar = bTutar - ((bTutar / 100) * NULD(R, I_Id, "a_inyuz"))
                ' bKdvTop
                bKdvTop = (bTutar / 100) * KDV_Yuzdesi

                SS = ""
                SS = "INSERT INTO " & KUL.tper & "stkgdet"
                SS &= " (a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar, a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                SS &= " Select "
                SS &= " " & B_Tur & " as a_tur,"
                SS &= " " & B_Id & " as a_id,"
                SS &= " " & masterIndex & " as a_sira,"
                SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' as a_tarih,"
                SS &= " " & CariId & " as a_cari_id,"
                SS &= " " & ST_KART.SKART.S00_id & " as a_stok_id,"
                SS &= " " & NULN(Rx, 0, "a_depo") & " as a_ambar_id,"
                SS &= " " & 0 & " as a_did,"
                SS &= " " & 0 & " as a_dtut,"
                SS &= " " & 0 & " as a_dkur,"
                SS &= " " & bMiktar & " as a_mik,"


                ' The stored unit price is worked out from the till's a_tutar divided by the
                ' scaled quantity, with VAT removed. For example, 236 over 2 is 118, and dividing
                ' by 1.18 gives 100 before kurus is applied with 2.
                kdvsizbrmfiy = NULD(R, I_Id, "a_tutar") / bMiktar
                kdvsizbrmfiy /= (1 + (KDV_Yuzdesi / 100))
                kdvsizbrmfiy = kurus(kdvsizbrmfiy, 2)
                SS &= " " & kdvsizbrmfiy & " as a_brmfiy,"

                SS &= " " & KDV_Yuzdesi & " as a_kdv,"
                SS &= " " & bKdvTop & " as a_kdvtut,"
                SS &= " " & 0 & " as a_isk,"
                SS &= " " & 0 & " as a_isk1,"
                SS &= " " & 0 & " as a_isk2,"
                SS &= " " & 0 & " as a_isk3,"
                SS &= " " & 0 & " as a_isk4,"
                SS &= " " & 0 & " as a_isk5,"
                ' Discount and line amount are taken straight from the till's a_intut and
                ' a_nettut, while a_kdvtut is the value computed above. These three columns are
                ' what the header totals sum later.
                SS &= " " & NULD(R, I_Id, "a_intut") & " as a_isktut,"
                SS &= " " & NULD(R, I_Id, "a_nettut") & " as a_tutar,"

                SS &= " '" & Replace(ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
                SS &= " " & 0 & " as a_otv,"
                SS &= " " & 0 & " as a_otvtut,"
                SS &= " " & NULN(R, I_Id, "a_perid") & " as a_perid,"
                SS &= " " & 0 & " as a_bloke,"
                SS &= " " & 1 & " as a_kesin, "
                SS &= " " & B_Tur & " as a_fattur,"
                SS &= " " & B_Id & " as a_fatid,"
                SS &= " '" & Replace(ST_KART.SKART.S03_birim, "'", "''") & "' as a_sbrm,"
                SS &= " " & 1 & " as a_sbrmcrp,"
                SS &= " " & bMiktar & " as a_sbrmmik,"


                ' a_sbrmfiy gets the same value as a_brmfiy through the identical calculation, and
                ' a_sbrmmik equals a_mik with a_sbrmcrp fixed at 1.
                kdvsizbrmfiy = NULD(R, I_Id, "a_tutar") / bMiktar
                kdvsizbrmfiy /= (1 + (KDV_Yuzdesi / 100))
                kdvsizbrmfiy = kurus(kdvsizbrmfiy, 2)
                SS &= " " & kdvsizbrmfiy & " as a_sbrmfiy,"


                SS &= " " & NULN(Rx, 0, "a_magaza") & " as a_sube_id, "
                SS &= " " & NULD(R, I_Id, "a_inyuz") & " as a_gsisko,"
                SS &= " " & NULD(R, I_Id, "a_intut") & " as a_gsiskt"

                If SQL_KOS(SS) = True Then
                Else
                    ' A failed line stops the run before totals, stock and payments, so this
                    ' receipt and the ones after it stay 'H'.
                    Exit Sub
                End If
' Target of the unknown-barcode jump, so only the current item row is skipped and the loop moves
' on to the next one.
LineError:
            Next


            'iptal işlemi
            SS = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            ' 'IPT' rows for the same receipt are cancellations. They are applied after every
            ' 'GAL' line has been inserted, so they can only remove or reduce lines already
            ' written for this B_Id.
            SS &= " FROM " & KUL.tfrm & "sys_hrsdet"
            SS &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "') AND (a_tur = '" & "IPT" & "')"
            SS &= " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            R = SQL_TABLO(SS, "T", False, False)
            For I_Id = 0 To R.Rows.Count - 1
                If ST_KART.BUL(NULA(R, I_Id, "a_sbar")) = False Then
                    TextBox1 = TextBox1 & vbNewLine & NULA(R, I_Id, "a_sbar")
                    GoTo LineError2
                End If

                ' Miktar
                bMiktar = NULD(R, I_Id, "a_miktar")

                ' Br_BirimFiyat
                Br_BirimFiyat = NULD(R, I_Id, "a_fiyat")

                ' KDV_Yuzdesi 
                KDV_Yuzdesi = Val(ST_KART.SKART.S08_sakdvor)

                ' Br_BirimFiyat
                Br_BirimFiyat = Br_BirimFiyat / (1 + (KDV_Yuzdesi / 100))
                ' KDVsiz_Tutar
                KDVsiz_Tutar = bMiktar * Br_BirimFiyat

                ' The cancelled quantity is scaled by the same multiplier as on insert. This keeps
                ' it in the same units as the stored a_mik it is compared against.
                bMiktar = bMiktar * ST_KART.SKART.S98_Carpan
                ' Br_BirimFiyat
                Br_BirimFiyat = KDVsiz_Tutar / bMiktar
                ' bTutar
                bTutar = Br_BirimFiyat * bMiktar
                bTutar = bTutar - ((bTutar / 100) * NULD(R, I_Id, "a_inyuz"))
                ' bKdvTop
                bKdvTop = (bTutar / 100) * KDV_Yuzdesi

                SS = ""
                SS = "SELECT a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik"
                SS &= " FROM " & KUL.tper & "stkgdet "
                SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ")"

                ' These are all lines of this receipt for the same stock card. No ORDER BY is
                ' given, so they are consumed in the order the query returns them.
                Rc = SQL_TABLO(SS, "T", False, False)
                For masterIndex = 0 To Rc.Rows.Count - 1
                    ' An exact match deletes that one line and stops, leaving any other lines of
                    ' the same card untouched.
                    If NULD(Rc, masterIndex, "a_mik") = bMiktar Then
                        SS = "DELETE "
                        SS &= " FROM " & KUL.tper & "stkgdet "
                        SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ") AND (a_sira = " & NULN(Rc, masterIndex, "a_sira") & ")"
                        SQL_KOS(SS, False)

                        Exit For
                    End If

                    ' DAHA COK Miktar
                    If NULD(Rc, masterIndex, "a_mik") > bMiktar Then
                        ' A larger line is reduced by the cancelled amount and repriced from its
                        ' own stored a_brmfiy. For example, a_mik 5 with 2 cancelled leaves 3; at
                        ' 100 with 18% and no discount this gives 300 net, 54 VAT and 354 as
                        ' a_tutar.
                        bMiktar = NULD(Rc, masterIndex, "a_mik") - bMiktar
                        Br_BirimFiyat = NULD(Rc, masterIndex, "a_brmfiy")
                        KDV_Yuzdesi = CDbl(ST_KART.SKART.S08_sakdvor)
                        KDV_bf = 1 + (KDV_Yuzdesi / 100)
                        bTutar = Br_BirimFiyat * bMiktar

                        indirim_fark = (bTutar / 100) * NULD(R, I_Id, "a_inyuz")
                        bTutar = bTutar - indirim_fark

                        ' bKdvTop
                        bKdvTop = (bTutar / 100) * KDV_Yuzdesi

                        SS = "UPDATE "
                        SS &= " " & KUL.tper & "stkgdet "
                        SS &= " SET "
                        SS &= " a_mik     = " & bMiktar & ", "
                        SS &= " a_sbrmmik = " & bMiktar & ", "
                        SS &= " a_isktut  = " & indirim_fark & ", "
                        SS &= " a_kdvtut  = " & bKdvTop & ", "
                        ' Unlike on insert, a_tutar here is written as net plus VAT, and a_isktut
                        ' becomes the discount computed on the reduced amount.
                        SS &= " a_tutar   = " & bTutar + bKdvTop & ""
                        SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ") AND (a_sira = " & NULN(Rc, masterIndex, "a_sira") & ")"
                        SQL_KOS(SS, False)

                        Exit For
                    End If

                    ' DAHA AZ Miktar
                    If NULD(Rc, masterIndex, "a_mik") < bMiktar Then
                        ' A smaller line is deleted whole and its quantity is taken off what is
                        ' still to cancel. The loop then continues with the next line. For
                        ' example, cancelling 4 against lines of 3 and 2 deletes the first and
                        ' cuts the second to 1. Quantity still left when the lines run out has no
                        ' further effect.
                        SS = "DELETE "
                        SS &= " FROM " & KUL.tper & "stkgdet "
                        SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ") AND (a_sira = " & NULN(Rc, masterIndex, "a_sira") & ")"
                        SQL_KOS(SS, False)
                        bMiktar = bMiktar - NULD(Rc, masterIndex, "a_mik")

                    End If
                Next
' Target of the jump for a cancellation row whose barcode has no stock card. That row is reported
' and nothing is removed for it.
LineError2:
            Next

            SS = ""
            ' The header totals are summed from whatever lines survived insertion and
            ' cancellation. TUT also becomes the amount posted to the account below.
            SS = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT, SUM(a_isktut) AS ISK"
            SS &= " FROM " & KUL.tper & "stkgdet"
            SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ")"
            Rc = SQL_TABLO(SS, "T", False, False)
            tutarToplam = NULD(Rc, 0, "TUT")

            SS = ""
            SS = "Update " & KUL.tper & "stkgmas"
            SS &= " SET "
            SS &= " a_kdvtop = " & NULD(Rc, 0, "KDV") & ", "
            SS &= " a_tuttop = " & NULD(Rc, 0, "TUT") & ", "
            SS &= " a_isktop = " & NULD(Rc, 0, "ISK") & " "
            SS &= " WHERE a_tur = " & B_Tur & " AND a_id = " & B_Id & ""
            If SQL_KOS(SS) Then
            End If

            ' Ters_Islem
            Dim TI As New TERS_ISLEM
            ' The account posting reuses the same customer as both target and reference, the
            ' '<device>-<id>' string as its numbers, and the receipt date as both transaction and
            ' due date.
            TI.T03_T_ID = CariId
            TI.T04_ISLEM_NO = Cihaz & "-" & B_Id
            TI.T05_BELGE_NO = Cihaz & "-" & B_Id
            TI.T06_REF_ID = CariId
            TI.T07_TARIH = NULA(Rd, mIndex, "a_tarih")
            TI.T08_ACK = "POS-SYS_Gps " & Cihaz & " " & NULA(Rd, mIndex, "a_tarih") & " Gider Pusulası"
            TI.T09_MEBLA = tutarToplam
            TI.T10_YER = "FATURA"
            TI.T11_YER_ID = B_Id
            TI.T12_YER_TUR = B_Tur
            TI.T13_TIP = "FATURA"
            TI.T14_VTARIH = NULA(Rd, mIndex, "a_tarih")
            TI.T18_SUBE_ID = NULN(Rx, 0, "a_magaza")
            ' cari_guncelle is called with the total and 'A+' only when EKLE returns True for type
            ' 88. If EKLE fails, no customer balance update is made.
            If TI.EKLE(B_Tur) Then

                cari_guncelle(CariId, tutarToplam, "A+")

            End If


            '   Stok Miktarlarına (islem) Göre işleniyor
            Dim fyt As Double = 0
            Dim did As Double = 0
            Dim did_tr As Double = 0
            Dim crp As Double = 0
            Dim brm As String = ""
            Dim KDV As Double = 0
            Dim Tut As Double = 0
            Dim dTab As New DataTable

            Dim Ambar_Id As Double = 0
            Dim Stok_Id As Double = 0
            Dim Miktar As Double = 0
            Dim GC As String = ""

            GC = ""
            ' B_Tur is set to 88 at the top of the receipt loop, so GC is 'G' here and the stock
            ' copy below is written as an entry.
            If B_Tur = 88 Then GC = "G"
            If GC = "" Then Exit Sub

            SS = ""
            ' The finished header is copied column for column into stkhmas with a_gc added. That
            ' is why the copy is made only after the totals update.
            SS = "INSERT INTO " & KUL.tper & "stkhmas"
            SS &= " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            SS &= " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
            SS &= " SELECT '" & GC & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            SS &= " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
            SS &= " FROM " & KUL.tper & "stkgmas"
            SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ")"
            ' Each step depends on the one before: the lines are copied only if the header copy
            ' succeeded, and stock quantities are touched only if the line copy succeeded.
            If SQL_KOS(SS, False) Then
                SS = ""
                SS = "INSERT INTO " & KUL.tper & "stkhdet"
                SS &= " (a_gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                SS &= " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
                SS &= " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt )"
                SS &= " SELECT '" & GC & "' AS gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                SS &= " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
                SS &= " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt "
                SS &= " FROM " & KUL.tper & "stkgdet"
                SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ")"
                If SQL_KOS(SS, False) Then

                    SS = ""
                    SS = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                    SS &= " FROM " & KUL.tper & "stkgdet"
                    SS &= " WHERE (a_tur = " & B_Tur & ") AND (a_id = " & B_Id & ")"
                    dTab = SQL_TABLO(SS, "T", False, False)

                    ' Stock is adjusted per remaining line. It uses that line's warehouse and its
                    ' scaled quantity, so a cancelled or reduced line changes stock only by what
                    ' is left.
                    For itemIndex1 = 0 To dTab.Rows.Count - 1
                        Stok_Id = NULD(dTab, itemIndex1, "a_stok_id")
                        Ambar_Id = NULD(dTab, itemIndex1, "a_ambar_id")
                        Miktar = NULD(dTab, itemIndex1, "a_mik")

                        If GC = "G" Then
                            ' With GC 'G', both the overall stock quantity and the per-warehouse
                            ' quantity are called with 'G+' for the line's amount.
                            stok_miktar(Stok_Id, Miktar, "G+")
                            depo_stok_miktar(Ambar_Id, Stok_Id, Miktar, "G+")
                        End If

                        If GC = "C" Then
                            stok_miktar(Stok_Id, Miktar, "C+")
                            depo_stok_miktar(Ambar_Id, Stok_Id, Miktar, "C+")
                        End If

                    Next
                End If
            End If


            ' Payments are read from sys_hrndet rows joined to this receipt by device, date and
            ' time, then summed per type and a_nkod. Two card payments on the same slot therefore
            ' become one voucher.
            SS = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar"
            SS &= " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
            SS &= " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
            SS &= " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
            SS &= " WHERE "
            SS &= " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
            SS &= " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "') AND "
            SS &= " (" & KUL.tfrm & "sys_hrmas.a_saat  = '" & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "') "
            SS &= " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod"
            Rc = SQL_TABLO(SS, "T", False, False)

            For itemIndex1 = 0 To Rc.Rows.Count - 1
                ' Only 'NAK' and 'KRD' groups create vouchers. Any other payment type is passed
                ' over with no voucher and no faturakapat row.
                Select Case NULA(Rc, itemIndex1, "a_tur")
                    Case "NAK"

                        Dim Ack As String = "POS-SYS_Gps " & Cihaz & " " & NULA(Rd, mIndex, "a_tarih") & " Nakit Tediye"
                        ' Cash payments become a type-30 voucher on the device's cash box. Amount
                        ' and foreign-currency amount are both the group total, at rate 1.
                        Dim SK As New XKasa_Dekontlari
                        SK.V00_id = 0
                        SK.V00_tur = 30
                        SK.V00_TurAdi = "Kasa Tediye Fişi"
                        SK.V01_Cari_Id = CariId
                        SK.V01_Kasa_Id = NULN(Rx, 0, "a_kasid")
                        SK.V01_VKasa_Id = 0
                        SK.V02_IslemNosu = ""
                        SK.V03_BelgeNosu = ""
                        SK.V04_RefId = CariId
                        SK.V05_Tarihi = NULA(Rd, mIndex, "a_tarih")
                        SK.V05_VadeTarihi = NULA(Rd, mIndex, "a_tarih")
                        SK.V06_Aciklama = Ack
                        SK.V07_Tutar = NULD(Rc, itemIndex1, "Tutar")
                        SK.V08_IslemYeri = "KASA"
                        SK.V09_YerTur = 0
                        SK.V10_YerId = 0
                        SK.V11_Dovid = 0
                        SK.V12_Dovkur = 1
                        SK.V13_Dovtut = NULD(Rc, itemIndex1, "Tutar")
                        SK.V14_MasMer = 0
                        SK.V14_MasYer = 0
                        SK.V15_SubeId = NULN(Rx, 0, "a_magaza")
                        ' The id returned by Dekont_Ekle is what ties the voucher to the receipt
                        ' in the faturakapat row below.
                        Dekont_Id = SK.Dekont_Ekle(30)

                        ' Each payment takes the next a_sira after the highest already recorded
                        ' for this receipt, so a cash and a card payment on one receipt get
                        ' consecutive numbers.
                        SS = "SELECT MAX(a_sira) AS EBID"
                        SS &= " FROM " & KUL.tper & "faturakapat"
                        SS &= " WHERE (a_ftur = " & B_Tur & ") AND (a_fid = " & B_Id & ")"
                        R = SQL_TABLO(SS, "T", False, False)

                        SS = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        SS &= " VALUES "
                        SS &= " ("
                        SS &= " " & B_Tur & ", "
                        SS &= " " & B_Id & ", "
                        SS &= " " & NULN(R, 0, "EBID") + 1 & ", "
                        SS &= " " & "'KASA' , "
                        SS &= " " & NULN(Rx, 0, "a_kasid") & ", "
                        SS &= " " & "30" & ", "
                        SS &= " " & Dekont_Id & ", "
                        SS &= " " & "'' , "
                        SS &= " " & " 0, "
                        SS &= "  " & Cihaz & ", "
                        SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' , "
                        ' Apostrophes in the description are replaced by spaces rather than
                        ' doubled, so the stored text can differ from the voucher's own
                        ' description.
                        SS &= " '" & Ack.Replace("'", " ") & "' , "
                        SS &= "  " & NULD(Rc, itemIndex1, "Tutar") & " "
                        SS &= " )"
                        SQL_KOS(SS, False)


                    Case "KRD"

                        ' a_nkod "1" to "10" selects the bank slot configured on the device. Any
                        ' other value leaves Banka_Id as it was from an earlier payment or
                        ' receipt, starting at 0.
                        Select Case NULA(Rc, itemIndex1, "a_nkod")

                            Case "1"
                                Banka_Id = NULN(Rx, 0, "a_bank1")
                            Case "2"
                                Banka_Id = NULN(Rx, 0, "a_bank2")
                            Case "3"
                                Banka_Id = NULN(Rx, 0, "a_bank3")
                            Case "4"
                                Banka_Id = NULN(Rx, 0, "a_bank4")
                            Case "5"
                                Banka_Id = NULN(Rx, 0, "a_bank5")
                            Case "6"
                                Banka_Id = NULN(Rx, 0, "a_bank6")
                            Case "7"
                                Banka_Id = NULN(Rx, 0, "a_bank7")
                            Case "8"
                                Banka_Id = NULN(Rx, 0, "a_bank8")
                            Case "9"
                                Banka_Id = NULN(Rx, 0, "a_bank9")
                            Case "10"
                                Banka_Id = NULN(Rx, 0, "a_bank10")
                            Case Else

                        End Select

                        Dim Ack As String = "POS-SYS_Gps " & Cihaz & " " & NULA(Rd, mIndex, "a_tarih") & " Banka Tediye"
                        ' Card payments become a type-28 bank voucher on the bank chosen above,
                        ' written as a single, non-instalment charge with V18_Bloke set to 1.
                        Dim SK As New XBanka_Dekontlari
                        SK.V00_id = 0
                        SK.V00_tur = 28
                        SK.V00_TurAdi = "Gönderilen Havale"
                        SK.V01_Cari_Id = CariId

                        SK.V01_Banka_Id = Banka_Id
                        SK.V01_Kasa_Id = 0

                        SK.V01_VBanka_Id = 0
                        SK.V02_IslemNosu = ""
                        SK.V03_BelgeNosu = ""
                        SK.V04_RefId = CariId
                        SK.V05_TahsilTarihi = NULA(Rd, mIndex, "a_tarih")
                        SK.V05_VadeTarihi = NULA(Rd, mIndex, "a_tarih")
                        SK.V05_Tarihi = NULA(Rd, mIndex, "a_tarih")
                        SK.V06_Aciklama = Ack
                        SK.V07_Tutar = NULD(Rc, itemIndex1, "Tutar")
                        SK.V08_IslemYeri = "BANKA"
                        SK.V09_YerTur = 0
                        SK.V10_YerId = 0
                        SK.V11_Dovid = 0
                        SK.V12_Dovkur = 1
                        SK.V13_Dovtut = NULD(Rc, itemIndex1, "Tutar")
                        SK.V14_MasMer = 0
                        SK.V14_MasYer = 0
                        SK.V15_SubeId = NULN(Rx, 0, "a_magaza")
                        SK.V16_Cekim_Turu = "Tek"
                        SK.V17_Cekim_Taksit = 1
                        SK.V18_Bloke = 1

                        Dekont_Id = SK.Dekont_Ekle(28)

                        SS = "SELECT MAX(a_sira) AS EBID"
                        SS &= " FROM " & KUL.tper & "faturakapat"
                        SS &= " WHERE (a_ftur = " & B_Tur & ") AND (a_fid = " & B_Id & ")"
                        R = SQL_TABLO(SS, "T", False, False)

                        SS = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        SS &= " VALUES "
                        SS &= " ("
                        SS &= " " & B_Tur & ", "
                        SS &= " " & B_Id & ", "
                        SS &= " " & NULN(R, 0, "EBID") + 1 & ", "
                        SS &= " " & "'BANKA' , "
                        ' The faturakapat row records the same Banka_Id the voucher used, so both
                        ' carry whatever slot value was current.
                        SS &= " " & Banka_Id & ", "
                        SS &= " " & "28" & ", "
                        SS &= " " & Dekont_Id & ", "
                        SS &= " " & "'' , "
                        SS &= " " & " 0, "
                        SS &= "  " & Cihaz & ", "
                        SS &= " '" & Replace(TR2UK(NULA(Rd, mIndex, "a_tarih")), "'", "''") & "' , "
                        SS &= " '" & Ack.Replace("'", " ") & "' , "
                        SS &= "  " & NULD(Rc, itemIndex1, "Tutar") & " "
                        SS &= " )"
                        SQL_KOS(SS, False)

                End Select
            Next


            ' The receipt is flagged 'E' only when its loop reaches here. Any earlier Exit Sub
            ' leaves this and all later receipts at 'H', so they are selected again on the next
            ' call.
            SS = "UPDATE " & KUL.tfrm & "sys_hrmas"
            SS &= " SET "
            SS &= " a_entegre = 'E' "
            ' Tar is used for the date here, which matches the receipt's own date because receipts
            ' were selected by Tar. The receipt itself is identified by its a_saat.
            SS &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TR2UK(Tar), "'", "''") & "') AND (a_saat = '" & Replace(NULA(Rd, mIndex, "a_saat"), "'", "''") & "')"
            SQL_KOS(SS, False)

        Next
    End Sub
End Module
