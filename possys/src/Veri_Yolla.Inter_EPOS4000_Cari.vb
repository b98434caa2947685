' Exports product and customer data as fixed-width text lines into files in a target folder for a
' point-of-sale terminal. Each export writes one data file and two index files, always on file
' numbers 1, 2 and 3, so the methods must not overlap, and each number must be closed before the
' next export opens it. Rows come from DataTables held by the form (X_URUN, X_PLUNO and X_BARKOD
' for products; D_Cari, D_Cari_Plu and D_Cari_Kod for customers), which must be filled before a
' call. Numeric fields are zero-padded on the left and text fields space-padded on the right, and
' each is cut to its width, so field positions stay fixed. FARE(Me, 1) and FARE(Me, 0), together
' with ISLEM_X's visibility, bracket each export.
Imports eyaz.eyazdll4

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes URUN.DAT with one 63-character product record per X_URUN row (length as built, before
    ''' TURK), then PLUNO.IDX and BARKOD.IDX. The terminal CID is read first because its store and
    ''' price option decide each product's price.
    ''' </summary>
    Public Sub Gonder_Stok_Inter(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
        Dim SQLTXT As String = ""
        Dim T_Stok As New DataTable
        Dim T_Stok_Yerel As New DataTable
        Dim i As Integer = 0
        Dim FF As Integer = 0
        Dim BIRLESIK As String = ""
        Dim EKLE_BOS As String = ""
        Dim BARKOD_AL As String = ""

        Dim T_KLSSIRA As New DataTable

        Dim T_Subeler As New DataTable
        Dim SUBE_ID As Integer = 0
        Dim FIYON_ID As Integer = 0


        ' Terminal settings, read from row 0 only: a_magaza selects the store price list and
        ' a_fiyon selects which product price column is used.
        SQLTXT = "Select a_magaza, a_fiyon"
        SQLTXT += " FROM " & KUL.tfrm & "sys_cihaz"
        SQLTXT += " WHERE(a_id = " & CID & ")"
        T_Subeler = SQL_TABLO(SQLTXT, "T", False, False, False)
        SUBE_ID = NULN(T_Subeler, 0, "a_magaza")
        FIYON_ID = NULN(T_Subeler, 0, "a_fiyon")

        ' Active store price list lines for this store, limited to lists with an empty a_hgrp and
        ' a_c_id 0. They are used below only for products whose a_stokbirim is ANA.
        SQLTXT = "Select FDET.a_fiyat, FDET.a_sid"
        SQLTXT += " FROM "
        SQLTXT += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
        SQLTXT += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
        SQLTXT += " WHERE     (FMAS.a_subeid = " & SUBE_ID & ") AND (FMAS.a_durum = 'A') "
        SQLTXT += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
        T_Stok_Yerel = SQL_TABLO(SQLTXT, "T", False, False, False)


        ' VAT department map for this terminal, searched by rate when a product has no a_dep of
        ' its own.
        SQLTXT = "SELECT a_oran, a_kisim, a_ack "
        SQLTXT &= " FROM " & KUL.tfrm & "sys_kdvkisim"
        SQLTXT &= " Where a_cihaz = " & CID
        SQLTXT &= " ORDER BY a_oran"
        T_KLSSIRA = SQL_TABLO(SQLTXT, "T", False, False, False)

        FARE(Me, 1)
        ISLEM_X.Visible = True

        ' The Try begins before FileOpen, so Finally closes all three files and clears the busy
        ' state even when a row throws, as in the missing-rate case below.
        Try
        ' OpenMode.Output truncates an existing file, so each run replaces the previous export
        ' completely.
        FileOpen(1, Veri_Yolu & "URUN.DAT", OpenMode.Output, OpenAccess.Write)
        FileOpen(2, Veri_Yolu & "BARKOD.IDX", OpenMode.Output, OpenAccess.Write)
        FileOpen(3, Veri_Yolu & "PLUNO.IDX", OpenMode.Output, OpenAccess.Write)


        Dim result As String = ""
        Dim formatText As String = ""
        For FF = 0 To X_URUN.Rows.Count - 1
            BIRLESIK = ""
            EKLE_BOS = ""

            ' A record starts with '1' and a 6-digit product number. An a_sid of 42 gives 1000042.
            ' A longer value keeps its first 6 characters, so 1234567 gives 1123456.
            EKLE_BOS = NULA(X_URUN, FF, "a_sid")
            If Len(EKLE_BOS) < 6 Then
                EKLE_BOS = New String("0", 6 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK = "1" & EKLE_BOS
            Else
                BIRLESIK = "1" & Mid(EKLE_BOS, 1, 6)
            End If


            EKLE_BOS = ""

            BARKOD_AL = ""


            ' Only TERAZİ has an effect later: it sets T, which forces the final flag to E. ADETLİ
            ' and every other type leave a blank.
            If NULA(X_URUN, FF, "a_bartip") = "TERAZİ" Or NULA(X_URUN, FF, "a_bartip") = "ADETLİ" Then
                If NULA(X_URUN, FF, "a_bartip") = "TERAZİ" Then BARKOD_AL = "T"
                If NULA(X_URUN, FF, "a_bartip") = "ADETLİ" Then BARKOD_AL = " "
            Else
                BARKOD_AL = " "
            End If


            EKLE_BOS = NULA(X_URUN, FF, "a_bar")

            If Len(EKLE_BOS) < 20 Then
                EKLE_BOS = EKLE_BOS & New String(" ", 20 - Len(EKLE_BOS))
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 20)
            End If

            EKLE_BOS = ""

            ' The name goes through TURK in mode 1 before padding, so the 20-character width
            ' applies to TURK's output.
            EKLE_BOS = TURK(NULA(X_URUN, FF, "a_adi"), 1)

            If Len(EKLE_BOS) < 20 Then
                EKLE_BOS = EKLE_BOS & New String(" ", 20 - Len(EKLE_BOS))
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 20)
            End If


            ' For ANA products, the price is a_fiyat from the first store price list line matched
            ' on the product's a_id. Other products, and ANA products with no matching line, take
            ' the column chosen by FIYON_ID.
            If NULA(X_URUN, FF, "a_stokbirim") = "ANA" Then
                Dim YR_Stok = T_Stok_Yerel.Select("a_sid = " & NULA(X_URUN, FF, "a_id"))
                If YR_Stok.Length = 0 Then
                    EKLE_BOS = ""
                    ' a_fiy is the default, and it stays for any FIYON_ID other than 0 and 16
                    ' through 21.
                    EKLE_BOS = Format(NULD(X_URUN, FF, "a_fiy"), "######.#0")

                    Select Case FIYON_ID
                        Case 0 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_fiy"), "######.#0")
                        Case 16 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat1"), "######.#0")
                        Case 17 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat2"), "######.#0")
                        Case 18 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat3"), "######.#0")
                        Case 19 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat4"), "######.#0")
                        Case 20 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat5"), "######.#0")
                        Case 21 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat6"), "######.#0")
                    End Select


                Else
                    EKLE_BOS = ""
                    ' Val turns the price list value into a number, which is then formatted the
                    ' same way as the other price paths.
                    EKLE_BOS = Format(Val(YR_Stok(0)("a_fiyat")), "######.#0")
                End If
            Else
                EKLE_BOS = ""
                EKLE_BOS = Format(NULD(X_URUN, FF, "a_fiy"), "######.#0")

                Select Case FIYON_ID
                    Case 0 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_fiy"), "######.#0")
                    Case 16 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat1"), "######.#0")
                    Case 17 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat2"), "######.#0")
                    Case 18 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat3"), "######.#0")
                    Case 19 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat4"), "######.#0")
                    Case 20 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat5"), "######.#0")
                    Case 21 : EKLE_BOS = Format(NULD(X_URUN, FF, "a_ofiyat6"), "######.#0")
                End Select

            End If

            ' The price field is 9 characters. The format ######.#0 always shows two decimals and
            ' uses the current culture's separator. For example, 12.5 becomes 12.50 and then
            ' 000012.50, and 0.5 becomes .50 with no integer digit and then 000000.50. A
            ' 10-character value such as 1234567.89 keeps only 1234567.8.
            If Len(EKLE_BOS) < 9 Then
                EKLE_BOS = New String("0", 9 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 9)
            End If

            If Trim(NULA(X_URUN, FF, "a_dep")) <> "" Then
                EKLE_BOS = Trim(NULA(X_URUN, FF, "a_dep"))
            Else
                ' A product with a blank a_dep needs a sys_kdvkisim row for this terminal at
                ' exactly its a_sakdvor rate. With no such row, NR(0) throws and the export stops.
                Dim NR = T_KLSSIRA.Select("a_oran = " & NULD(X_URUN, FF, "a_sakdvor"))
                EKLE_BOS = ""
                EKLE_BOS = Trim(NR(0)("a_kisim"))
            End If

            ' The department field is 2 characters, zero-padded on the left, so 3 becomes 03. A
            ' longer value keeps its first 2 characters.
            If Len(EKLE_BOS) < 2 Then
                EKLE_BOS = New String("0", 2 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 2)
            End If

            EKLE_BOS = ""

            EKLE_BOS = NULA(X_URUN, FF, "a_brm")

            ' The unit field is space-padded or cut to exactly 4 characters.
            If Len(EKLE_BOS) < 4 Then
                EKLE_BOS = EKLE_BOS & New String(" ", 4 - Len(EKLE_BOS))
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 4)
            End If

            ' The last character is E for scale products. Otherwise it is P when a_ykfiydeg is E,
            ' and H in all other cases.
            If BARKOD_AL = "T" Then
                BIRLESIK &= "E"
            Else
                If NULA(X_URUN, FF, "a_ykfiydeg") = "E" Then
                    BIRLESIK &= "P"
                Else
                    BIRLESIK &= "H"
                End If
            End If

            ' The finished line passes through TURK in mode 0 before it is written to URUN.DAT.
            PrintLine(1, TURK(BIRLESIK, 0))
        Next

        ' Each PLUNO.IDX line is a 6-digit a_id followed by a 6-digit a_sira, both zero-padded, 12
        ' characters in all, written without TURK. For example, 7 and 15 give 000007000015.
        For FF = 0 To X_PLUNO.Rows.Count - 1
            BIRLESIK = ""
            EKLE_BOS = ""
            EKLE_BOS = NULA(X_PLUNO, FF, "a_id")
            If Len(EKLE_BOS) < 6 Then
                EKLE_BOS = New String("0", 6 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK = EKLE_BOS
            Else
                BIRLESIK = Mid(EKLE_BOS, 1, 6)
            End If

            EKLE_BOS = ""
            EKLE_BOS = NULA(X_PLUNO, FF, "a_sira")
            If Len(EKLE_BOS) < 6 Then
                EKLE_BOS = New String("0", 6 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 6)
            End If

            PrintLine(3, BIRLESIK)
        Next

        ' Each BARKOD.IDX line is a 20-character space-padded barcode followed by a 6-digit
        ' zero-padded a_sira, 26 characters in all, written without TURK.
        For FF = 0 To X_BARKOD.Rows.Count - 1
            BIRLESIK = ""
            EKLE_BOS = ""

            EKLE_BOS = NULA(X_BARKOD, FF, "a_bar")
            If Len(EKLE_BOS) < 20 Then
                EKLE_BOS = EKLE_BOS & New String(" ", 20 - Len(EKLE_BOS))
                BIRLESIK = EKLE_BOS
            Else
                BIRLESIK = Mid(EKLE_BOS, 1, 20)
            End If

            EKLE_BOS = ""
            EKLE_BOS = NULA(X_BARKOD, FF, "a_sira")
            If Len(EKLE_BOS) < 6 Then
                EKLE_BOS = New String("0", 6 - Len(EKLE_BOS)) & EKLE_BOS
                BIRLESIK &= EKLE_BOS
            Else
                BIRLESIK &= Mid(EKLE_BOS, 1, 6)
            End If

            PrintLine(2, BIRLESIK)
        Next

        Finally
        FileClose(1)
        FileClose(2)
        FileClose(3)

        FARE(Me, 0)
        ISLEM_X.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Writes CARI.DAT, CARINO.IDX and CARIKOD.IDX from D_Cari, D_Cari_Plu and D_Cari_Kod. There is
    ''' no Try/Finally, so files 1 to 3 are closed and the busy state is cleared only after all
    ''' three loops complete.
    ''' </summary>
    Public Sub Gonder_Cari_EPOS4000(Veri_Yolu As String)
        Dim SQLTXT As String = ""
        Dim FF As Integer = 0
        Dim VRX As String = ""
        Dim BRLK As String = ""
        FARE(Me, 1)

        ISLEM_X.Visible = True
        FileOpen(1, Veri_Yolu & "CARI.DAT", OpenMode.Output, OpenAccess.Write)
        FileOpen(2, Veri_Yolu & "CARIKOD.IDX", OpenMode.Output, OpenAccess.Write)
        FileOpen(3, Veri_Yolu & "CARINO.IDX", OpenMode.Output, OpenAccess.Write)

        For FF = 0 To D_Cari.Rows.Count - 1
            BRLK = ""
            VRX = ""

            ' A customer record is '1' plus a 6-digit id, a 20-character code, four 20-character
            ' text fields, two 15-character tax fields and an 11-character trailer, 148 characters
            ' before TURK.
            VRX = NULA(D_Cari, FF, "a_id")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK = "1" & VRX
            Else
                BRLK = "1" & Mid(VRX, 1, 6)
            End If

            VRX = NULA(D_Cari, FF, "a_kod")

            If Len(VRX) < 20 Then
                VRX = VRX & New String(" ", 20 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 20)
            End If

            ' Name and address lines keep at most 19 characters and always get one trailing blank.
            ' For example, ABC becomes ABC plus 17 spaces, 20 characters in all, and a
            ' 25-character name keeps its first 19 characters plus a blank.
            VRX = NULA(D_Cari, FF, "a_adi")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres1")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres2")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres3")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If


            ' Tax office and tax number fields are space-padded or cut to 15 characters each, with
            ' no separator blank.
            VRX = NULA(D_Cari, FF, "a_vd")

            If Len(VRX) < 15 Then
                VRX = VRX & New String(" ", 15 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 15)
            End If

            VRX = NULA(D_Cari, FF, "a_vn")

            If Len(VRX) < 15 Then
                VRX = VRX & New String(" ", 15 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 15)
            End If

            ' The trailer is fixed: 00 followed by nine zeros. No customer column feeds it.
            BRLK &= "00"
            BRLK &= "000000000"
            ' Customer lines go through TURK in mode 1, while product lines use mode 0.
            PrintLine(1, TURK(BRLK, 1))
        Next

        ' CARINO.IDX uses the same layout as PLUNO.IDX: a 6-digit id and a 6-digit a_sira.
        For FF = 0 To D_Cari_Plu.Rows.Count - 1
            BRLK = ""
            VRX = ""
            VRX = NULA(D_Cari_Plu, FF, "a_id")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK = VRX
            Else
                BRLK = Mid(VRX, 1, 6)
            End If

            VRX = NULA(D_Cari_Plu, FF, "a_sira")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 6)
            End If

            PrintLine(3, BRLK)
        Next

        ' Each CARIKOD.IDX line is a_kod padded to 20 characters plus a 6-digit a_sira, 26
        ' characters in all.
        For FF = 0 To D_Cari_Kod.Rows.Count - 1
            BRLK = ""
            VRX = ""

            VRX = NULA(D_Cari_Kod, FF, "a_kod")
            If Len(VRX) < 20 Then
                VRX = VRX & New String(" ", 20 - Len(VRX))
                BRLK = VRX
            Else
                BRLK = Mid(VRX, 1, 20)
            End If

            VRX = NULA(D_Cari_Kod, FF, "a_sira")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 6)
            End If
            PrintLine(2, BRLK)
        Next

        FileClose(1)
        FileClose(2)
        FileClose(3)

        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub
    ''' <summary>
    ''' Same files, record layout and index layouts as Gonder_Cari_EPOS4000, except for the CARI.DAT
    ''' trailer and the CARIKOD.IDX key column. Both methods write the same file names, so running
    ''' one after the other on the same folder leaves only the second one's output.
    ''' </summary>
    Public Sub Gonder_Cari_Inter(Veri_Yolu As String)
        Dim SQLTXT As String = ""
        Dim FF As Integer = 0
        Dim VRX As String = ""
        Dim BRLK As String = ""
        FARE(Me, 1)


        ISLEM_X.Visible = True
        FileOpen(1, Veri_Yolu & "CARI.DAT", OpenMode.Output, OpenAccess.Write)
        FileOpen(2, Veri_Yolu & "CARIKOD.IDX", OpenMode.Output, OpenAccess.Write)
        FileOpen(3, Veri_Yolu & "CARINO.IDX", OpenMode.Output, OpenAccess.Write)

        For FF = 0 To D_Cari.Rows.Count - 1
            BRLK = ""
            VRX = ""

            VRX = NULA(D_Cari, FF, "a_id")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK = "1" & VRX
            Else
                BRLK = "1" & Mid(VRX, 1, 6)
            End If

            VRX = NULA(D_Cari, FF, "a_kod")

            If Len(VRX) < 20 Then
                VRX = VRX & New String(" ", 20 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 20)
            End If

            VRX = NULA(D_Cari, FF, "a_adi")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres1")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres2")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If

            VRX = NULA(D_Cari, FF, "a_fadres3")
            If Len(VRX) < 19 Then
                VRX = VRX & New String(" ", 19 - Len(VRX)) & " "
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 19) & " "
            End If


            VRX = NULA(D_Cari, FF, "a_vd")

            If Len(VRX) < 15 Then
                VRX = VRX & New String(" ", 15 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 15)
            End If

            VRX = NULA(D_Cari, FF, "a_vn")

            If Len(VRX) < 15 Then
                VRX = VRX & New String(" ", 15 - Len(VRX))
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 15)
            End If

            ' Here the trailer is 00, 00 and 20 blanks, which makes each record 161 characters
            ' before TURK instead of 148.
            BRLK &= "00"
            BRLK &= "00"
            BRLK &= New String(" ", 20)
            PrintLine(1, TURK(BRLK, 1))
        Next

        For FF = 0 To D_Cari_Plu.Rows.Count - 1
            BRLK = ""
            VRX = ""
            VRX = NULA(D_Cari_Plu, FF, "a_id")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK = VRX
            Else
                BRLK = Mid(VRX, 1, 6)
            End If

            VRX = NULA(D_Cari_Plu, FF, "a_sira")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 6)
            End If

            PrintLine(3, BRLK)
        Next

        For FF = 0 To D_Cari_Kod.Rows.Count - 1
            BRLK = ""
            VRX = ""

            ' Here the key comes from a_bar, not from a_kod as in the EPOS4000 export.
            VRX = NULA(D_Cari_Kod, FF, "a_bar")
            If Len(VRX) < 20 Then
                VRX = VRX & New String(" ", 20 - Len(VRX))
                BRLK = VRX
            Else
                BRLK = Mid(VRX, 1, 20)
            End If

            VRX = NULA(D_Cari_Kod, FF, "a_sira")
            If Len(VRX) < 6 Then
                VRX = New String("0", 6 - Len(VRX)) & VRX
                BRLK &= VRX
            Else
                BRLK &= Mid(VRX, 1, 6)
            End If
            PrintLine(2, BRLK)
        Next

        FileClose(1)
        FileClose(2)
        FileClose(3)

        ' Clears the busy state only after all three files are closed.
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub
End Class
