' Turns one device's still-unposted POS receipts for a given date into type-10 invoices, with
' their stock, customer-account and payment records. Device settings are read once. Each
' qualifying receipt then runs through a fixed sequence: customer resolution, header insert, line
' insert, cancellation adjustment, and header totals. After those come the account posting, the
' copy into stkhmas/stkhdet with stock updates, cash and card vouchers with faturakapat rows, and
' finally the receipt's a_entegre flag is set to 'E'. The steps share STK_FTUR, STK_FID, CarId and
' the device row MASC. Each step reads what the earlier steps wrote, so their order cannot change.
Imports eyaz

Partial Module genel
    ''' <summary>
    ''' Cihaz filters every source query. Tar is passed through TTAR.TR2UK before it is compared
    ''' with a_tarih. TextBox1 is a ByRef string that collects, one per new line, each receipt
    ''' barcode that ST_KART.BUL cannot resolve; those rows are skipped, not posted.
    ''' </summary>
    Sub Entegre_Et_Fis_Cari(Cihaz As Long, Tar As String, ByRef TextBox1 As String)
        Dim B As String = ""
        Dim MAS As New DataTable
        Dim DT As New DataTable
        Dim DTS As New DataTable
        Dim MASC As New DataTable

        ' Set to 10 for every receipt; the movement step at the end relies on this value to choose
        ' the direction flag.
        Dim STK_FTUR As Integer = 0
        ' Receives a fresh id per receipt. It keys the header, lines, movement copies and
        ' faturakapat rows of that invoice.
        Dim STK_FID As Int64 = 0
        Dim YID As Integer = 0
        Dim YID2 As Integer = 0

        Dim MIK As Double = 0
        Dim FIY As Double = 0
        Dim FY As Integer = 0
        Dim FY2 As Integer = 0
        Dim FTUT As Double = 0
        Dim MTUT As Double = 0
        ' Keeps the invoice total summed from the stored lines after cancellations; this is the
        ' amount posted to the customer account.
        Dim MTUT2 As Double = 0
        Dim KDVO As Double = 0
        Dim KDVT As Double = 0

        Dim ACK As String = ""

        Dim KasaTahDekId As Int64 = 0
        Dim Banka As Int64 = 0
        Dim BankaTahDekId As Int64 = 0

        Dim ADVKV As Double = 0
        ' Resolved again per receipt: either the matched customer's id or the device default.
        Dim CarId As Long = 0
        Dim IndirimTutar As Double = 0

        B = ""
        ' The single device row supplies the depot, branch, default customer, cash register and
        ' the ten bank slots used throughout the loop.
        B = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        B &= " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        B &= " FROM " & KUL.tfrm & "sys_cihaz"
        B &= " WHERE(a_id = " & Cihaz & ")"
        MASC = SQL_TABLO(B, "T", False, False, False)

        ' Selects only FIS receipts for this device and date whose customer code is neither empty
        ' nor 'K' and whose a_entegre is still 'H'. Receipts already flagged 'E' are not picked up
        ' again.
        B = "SELECT a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_entegre, a_tutar, a_kasiyer"
        B &= " FROM " & KUL.tfrm & "sys_hrmas"
        B &= " WHERE "
        B &= " (a_cihaz   = " & Cihaz & ") AND "
        B &= " (a_tarih   = '" & Replace(TTAR.TR2UK(Tar), "'", "''") & "') AND "
        B &= " (a_fistur  = 'FIS') AND "
        B &= " (a_carikod NOT IN ('','K')) AND "
        B &= " (a_entegre = 'H')"
        DT = SQL_TABLO(B, "T", False, False, False)

        ' A receipt is identified by device, date and a_saat; every detail, payment and flag query
        ' below keys on those three values.
        For YID = 0 To DT.Rows.Count - 1
            STK_FTUR = 10
            STK_FID = TSAY.MAX_FIS_SCFAT(STK_FTUR, 1)

            B = ""
            B = "SELECT a_id, a_kod, a_adi"
            B &= " FROM " & KUL.tfrm & "cari"
            ' The receipt's customer code is checked against both the customer code and the
            ' customer barcode. Only the first returned row is used.
            B &= " WHERE (a_kod = '" & Replace(NULA(DT, YID, "a_carikod"), "'", "''") & "') OR (a_barkod = '" & Replace(NULA(DT, YID, "a_carikod"), "'", "''") & "') "
            MAS = SQL_TABLO(B, "T", False, False, False)

            ' When no customer matches, the invoice falls back to the device's a_carid.
            If NULN(MAS, 0, "a_id") <> 0 Then
                CarId = NULN(MAS, 0, "a_id")
            Else
                CarId = NULN(MASC, 0, "a_carid")
            End If

            B = ""
            B = "INSERT INTO " & KUL.tper & "stkcmas"
            ' The header is written with zero discount, VAT and total. Those three are filled in
            ' from the summed lines after the cancellation pass.
            B &= " (a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_vadetarihi, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_kdvyuv, a_sube_id) "
            B &= " Select "
            B &= " " & STK_FTUR & " as a_tur,"
            B &= " " & STK_FID & " as a_id,"
            ' The code is the device id, a dash and the invoice id, for example '3-120'. The same
            ' string becomes the account transaction's number and document number.
            B &= " '" & Cihaz & "-" & STK_FID & "' as a_kod,"
            B &= " '" & Replace(NULA(DT, YID, "a_fisno"), "'", "''") & "' as a_bno,"
            B &= " 'POS-SYS_Fis " & Cihaz & " " & Replace(NULA(DT, YID, "a_tarih"), "'", "''") & " Satışları' as a_ack,"
            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_tarih,"
            B &= " " & CarId & " as a_cari_id,"
            B &= " " & NULN(MASC, 0, "a_depo") & " as a_ambar_id,"
            B &= " " & 0 & " as a_giskonto,"
            B &= " " & 0 & " as a_isktop,"
            B &= " " & 0 & " as a_kdvtop,"
            B &= " " & 0 & " as a_tuttop,"
            B &= " " & Val(KUL.KOD) & " as a_cuser,"
            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_cdate,"
            ' Only the time part carries information; the date part is fixed and the receipt date
            ' goes into a_cdate instead.
            B &= " '01.01.1900 " & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "' as a_ctime,"
            B &= " " & Val(KUL.KOD) & " as a_muser,"
            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_mdate,"
            B &= " '01.01.1900 " & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "' as a_mtime,"
            B &= " 0 as a_bloke,"
            B &= " 1 as a_kesin,"
            B &= " '" & "" & "' as a_fcari,"
            B &= " '" & "" & "' as a_fadres1,"
            B &= " '" & "" & "' as a_fadres2,"
            B &= " '" & "" & "' as a_fvno,"
            B &= " '" & "" & "' as a_fvda,"
            B &= " 'A' as a_ka,"
            B &= " '" & "" & "' as a_irsaliye,"
            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_irsaliyetar,"
            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_vadetarihi,"
            B &= " " & 0 & " as a_fattur,"
            B &= " " & 0 & " as a_katur,"
            B &= " " & 0 & " as a_kayer,"
            B &= " " & 0 & " as a_taksay,"
            B &= " " & 0 & " as a_dkatur,"
            B &= " " & 0 & " as a_dkayer,"
            B &= " " & 0 & " as a_dtaksay,"
            B &= " " & 0 & " as a_harpuan,"
            B &= " " & 0 & " as a_kdvtevora,"
            B &= " " & 0 & " as a_kdvtevtut,"
            B &= " " & 0 & " as a_otvtop,"
            B &= " " & 0 & " as a_kdvyuv,"
            B &= " " & NULN(MASC, 0, "a_magaza") & " as a_sube_id"

            ' The result is not checked, so the lines are inserted even if this header insert
            ' failed.
            If SQL_KOS(B) = True Then

            End If

            ' Loads the receipt's 'SAT' detail rows in a_sira order. FY2 numbers the invoice lines
            ' in that order.
            B = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            B &= " FROM " & KUL.tfrm & "sys_hrsdet"
            B &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "') AND (a_tur = 'SAT')"
            B &= " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            DTS = SQL_TABLO(B, "T", False, False, False)
            FY2 = 0
            For FY = 0 To DTS.Rows.Count - 1
                ' FY2 advances before the barcode check, so an unresolved row leaves a gap: with
                ' three rows and the second unknown, the stored lines get a_sira 1 and 3.
                FY2 = FY2 + 1
                ' A True result loads the stock card whose SKART fields (id, multiplier, VAT rate,
                ' name, unit) are read below.
                If ST_KART.BUL(NULA(DTS, FY, "a_sbar")) = False Then
                    TextBox1 = TextBox1 & vbCrLf & NULA(DTS, FY, "a_sbar")
                Else
                    MIK = NULD(DTS, FY, "a_miktar")
                    FIY = NULD(DTS, FY, "a_fiyat")

                    ' Converts to base units while keeping the row total. For example, 2 at 30
                    ' with multiplier 12 gives FTUT 60, MIK 24 and FIY 2.5. A zero multiplier
                    ' makes MIK 0, and the Double division then yields Infinity or NaN instead of
                    ' raising an error.
                    FTUT = MIK * FIY
                    MIK = MIK * ST_KART.SKART.S98_Carpan
                    FIY = FTUT / MIK

                    ' Val returns 0 for a non-numeric rate, which leaves the price unchanged. At
                    ' 18%, 2.5 / 1.18 gives a net unit price of about 2.1186.
                    KDVT = Val(ST_KART.SKART.S08_sakdvor)
                    ADVKV = 1 + (KDVT / 100)
                    FIY = FIY / (ADVKV)

                    ' The net total minus the row's discount percentage: 24 × 2.1186 ≈ 50.85, and
                    ' 10% off leaves about 45.76.
                    MTUT = FIY * MIK
                    MTUT = MTUT - ((MTUT / 100) * NULD(DTS, FY, "a_inyuz"))

                    ' VAT on the discounted net amount: 45.76 × 18 / 100 ≈ 8.24.
                    KDVO = (MTUT / 100) * KDVT

                    B = ""
                    B = "INSERT INTO " & KUL.tper & "stkcdet"
                    B &= " (a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_did, a_dtut, a_dkur, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isk3, a_isk4, a_isk5, a_isktut, a_tutar, a_ack, a_otv, a_otvtut, a_perid, a_bloke, a_kesin, a_fattur, a_fatid, a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt) "
                    B &= " Select "
                    B &= " " & STK_FTUR & " as a_tur,"
                    B &= " " & STK_FID & " as a_id,"
                    B &= " " & FY2 & " as a_sira,"
                    B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' as a_tarih,"
                    B &= " " & CarId & " as a_cari_id,"
                    B &= " " & ST_KART.SKART.S00_id & " as a_stok_id,"
                    B &= " " & NULN(MASC, 0, "a_depo") & " as a_ambar_id,"
                    B &= " " & 0 & " as a_did,"
                    B &= " " & 0 & " as a_dtut,"
                    B &= " " & 0 & " as a_dkur,"
                    B &= " " & MIK & " as a_mik,"
                    ' The stored unit price is the receipt row's a_tutar divided by the base
                    ' quantity, so it includes VAT (60 / 24 = 2.5). The cancellation pass compares
                    ' against this value.
                    B &= " " & NULD(DTS, FY, "a_tutar") / MIK & " as a_brmfiy,"
                    B &= " " & KDVT & " as a_kdv,"
                    B &= " " & KDVO & " as a_kdvtut,"
                    B &= " " & 0 & " as a_isk,"
                    B &= " " & 0 & " as a_isk1,"
                    B &= " " & 0 & " as a_isk2,"
                    B &= " " & 0 & " as a_isk3,"
                    B &= " " & 0 & " as a_isk4,"
                    B &= " " & 0 & " as a_isk5,"
                    ' The discount and line total come straight from the receipt's a_intut and
                    ' a_nettut, not from MTUT; only the VAT amount is computed here.
                    B &= " " & NULD(DTS, FY, "a_intut") & " as a_isktut,"
                    B &= " " & NULD(DTS, FY, "a_nettut") & " as a_tutar,"
                    B &= " '" & Replace(ST_KART.SKART.S02_adi, "'", "''") & "' as a_ack,"
                    B &= " " & 0 & " as a_otv,"
                    B &= " " & 0 & " as a_otvtut,"
                    B &= " " & NULN(DTS, FY, "a_perid") & " as a_perid,"
                    B &= " 0 as a_bloke,"
                    B &= " 1 as a_kesin, "
                    B &= " " & STK_FTUR & " as a_fattur,"
                    B &= " " & STK_FID & " as a_fatid,"
                    B &= " '" & Replace(ST_KART.SKART.S03_birim, "'", "''") & "' as a_sbrm,"
                    ' The sale unit is stored with multiplier 1 because the quantity is already in
                    ' base units.
                    B &= " " & 1 & " as a_sbrmcrp,"
                    B &= " " & MIK & " as a_sbrmmik,"
                    B &= " " & NULD(DTS, FY, "a_tutar") / MIK & " as a_sbrmfiy,"
                    B &= " " & NULN(MASC, 0, "a_magaza") & " as a_sube_id, "
                    B &= " " & NULD(DTS, FY, "a_inyuz") & " as a_gsisko,"
                    B &= " " & NULD(DTS, FY, "a_intut") & " as a_gsiskt"
                    If SQL_KOS(B) = True Then

                    Else
                        ' A failed line stops the run before totals, stock and payments, so this
                        ' receipt and the ones after it stay 'H'.
                        Exit Sub
                    End If
                End If
            Next

            ' Loads the same receipt's 'IPT' rows. These are taken off the invoice lines just
            ' written.
            B = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perid, a_inyuz, a_intut, a_nettut"
            B &= " FROM " & KUL.tfrm & "sys_hrsdet"
            B &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "') AND (a_saat = '" & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "') AND (a_tur = 'IPT')"
            B &= " ORDER BY a_cihaz, a_tarih, a_saat, a_sira"
            DTS = SQL_TABLO(B, "T", False, False, False)

            For FY = 0 To DTS.Rows.Count - 1
                If ST_KART.BUL(NULA(DTS, FY, "a_sbar")) = False Then
                    TextBox1 = TextBox1 & vbCrLf & NULA(DTS, FY, "a_sbar")
                Else
                    MIK = NULD(DTS, FY, "a_miktar")
                    FIY = NULD(DTS, FY, "a_fiyat")

                    ' Unlike the 'SAT' pass, FIY is not divided by VAT here. It stays a gross
                    ' base-unit price, comparable with a_brmfiy whenever the sale row's a_tutar
                    ' equalled a_miktar × a_fiyat.
                    FTUT = MIK * FIY
                    MIK = MIK * ST_KART.SKART.S98_Carpan
                    FIY = FTUT / MIK

                    MTUT = FIY * MIK
                    MTUT = MTUT - ((MTUT / 100) * NULD(DTS, FY, "a_inyuz"))

                    KDVO = (MTUT / 100) * KDVT

                    B = ""
                    B = "SELECT a_tur, a_id, a_sira, a_stok_id, a_brmfiy, a_mik"
                    B &= " FROM " & KUL.tper & "stkcdet "
                    ' A cancellation only finds sale lines of this invoice with the same stock and
                    ' a stored unit price equal to the computed FIY, both rounded to two places,
                    ' so a price that is a non-terminating fraction after unit conversion matches.
                    B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_stok_id = " & ST_KART.SKART.S00_id & ") AND (ROUND(a_brmfiy, 2) = " & kurus(FIY, 2) & ")"
                    MAS = SQL_TABLO(B, "T", False, False, False)

                    ' Works through the matching lines, consuming the cancelled base quantity MIK.
                    ' An equal line is deleted, a larger line is reduced, and a smaller line is
                    ' deleted with the remainder carried to the next line. Cancelling 5 against
                    ' lines of 3 and 4 deletes the 3 and cuts the 4 to 2. A remainder left when
                    ' the matches run out is dropped.
                    For FY2 = 0 To MAS.Rows.Count - 1
                        ' The quantities are compared as exact Doubles.
                        If NULD(MAS, FY2, "a_mik") = MIK Then
                            B = "DELETE "
                            B &= " FROM " & KUL.tper & "stkcdet "
                            B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & NULN(MAS, FY2, "a_sira") & ")"
                            SQL_KOS(B, False)
                            Exit For
                        ElseIf NULD(MAS, FY2, "a_mik") > MIK Then
                            ' After this line MIK holds the quantity that stays on the line, not
                            ' the cancelled amount; the line is then re-priced from that value.
                            MIK = NULD(MAS, FY2, "a_mik") - MIK
                            FIY = NULD(MAS, FY2, "a_brmfiy")

                            ' CDbl raises an exception on a non-numeric rate, whereas Val in the
                            ' 'SAT' pass gives 0.
                            KDVT = CDbl(ST_KART.SKART.S08_sakdvor)
                            ADVKV = 1 + (KDVT / 100)
                            ' The stored gross unit price is turned back into a net price before
                            ' the remaining amount is rebuilt.
                            FIY = FIY / (ADVKV)

                            MTUT = FIY * MIK

                            ' The discount percentage comes from the cancellation row, not from
                            ' the line being reduced. For example, with 3 left at 2.1186 and 10%:
                            ' 6.356 net, 0.636 discount, 5.72 after discount and 1.03 VAT.
                            IndirimTutar = (MTUT / 100) * NULD(DTS, FY, "a_inyuz")
                            MTUT = MTUT - IndirimTutar

                            KDVO = (MTUT / 100) * KDVT

                            B = "UPDATE "
                            B &= " " & KUL.tper & "stkcdet "
                            B &= " SET "
                            B &= " a_mik     = " & MIK & ", "
                            B &= " a_sbrmmik = " & MIK & ", "
                            B &= " a_isktut  = " & IndirimTutar & ", "
                            B &= " a_kdvtut  = " & KDVO & ", "
                            ' The reduced line's total becomes net plus VAT (6.75 in the example);
                            ' a_brmfiy and a_sbrmfiy are left as they were.
                            B &= " a_tutar   = " & MTUT + KDVO & ""
                            B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & NULN(MAS, FY2, "a_sira") & ")"
                            SQL_KOS(B, False)
                            Exit For
                        ElseIf NULD(MAS, FY2, "a_mik") < MIK Then
                            B = "DELETE "
                            B &= " FROM " & KUL.tper & "stkcdet "
                            B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ") AND (a_sira = " & NULN(MAS, FY2, "a_sira") & ")"
                            SQL_KOS(B, False)
                            MIK = MIK - NULD(MAS, FY2, "a_mik")
                        End If
                    Next
                End If
            Next

            B = ""
            ' The header totals are summed only after both passes, so deleted and reduced lines
            ' are already reflected.
            B = "SELECT SUM(a_kdvtut) AS KDV, SUM(a_tutar) AS TUT, SUM(a_isktut) AS ISK"
            B &= " FROM " & KUL.tper & "stkcdet"
            B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
            MAS = SQL_TABLO(B, "T", False, False, False)

            MTUT2 = NULD(MAS, 0, "TUT")

            B = ""
            B = "Update " & KUL.tper & "stkcmas"
            B &= " SET "
            B &= " a_kdvtop = " & NULD(MAS, 0, "KDV") & ", "
            B &= " a_tuttop = " & NULD(MAS, 0, "TUT") & ", "
            B &= " a_isktop = " & NULD(MAS, 0, "ISK") & " "
            B &= " WHERE a_tur = " & STK_FTUR & " AND a_id = " & STK_FID & ""
            If SQL_KOS(B) = True Then

            End If

            ' The customer-account transaction uses the resolved customer for both owner and
            ' reference and the summed total as the amount. Its dates use the receipt's raw
            ' a_tarih string.
            Dim TE As New TERS_ISLEM
            TE.T03_T_ID = CarId
            TE.T04_ISLEM_NO = Cihaz & "-" & STK_FID
            TE.T05_BELGE_NO = Cihaz & "-" & STK_FID
            TE.T06_REF_ID = CarId
            TE.T07_TARIH = NULA(DT, YID, "a_tarih")

            TE.T08_ACK = "POS-SYS_Fat " & Cihaz & " " & NULA(DT, YID, "a_tarih") & " Satışları"
            TE.T09_MEBLA = MTUT2
            TE.T10_YER = "FATURA"
            TE.T11_YER_ID = STK_FID
            TE.T12_YER_TUR = STK_FTUR
            TE.T13_TIP = "FATURA"
            TE.T14_VTARIH = NULA(DT, YID, "a_tarih")
            TE.T18_SUBE_ID = NULN(MASC, 0, "a_magaza")

            ' The customer balance is updated with "B+" only when the transaction insert reports
            ' success.
            If TE.EKLE(STK_FTUR) = True Then
                BG.cari_guncelle(CarId, MTUT2, "B+")
            End If

            Dim DEPO_ID As Double = 0
            Dim STOK_ID As Double = 0
            Dim Miktar As Double = 0
            Dim DTSTK As New DataTable
            Dim VAR As String = ""
            ' VAR gives the direction flag written to a_gc and chooses the stock adjustment mode
            ' further down.
            If STK_FTUR = 10 Then
                VAR = "C"
            End If

            ' With STK_FTUR fixed at 10, VAR is always "C". The Exit Sub here would leave the whole
            ' method, skipping the remaining receipts and their a_entegre update.
            If VAR = "" Then
                Exit Sub
            End If

            B = ""
            ' The finished header is copied into stkhmas, with VAR added as a_gc, by selecting it
            ' back from stkcmas.
            B = "INSERT INTO " & KUL.tper & "stkhmas"
            B &= " (a_gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            B &= " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id)"
            B &= " SELECT '" & VAR & "' AS gc, a_tur, a_id, a_kod, a_bno, a_ack, a_tarih, a_cari_id, a_ambar_id, a_oplan_id, a_giskonto, a_isktop, a_kdvtop, a_tuttop, a_cuser, a_cdate, "
            B &= " a_ctime, a_muser, a_mdate, a_mtime, a_bloke, a_kesin, a_fcari, a_fadres1, a_fadres2, a_fvno, a_fvda, a_ka, a_irsaliye, a_irsaliyetar, a_personel, a_fattur, a_katur, a_kayer, a_taksay, a_dkatur, a_dkayer, a_dtaksay, a_harpuan, a_kdvtevora, a_kdvtevtut, a_otvtop, a_vadetarihi, a_kdvyuv, a_sube_id "
            B &= " FROM " & KUL.tper & "stkcmas"
            B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"

            ' Each step runs only if the previous one succeeded: the lines are copied only after
            ' the header copy, and stock is adjusted only after the line copy.
            If SQL_KOS(B, False) = True Then
                B = ""
                B = "INSERT INTO " & KUL.tper & "stkhdet"
                B &= " (a_gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                B &= " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid ,"
                B &= " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt)"
                B &= " SELECT '" & VAR & "' AS gc, a_tur, a_id, a_sira, a_tarih, a_cari_id, a_stok_id, a_ambar_id, a_mik, a_brmfiy, a_kdv, a_kdvtut, a_isk, a_isk1, a_isk2, a_isktut, a_tutar, a_ack, a_bloke, "
                B &= " a_kesin, a_did, a_dtut, a_dkur, a_durum, a_atar, a_perid, a_otv, a_otvtut, a_masmer, a_masyer, a_fatfiyat, a_fateh, a_fattur, a_fatid, "
                B &= " a_sbrm, a_sbrmcrp, a_sbrmmik, a_sbrmfiy, a_sube_id, a_gsisko, a_gsiskt "
                B &= " FROM " & KUL.tper & "stkcdet"
                B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"

                If SQL_KOS(B, False) = True Then
                    B = ""
                    B = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                    B &= " FROM " & KUL.tper & "stkcdet"
                    B &= " WHERE (a_tur = " & STK_FTUR & ") AND (a_id = " & STK_FID & ")"
                    DTSTK = SQL_TABLO(B, "T", False, False, False)
                    ' For each stored line, the quantity is moved both in the stock total and in
                    ' the line's depot, using the same direction as VAR.
                    For YID2 = 0 To DTSTK.Rows.Count - 1

                        STOK_ID = NULD(DTSTK, YID2, "a_stok_id")
                        DEPO_ID = NULD(DTSTK, YID2, "a_ambar_id")
                        Miktar = NULD(DTSTK, YID2, "a_mik")

                        If VAR = "G" Then
                            BG.stok_miktar(STOK_ID, Miktar, "G+")
                            BG.depo_stok_miktar(DEPO_ID, STOK_ID, Miktar, "G+")
                        End If
                        If VAR = "C" Then
                            BG.stok_miktar(STOK_ID, Miktar, "C+")
                            BG.depo_stok_miktar(DEPO_ID, STOK_ID, Miktar, "C+")
                        End If

                    Next
                End If
            End If


            'NAKİT TAHSİLAT VEYA KREDİ KARTI SATIŞ TAHSİLAT EKLE BAŞLA

            B = "SELECT " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, SUM(" & KUL.tfrm & "sys_hrndet.a_tutar) AS Tutar, " & KUL.tfrm & "sys_hrndet.a_taksay"
            ' Payment rows are joined to the receipt by device, date and time, then grouped by
            ' type, code and instalment count with their amounts summed. Two card payments with
            ' the same bank code and the same instalment count therefore become one voucher.
            B &= " FROM " & KUL.tfrm & "sys_hrmas INNER JOIN"
            B &= " " & KUL.tfrm & "sys_hrndet ON " & KUL.tfrm & "sys_hrmas.a_cihaz = " & KUL.tfrm & "sys_hrndet.a_cihaz AND " & KUL.tfrm & "sys_hrmas.a_tarih = " & KUL.tfrm & "sys_hrndet.a_tarih AND "
            B &= " " & KUL.tfrm & "sys_hrmas.a_saat = " & KUL.tfrm & "sys_hrndet.a_saat"
            B &= " WHERE "
            B &= " (" & KUL.tfrm & "sys_hrmas.a_cihaz = " & Cihaz & ") AND "
            B &= " (" & KUL.tfrm & "sys_hrmas.a_tarih = '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "') AND "
            B &= " (" & KUL.tfrm & "sys_hrmas.a_saat  = '" & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "') "
            B &= " GROUP BY " & KUL.tfrm & "sys_hrndet.a_tur, " & KUL.tfrm & "sys_hrndet.a_nkod, " & KUL.tfrm & "sys_hrndet.a_taksay"
            MAS = SQL_TABLO(B, "T", False, False, False)

            For YID2 = 0 To MAS.Rows.Count - 1
                ' Only 'NAK' and 'KRD' payment types produce vouchers; any other type is ignored.
                Select Case NULA(MAS, YID2, "a_tur")
                    Case "NAK"
                        ACK = "POS-SYS_Fis " & Cihaz & " " & NULA(DT, YID, "a_tarih") & " Nakit Tahsilatı"

                        ' A type 29 cash voucher for the grouped amount is booked to the device's
                        ' cash register against the invoice customer, with exchange rate 1.
                        Dim NK As New XKasa_Dekontlari
                        NK.V00_id = 0
                        NK.V00_tur = 29
                        NK.V00_TurAdi = "Kasa Tahsilat Fişi"
                        NK.V01_Cari_Id = CarId
                        NK.V01_Kasa_Id = NULN(MASC, 0, "a_kasid")
                        NK.V01_VKasa_Id = 0
                        NK.V02_IslemNosu = ""
                        NK.V03_BelgeNosu = ""
                        NK.V04_RefId = CarId
                        NK.V05_Tarihi = NULA(DT, YID, "a_tarih")
                        NK.V05_VadeTarihi = NULA(DT, YID, "a_tarih")
                        NK.V06_Aciklama = ACK
                        NK.V07_Tutar = NULD(MAS, YID2, "Tutar")
                        NK.V08_IslemYeri = "KASA"
                        NK.V09_YerTur = 0
                        NK.V10_YerId = 0
                        NK.V11_Dovid = 0
                        NK.V12_Dovkur = 1
                        NK.V13_Dovtut = NULD(MAS, YID2, "Tutar")
                        NK.V14_MasMer = 0
                        NK.V14_MasYer = 0

                        NK.V15_SubeId = NULN(MASC, 0, "a_magaza")

                        KasaTahDekId = NK.Dekont_Ekle(29)

                        ' The next closing-row number is the current maximum a_sira for this
                        ' invoice plus one. Cash and bank rows of the same invoice therefore share
                        ' one numbering sequence.
                        B = "SELECT MAX(a_sira) AS EBID"
                        B &= " FROM " & KUL.tper & "faturakapat"
                        B &= " WHERE (a_ftur = " & STK_FTUR & ") AND (a_fid = " & STK_FID & ")"
                        DTS = SQL_TABLO(B, "T", False, False, False)

                        B = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar)"
                        B &= " VALUES "
                        B &= " ("
                        B &= " " & STK_FTUR & ", "
                        B &= " " & STK_FID & ", "
                        B &= " " & NULN(DTS, 0, "EBID") + 1 & ", "
                        B &= " '" & "KASA" & "' , "
                        B &= " " & NULN(MASC, 0, "a_kasid") & ", "
                        B &= " " & "29" & ", "
                        B &= " " & KasaTahDekId & ", "
                        B &= " '" & "" & "' , "
                        B &= "  " & 0 & ", "
                        B &= "  " & Cihaz & ", "
                        B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' , "
                        ' Apostrophes in the description are replaced with spaces rather than
                        ' doubled.
                        B &= " '" & ACK.Replace("'", " ") & "' , "
                        B &= "  " & NULD(MAS, YID2, "Tutar") & " "
                        B &= " )"

                        SQL_KOS(B, False)
                    Case "KRD"
                        ' The code selects one of the device's ten bank slots. Any other code
                        ' leaves Banka at its previous value, which is the last bank set in an
                        ' earlier iteration, or 0 if none was set.
                        Select Case NULA(MAS, YID2, "a_nkod")
                            Case "1"
                                Banka = NULN(MASC, 0, "a_bank1")
                            Case "2"
                                Banka = NULN(MASC, 0, "a_bank2")
                            Case "3"
                                Banka = NULN(MASC, 0, "a_bank3")
                            Case "4"
                                Banka = NULN(MASC, 0, "a_bank4")
                            Case "5"
                                Banka = NULN(MASC, 0, "a_bank5")
                            Case "6"
                                Banka = NULN(MASC, 0, "a_bank6")
                            Case "7"
                                Banka = NULN(MASC, 0, "a_bank7")
                            Case "8"
                                Banka = NULN(MASC, 0, "a_bank8")
                            Case "9"
                                Banka = NULN(MASC, 0, "a_bank9")
                            Case "10"
                                Banka = NULN(MASC, 0, "a_bank10")
                        End Select

                        ACK = "POS-SYS_Fis " & Cihaz & " " & NULA(DT, YID, "a_tarih") & " Banka Tahsilatı"
                        Dim BK As New XBanka_Dekontlari
                        BK.V00_id = 0
                        BK.V00_tur = 65
                        BK.V00_TurAdi = "Kredi Kartı Satış Bankaya Yatan"
                        BK.V01_Cari_Id = CarId
                        BK.V01_Banka_Id = Banka
                        BK.V01_Kasa_Id = 0
                        BK.V01_VBanka_Id = 0
                        BK.V02_IslemNosu = ""
                        BK.V03_BelgeNosu = ""
                        BK.V04_RefId = CarId
                        BK.V05_TahsilTarihi = NULA(DT, YID, "a_tarih")
                        BK.V05_VadeTarihi = NULA(DT, YID, "a_tarih")
                        BK.V05_Tarihi = NULA(DT, YID, "a_tarih")
                        BK.V06_Aciklama = ACK
                        BK.V07_Tutar = NULD(MAS, YID2, "Tutar")
                        BK.V08_IslemYeri = "BANKA"
                        BK.V09_YerTur = 0
                        BK.V10_YerId = 0
                        BK.V11_Dovid = 0
                        BK.V12_Dovkur = 1
                        BK.V13_Dovtut = NULD(MAS, YID2, "Tutar")
                        BK.V14_MasMer = 0
                        BK.V14_MasYer = 0
                        BK.V15_SubeId = NULN(MASC, 0, "a_magaza")
                        ' A zero instalment count is recorded as a single ("Tek") charge with one
                        ' instalment; otherwise the count is used as it stands.
                        If NULN(MAS, YID2, "a_taksay") = 0 Then
                            BK.V16_Cekim_Turu = "Tek"
                            BK.V17_Cekim_Taksit = 1
                        Else
                            BK.V16_Cekim_Turu = "Taksit"
                            BK.V17_Cekim_Taksit = NULN(MAS, YID2, "a_taksay")
                        End If
                        BK.V18_Bloke = 1
                        ' The returned voucher id is used below to find the nakitgc rows created
                        ' for this card payment.
                        BankaTahDekId = BK.Dekont_Ekle(65)

                        Dim DTK As New DataTable
                        Dim YIDK As Integer = 0

                        B = ""
                        ' One closing row is written for each type 65 nakitgc row linked to the
                        ' voucher. It carries that row's id and a_mebla, so the voucher's total
                        ' may be spread over several rows.
                        B = "SELECT a_tur, a_id, a_mebla"
                        B &= " FROM " & KUL.tper & "nakitgc"
                        B &= " WHERE a_tur=65 AND a_kkt_mas=" & BankaTahDekId & ""
                        DTK = SQL_TABLO(B, "T", False, False, False)
                        For YIDK = 0 To DTK.Rows.Count - 1

                            B = "SELECT MAX(a_sira) AS EBID"
                            B &= " FROM " & KUL.tper & "faturakapat"
                            B &= " WHERE (a_ftur = " & STK_FTUR & ") AND (a_fid = " & STK_FID & ")"
                            DTS = SQL_TABLO(B, "T", False, False, False)

                            B = "INSERT INTO " & KUL.tper & "faturakapat (a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar, a_cekimturu, a_cekimtaksit)"
                            B &= " VALUES "
                            B &= " ( "
                            B &= " " & STK_FTUR & ", "
                            B &= " " & STK_FID & ", "
                            B &= " " & NULN(DTS, 0, "EBID") + 1 & ", "
                            B &= " '" & "BANKA" & "' , "
                            B &= " " & Banka & ", "
                            B &= " " & "65" & ", "
                            B &= " " & NULD(DTK, YIDK, "a_id") & ", "
                            B &= " '" & "" & "' , "
                            B &= "  " & 0 & ", "
                            B &= "  " & Cihaz & ", "
                            B &= " '" & Replace(TTAR.TR2UK(NULA(DT, YID, "a_tarih")), "'", "''") & "' , "
                            B &= " '" & ACK.Replace("'", " ") & "' , "
                            B &= "  " & NULD(DTK, YIDK, "a_mebla") & " ,"
                            If NULN(MAS, YID2, "a_taksay") = 0 Then
                                B &= " '" & "Tek" & "',"
                                B &= "  " & 1
                            Else
                                B &= " '" & "Taksit" & "',"
                                B &= "  " & NULN(MAS, YID2, "a_taksay")
                            End If
                            B &= " )"

                            SQL_KOS(B, False)
                        Next


                End Select
            Next

            'NAKİT TAHSİLAT VEYA KREDİ KARTI SATIŞ TAHSİLAT EKLE BİTİR

            B = "UPDATE " & KUL.tfrm & "sys_hrmas"
            B &= " SET "
            B &= " a_entegre = 'E' "
            ' The flag is set by device, the Tar parameter, the receipt's time and the
            ' customer-code filter. It is reached even when earlier SQL_KOS results were ignored,
            ' and only the Exit Sub paths skip it.
            B &= " WHERE (a_cihaz = " & Cihaz & ") AND (a_tarih = '" & Replace(TTAR.TR2UK(Tar), "'", "''") & "') AND (a_saat = '" & Replace(NULA(DT, YID, "a_saat"), "'", "''") & "') AND (a_carikod NOT IN('','K'))"
            SQL_KOS(B, False)


        Next

    End Sub

End Module
