' Exports stock and customer master data from the D_Stok and D_Cari tables into fixed-width text
' files for two device formats. Each method first reads the device row for CID to get a branch id
' and a price selector. For each stock row it then takes a price either from the branch's active
' price list or from one of the stock's own price columns, and looks up a VAT department code for
' the stock's rate in sys_kdvkisim. Gonder_Stok_NCR writes a single CONDTIMP.DAT file of typed
' 148-character lines, while Gonder_Stok_Wincore writes urun.txt with product lines and muadil.txt
' pairing stock codes with barcodes. Both methods use fixed VB file numbers and close them before
' returning, so they cannot run at the same time.
Imports eyaz.eyazdll4

Partial Public Class Veri_Yolla
    ''' <summary>
    ''' Writes CONDTIMP.DAT under Veri_Yolu, which is joined by plain concatenation and so must
    ''' already end with a path separator. Three fixed group lines come first, then two lines per
    ''' stock row when Gonder_Stok is checked, then two lines per customer row when Gonder_Cari is
    ''' checked. Every line built here comes to 148 characters because each variable field is padded
    ''' or cut to its width, so changing one width shifts every later column of that line.
    ''' </summary>
    Public Sub Gonder_Stok_NCR(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)

        Dim MyDataTable As New DataTable
        Dim SQL As String = ""
        Dim i As Integer = 0
        Dim Mus_Kayit As String = ""
        Dim Kayit As String = ""
        Dim BAR_SIFIR As String = ""

        Dim My2DataTable As New DataTable
        Dim Sube_id As Integer = 0
        Dim fiyon As Integer = 0

        ' The device row supplies the branch id used to pick a price list and the a_fiyon selector
        ' used to pick a stock price column; both come from row 0, so CID is expected to match one
        ' sys_cihaz row.
        SQL = "Select a_magaza, a_fiyon"
        SQL = SQL & " FROM " & KUL.tfrm & "sys_cihaz"
        SQL = SQL & " WHERE(a_id = " & CID & ")"
        MyDataTable = SQL_TABLO(SQL, "T", False, False, False)
        Sube_id = NULN(MyDataTable, 0, "a_magaza")
        fiyon = NULN(MyDataTable, 0, "a_fiyon")

        ' FARE(Me, 1) and showing ISLEM_X are reversed by FARE(Me, 0) and hiding ISLEM_X after the
        ' file is closed.
        FARE(Me, 1)
        ISLEM_X.Visible = True

        ' OpenMode.Output creates or truncates the file, so each run replaces the previous export;
        ' file number 1 stays open until FileClose(1) at the end of the method.
        FileOpen(1, Veri_Yolu + "CONDTIMP.DAT", OpenMode.Output, OpenAccess.Write)

        '4 GRUP KAYITLARI
        Kayit = ""
        ' Record type 4 packs five group entries into one line: four of number (4) + name (20) +
        ' price flag (1), then a last one without a flag, then 22 spaces, giving 2 + 4×25 + 24 +
        ' 22 = 148 characters.
        Kayit = "4"
        Kayit = Kayit & "0" 'GRUP TIPI
        Kayit = Kayit & "0001" 'GRUP NO
        Kayit = Kayit & "ANA GRUP 1          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0002" 'GRUP NO
        Kayit = Kayit & "ANA GRUP 2          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0003" 'GRUP NO
        Kayit = Kayit & "ANA GRUP 3          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0004" 'GRUP NO
        Kayit = Kayit & "ANA GRUP 4          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0000" 'GRUP NO
        Kayit = Kayit & "ANA GRUP 0          " 'GRUP ADI
        Kayit = Kayit & Space(22)
        PrintLine(1, Kayit)

        '5 SEKTOR KAYITLARI
        Kayit = ""
        ' Record type 5 has the same 148-character layout as type 4, with sector names in place of
        ' group names.
        Kayit = "5"
        Kayit = Kayit & "0" 'GRUP TIPI
        Kayit = Kayit & "0001" 'GRUP NO
        Kayit = Kayit & "SEKTOR NO 1         " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0002" 'GRUP NO
        Kayit = Kayit & "SEKTOR NO 2         " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0003" 'GRUP NO
        Kayit = Kayit & "SEKTOR NO 3         " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0004" 'GRUP NO
        Kayit = Kayit & "SEKTOR NO 4         " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0000" 'GRUP NO
        Kayit = Kayit & "SEKTOR NO 0         " 'GRUP ADI
        Kayit = Kayit & Space(22)
        PrintLine(1, Kayit)

        '6 REYON KAYITLARI
        Kayit = ""
        ' Record type 6 repeats the layout for department names; all three of these lines are
        ' written even when neither checkbox is set.
        Kayit = "6"
        Kayit = Kayit & "0" 'GRUP TIPI
        Kayit = Kayit & "0001" 'GRUP NO
        Kayit = Kayit & "REYON NO 1          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0002" 'GRUP NO
        Kayit = Kayit & "REYON NO 2          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0003" 'GRUP NO
        Kayit = Kayit & "REYON NO 3          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0004" 'GRUP NO
        Kayit = Kayit & "REYON NO 4          " 'GRUP ADI
        Kayit = Kayit & "0" 'FIYAT VAR/YOK
        Kayit = Kayit & "0000" 'GRUP NO
        Kayit = Kayit & "REYON NO 0          " 'GRUP ADI
        Kayit = Kayit & Space(22)
        PrintLine(1, Kayit)

        'STOK KAYITLARI
        If Gonder_Stok.Checked = True Then

            ' Each stock row produces a type 1 line followed by a type 2 line, in that order.
            For i = 0 To D_Stok.Rows.Count - 1

                Kayit = ""

                ' Type 1 layout: 2 + code 20 + name 20 + 1 + barcode 20 + 21 + 21 + 8 + 16 + 4 +
                ' 15 = 148 characters.
                Kayit = "1"  'KAYIT TIPI
                Kayit = Kayit & "0"
                'STOK KODU
                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Stok, i, "a_kod")
                ' Text fields are right-padded with spaces or cut to their first 20 characters, so
                ' a code such as ABC12 becomes ABC12 followed by 15 spaces.
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                'STOK ADI
                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Stok, i, "a_adi")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                Kayit = Kayit & "0"

                'BARKOD
                Mus_Kayit = ""
                BAR_SIFIR = ""

                If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Or NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then

                    If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Then
                        Mus_Kayit = NULA(D_Stok, i, "a_barkod")
                        BAR_SIFIR = "T"
                    End If

                    If NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then
                        Mus_Kayit = NULA(D_Stok, i, "a_barkod")
                        BAR_SIFIR = " "
                    End If

                Else

                    Mus_Kayit = NULA(D_Stok, i, "a_barkod")
                    BAR_SIFIR = " "
                End If

                ' Barcodes are left-padded with zeros, unlike the text fields: 8690001 (7 digits)
                ' becomes 13 zeros followed by 8690001, and a barcode longer than 20 keeps its
                ' first 20 characters.
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = New String("0", 20 - Len(Mus_Kayit)) & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                ' The remaining 85 characters of the type 1 line are constant zero fields,
                ' identical for every stock.
                Kayit = Kayit & "0" & New String("0", 20)
                Kayit = Kayit & "0" & New String("0", 20)

                Kayit = Kayit & New String("0", 8)  'SAYAC 1
                Kayit = Kayit & New String("0", 16) 'SAYAC 2
                Kayit = Kayit & New String("0", 4)  'SAYAC 3
                Kayit = Kayit & New String("0", 15) 'FREE CODE

                PrintLine(1, Kayit)
                'STOK KAYITLARI

                ''  SUPER KAYIT EXTRA STOK ADI KAYITLARI
                Kayit = ""
                ' Type 2 layout: 1 + name 50 + four copies of the 12-digit price (48) + 8 + 4 + 12
                ' + VAT department 2 + unit code 1 + 1 + 11 zeros + 4 + 6 = 148 characters.
                Kayit = "2" 'KAYIT TIPI

                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Stok, i, "a_adi")
                If Len(Mus_Kayit) < 50 Then
                    Mus_Kayit = Mus_Kayit & Space(50 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 50)
                End If

                ' A stock whose a_stokbirim is ANA first looks for a price in the branch's active
                ' price lists (a_durum A, empty a_hgrp, a_c_id 0). Other stocks, and ANA stocks
                ' with no such entry, fall back to a price column chosen by fiyon.
                If NULA(D_Stok, i, "a_stokbirim") = "ANA" Then

                    SQL = "Select FDET.a_fiyat"
                    SQL = SQL & " FROM "
                    SQL = SQL & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                    SQL = SQL & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                    SQL = SQL & " WHERE     (FMAS.a_subeid = " & Sube_id & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, i, "a_id") & ")"
                    SQL = SQL & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "

                    My2DataTable = SQL_TABLO(SQL, "T", False, False, False)

                    ' If the join returns several rows, only row 0 is used, and the query has no
                    ' ORDER BY, so the database decides which row comes first.
                    If My2DataTable.Rows.Count = 0 Then

                        'SATIS FIYATI
                        Mus_Kayit = ""
                        ' This default leaves a_sfiyat in place for any fiyon other than 0 and 16
                        ' to 21; those values select a_sfiyat and a_ofiyat1 to a_ofiyat6 in turn.
                        Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                        Select Case fiyon
                            Case 0
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                            Case 16
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat1"), "######.#0")
                            Case 17
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat2"), "######.#0")
                            Case 18
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat3"), "######.#0")
                            Case 19
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat4"), "######.#0")
                            Case 20
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat5"), "######.#0")
                            Case 21
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat6"), "######.#0")
                        End Select
                    Else

                        Mus_Kayit = ""
                        Mus_Kayit = Format(NULD(My2DataTable, 0, "a_fiyat"), "######.#0")
                    End If
                Else

                    ' The same fiyon selection as above, repeated for stocks that are not ANA; the
                    ' two copies must be kept in step.
                    Mus_Kayit = ""
                    Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                    Select Case fiyon
                        Case 0
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                        Case 16
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat1"), "######.#0")
                        Case 17
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat2"), "######.#0")
                        Case 18
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat3"), "######.#0")
                        Case 19
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat4"), "######.#0")
                        Case 20
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat5"), "######.#0")
                        Case 21
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat6"), "######.#0")
                    End Select
                End If

                ' Both separators are removed because the formatted text follows the current
                ' culture. The result is the price in hundredths: 12.5 formats with two decimals
                ' to 12.50 or 12,50 and becomes 1250.
                Mus_Kayit = Mus_Kayit.Replace(".", "")
                Mus_Kayit = Mus_Kayit.Replace(",", "")

                ' The digit string is zero-padded to 12 and written four times, so 1250 becomes
                ' 000000001250 in each of the four price fields; a longer string keeps its first
                ' 12 digits.
                If Len(Mus_Kayit) < 12 Then
                    Mus_Kayit = New String("0", 12 - Len(Mus_Kayit)) & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 12)
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 12)
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 12)
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 12)
                End If
                ' The constant fields from here up to the VAT lookup add 8 + 4 + 12 characters and
                ' are the same for every stock.
                Kayit = Kayit & "00"
                Kayit = Kayit & "00"
                Kayit = Kayit & "00"
                Kayit = Kayit & "00"
                Kayit = Kayit & "1"
                Kayit = Kayit & "1"
                Kayit = Kayit & "1"
                Kayit = Kayit & "1"
                Kayit = Kayit & "0001"
                Kayit = Kayit & "0001"
                Kayit = Kayit & "0001"


                'KDV KISMI
                SQL = "SELECT a_oran, a_kisim, a_ack "
                ' The VAT department is the a_kisim of the sys_kdvkisim row for this device whose
                ' a_oran equals the stock's a_sakdvor. MyDataTable is reused for this result, and
                ' nothing later reads the device row, because its values were already copied into
                ' Sube_id and fiyon.
                SQL = SQL & " FROM " & KUL.tfrm & "sys_kdvkisim"
                SQL = SQL & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, i, "a_sakdvor") & ""
                SQL = SQL & " ORDER BY a_oran"
                MyDataTable = SQL_TABLO(SQL, "T", False, False, False)

                Mus_Kayit = ""
                Mus_Kayit = NULA(MyDataTable, 0, "a_kisim")
                ' a_kisim is left-padded with zeros to 2 characters, so 3 becomes 03; a longer
                ' value keeps its first two characters.
                If Len(Mus_Kayit) < 2 Then
                    Mus_Kayit = New String("0", 2 - Len(Mus_Kayit)) & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 2)
                End If
                'KDV KISMI

                If BAR_SIFIR = "T" Then
                    Kayit = Kayit & "1"
                Else
                    Mus_Kayit = ""
                    Mus_Kayit = NULA(D_Stok, i, "a_birim")
                    Mus_Kayit = LCase(Mus_Kayit)
                    Select Case Mus_Kayit
                        Case "adet"
                            Kayit = Kayit & "0"
                        Case "kg"
                            Kayit = Kayit & "1"
                        Case "mt"
                            Kayit = Kayit & "2"
                        Case "lt"
                            Kayit = Kayit & "3"
                        Case Else
                            Kayit = Kayit & "0"
                    End Select
                End If

                ' From here the line ends with 1, eleven zeros, 0000 and 000000, which are
                ' constant for every stock.
                Kayit = Kayit & "1"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"
                Kayit = Kayit & "0"

                Kayit = Kayit & "0000"
                Kayit = Kayit & "000000"

                PrintLine(1, Kayit)

            Next
        End If
        'STOK AKTARISI

        ''''''''''''''
        'CARI KART KAYITLARI
        ''''''''''''''''''''''
        If Gonder_Cari.Checked = True Then

            ' Each customer row gives an A line followed by a B line; D_Cari is read only when
            ' Gonder_Cari is checked.
            For i = 0 To D_Cari.Rows.Count - 1
                Kayit = ""

                ' A layout: 1 + code 16 + name 40 + three address lines of 20 + 8 zeros + 20 zeros
                ' + 3 spaces = 148 characters. Text is space-padded on the right or cut to its
                ' width.
                Kayit = "A"
                'CARI KODU
                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_kod")
                If Len(Mus_Kayit) < 16 Then
                    Mus_Kayit = Mus_Kayit & Space(16 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 16)
                End If

                'CARI ADI
                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_adi")
                If Len(Mus_Kayit) < 40 Then
                    Mus_Kayit = Mus_Kayit & Space(40 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 40)
                End If

                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_fadres1")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If


                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_fadres2")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If


                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_fadres3")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                Kayit = Kayit & New String("0", 8)
                Kayit = Kayit & New String("0", 20)
                Kayit = Kayit & Space(3)
                PrintLine(1, Kayit)
                ''''''''''''''''''''''''''''''''''''''''''''''
                'CARI KART KAYITLARI
                ''''''''''''''''''''''''''''''''''''''''''''''

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''  SUPER KAYIT EXTRA MUSTERI VERGI DAIRESI NO KAYITLARI
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Kayit = ""
                ' B layout: 1 + 20 zeros + 20 zeros + a constant 8-digit value + tax office 20 +
                ' tax number 20 + 3 + 2 + 12 zeros + 42 spaces = 148 characters.
                Kayit = "B"
                Kayit = Kayit & New String("0", 20)
                Kayit = Kayit & New String("0", 20)

                Kayit = Kayit & "01011970" 'SON TOPLAM ISLEM TARIHI


                '20 VERGI DAIRESI
                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Cari, i, "a_vd")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                '20 VERGI NO
                Mus_Kayit = ""
                ' The tax number is padded with spaces like a text field, not with zeros, so
                ' 1234567890 is followed by 10 spaces.
                Mus_Kayit = NULA(D_Cari, i, "a_vn")
                If Len(Mus_Kayit) < 20 Then
                    Mus_Kayit = Mus_Kayit & Space(20 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 20)
                End If

                Kayit = Kayit & New String("0", 3)
                Kayit = Kayit & New String("0", 2)
                Kayit = Kayit & New String("0", 12)

                Kayit = Kayit & Space(42)
                PrintLine(1, Kayit)
                'CARI KART KAYITLARI
            Next

        End If

        ' FileClose(1) releases the file number only after every selected section has been
        ' written.
        FileClose(1)

        FARE(Me, 0)
        ISLEM_X.Visible = False

    End Sub

    ''' <summary>
    ''' Writes urun.txt and muadil.txt under Veri_Yolu, which must already end with a path
    ''' separator. It runs over every row of D_Stok without reading the Gonder_Stok or Gonder_Cari
    ''' checkboxes, and it writes no customer data.
    ''' </summary>
    Public Sub Gonder_Stok_Wincore(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)
        Dim MySqlCmutcluyet As String = ""
        Dim MyDataTable As New DataTable
        Dim i As Integer = 0
        Dim Mus_Kayit As String = ""
        Dim Kayit As String = ""
        Dim BAR_SIFIR As String = ""
        Dim My2DataTable As New DataTable
        Dim Sube_id As Integer = 0
        Dim fiyon As Integer = 0

        ' Same device lookup as in Gonder_Stok_NCR: the branch id comes from a_magaza and the
        ' price selector from a_fiyon, both taken from row 0.
        MySqlCmutcluyet = "Select a_magaza, a_fiyon"
        MySqlCmutcluyet = MySqlCmutcluyet & " FROM " & KUL.tfrm & "sys_cihaz"
        MySqlCmutcluyet = MySqlCmutcluyet & " WHERE(a_id = " & CID & ")"
        MyDataTable = SQL_TABLO(MySqlCmutcluyet, "T", False, False, False)
        Sube_id = NULN(MyDataTable, 0, "a_magaza")
        fiyon = NULN(MyDataTable, 0, "a_fiyon")
        FARE(Me, 1)
        ISLEM_X.Visible = True
        ' File numbers 1 and 2 are opened for output, replacing any earlier contents, and stay
        ' open until the FileClose calls at the end.
        FileOpen(1, Veri_Yolu + "urun.txt", OpenMode.Output, OpenAccess.Write)
        FileOpen(2, Veri_Yolu + "muadil.txt", OpenMode.Output, OpenAccess.Write)

        'STOK KAYITLARI
        For i = 0 To D_Stok.Rows.Count - 1


            ' Rows with an empty a_barkod are skipped before either line is built, so urun.txt and
            ' muadil.txt always get the same number of lines.
            If NULA(D_Stok, i, "a_barkod") <> "" Then

                'BARKOD 1
                Kayit = ""
                Mus_Kayit = ""

                BAR_SIFIR = ""

                ' Here the barcode gets a prefix: Bar_Tart_Ek for TERAZİ and Bar_Adet_Ek for
                ' ADETLİ. With a prefix of 27, a TERAZİ barcode 12345 becomes 2712345. Only TERAZİ
                ' sets BAR_SIFIR to T.
                If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Or NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then

                    If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Then
                        Mus_Kayit = Bar_Tart_Ek & NULA(D_Stok, i, "a_barkod")
                        BAR_SIFIR = "T"
                    End If

                    If NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then
                        Mus_Kayit = Bar_Adet_Ek & NULA(D_Stok, i, "a_barkod")
                        BAR_SIFIR = " "
                    End If

                Else

                    Mus_Kayit = NULA(D_Stok, i, "a_barkod")
                    BAR_SIFIR = " "
                End If

                ' Unlike Gonder_Stok_NCR, the barcode is left-aligned and space-padded to 30
                ' characters here.
                If Len(Mus_Kayit) < 30 Then
                    Mus_Kayit = Mus_Kayit & Space(30 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 30)
                End If


                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Stok, i, "a_adi")
                ' The name takes 40 characters and the unit 4 characters, both space-padded on the
                ' right or cut to width.
                If Len(Mus_Kayit) < 40 Then
                    Mus_Kayit = Mus_Kayit & Space(40 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 40)
                End If

                Mus_Kayit = ""
                Mus_Kayit = NULA(D_Stok, i, "a_birim")
                If Len(Mus_Kayit) < 4 Then
                    Mus_Kayit = Mus_Kayit & Space(4 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 4)
                End If

                ' This constant text is copied as it stands; its spacing fixes the column of every
                ' later field, so it must not be reformatted.
                Kayit = Kayit & "                                                                       0.00000   0.00000"

                ' Price selection matches Gonder_Stok_NCR: an ANA stock first uses row 0 of the
                ' branch's active price list, otherwise the column chosen by fiyon, with a_sfiyat
                ' for fiyon values outside 0 and 16 to 21.
                If NULA(D_Stok, i, "a_stokbirim") = "ANA" Then

                    MySqlCmutcluyet = "Select FDET.a_fiyat"
                    MySqlCmutcluyet = MySqlCmutcluyet & " FROM "
                    MySqlCmutcluyet = MySqlCmutcluyet & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                    MySqlCmutcluyet = MySqlCmutcluyet & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                    MySqlCmutcluyet = MySqlCmutcluyet & " WHERE     (FMAS.a_subeid = " & Sube_id & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, i, "a_id") & ")"
                    MySqlCmutcluyet = MySqlCmutcluyet & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "

                    My2DataTable = SQL_TABLO(MySqlCmutcluyet, "T", False, False, False)

                    If My2DataTable.Rows.Count = 0 Then

                        'SATIS FIYATI
                        Mus_Kayit = ""
                        Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                        Select Case fiyon
                            Case 0
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                            Case 16
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat1"), "######.#0")
                            Case 17
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat2"), "######.#0")
                            Case 18
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat3"), "######.#0")
                            Case 19
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat4"), "######.#0")
                            Case 20
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat5"), "######.#0")
                            Case 21
                                Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat6"), "######.#0")
                        End Select
                    Else

                        Mus_Kayit = ""
                        Mus_Kayit = Format(NULD(My2DataTable, 0, "a_fiyat"), "######.#0")
                    End If
                Else

                    Mus_Kayit = ""
                    Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                    Select Case fiyon
                        Case 0
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_sfiyat"), "######.#0")
                        Case 16
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat1"), "######.#0")
                        Case 17
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat2"), "######.#0")
                        Case 18
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat3"), "######.#0")
                        Case 19
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat4"), "######.#0")
                        Case 20
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat5"), "######.#0")
                        Case 21
                            Mus_Kayit = Format(NULD(D_Stok, i, "a_ofiyat6"), "######.#0")
                    End Select
                End If

                ' With both separators removed, the price is in hundredths. It is right-aligned
                ' with spaces, not zeros, in 12 characters, so 12.50 becomes 1250 preceded by 8
                ' spaces.
                Mus_Kayit = Mus_Kayit.Replace(".", "")
                Mus_Kayit = Mus_Kayit.Replace(",", "")

                '12 fiyat
                If Len(Mus_Kayit) < 12 Then
                    Mus_Kayit = New String(" ", 12 - Len(Mus_Kayit)) & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 12)
                End If

                ' Constant filler between the price field and the VAT department field.
                Kayit = Kayit & "           0           0           0           "

                'KDV KISMI
                MySqlCmutcluyet = "SELECT a_oran, a_kisim, a_ack "
                MySqlCmutcluyet = MySqlCmutcluyet & " FROM " & KUL.tfrm & "sys_kdvkisim"
                MySqlCmutcluyet = MySqlCmutcluyet & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, i, "a_sakdvor") & ""
                MySqlCmutcluyet = MySqlCmutcluyet & " ORDER BY a_oran"
                MyDataTable = SQL_TABLO(MySqlCmutcluyet, "T", False, False, False)

                Mus_Kayit = ""
                ' a_kisim from row 0 of the VAT lookup is zero-padded to 3 characters here, so 3
                ' becomes 003, where Gonder_Stok_NCR uses 2.
                Mus_Kayit = NULA(MyDataTable, 0, "a_kisim")
                If Len(Mus_Kayit) < 3 Then
                    Mus_Kayit = New String("0", 3 - Len(Mus_Kayit)) & Mus_Kayit
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 3)
                End If
                'KDV KISMI

                Kayit = Kayit & "         0         0         0         000000000000000000000990000000000          0                    000000000000000000001000100000000000           0           0" & BAR_SIFIR & " 00B00"
                ' The constant tail added just before this line contains BAR_SIFIR, so scale items
                ' and other items differ in that one character only.
                PrintLine(1, Kayit)
                'BARKOD 1

                'STOK KODU 1
                Kayit = ""
                Mus_Kayit = ""
                ' The muadil line is the stock code padded to 30 characters, followed by the same
                ' prefixed barcode padded to 30. The barcode is rebuilt below with the same rules
                ' as for urun.txt, so both places must change together.
                Mus_Kayit = NULA(D_Stok, i, "a_kod")
                If Len(Mus_Kayit) < 30 Then
                    Mus_Kayit = Mus_Kayit & Space(30 - Len(Mus_Kayit))
                    Kayit = Mus_Kayit
                Else
                    Kayit = Mid(Mus_Kayit, 1, 30)
                End If
                'STOK KODU 1


                Mus_Kayit = ""

                If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Or NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then

                    If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Then
                        Mus_Kayit = Bar_Tart_Ek & NULA(D_Stok, i, "a_barkod")
                    End If

                    If NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then
                        Mus_Kayit = Bar_Adet_Ek & NULA(D_Stok, i, "a_barkod")
                    End If

                Else
                    Mus_Kayit = NULA(D_Stok, i, "a_barkod")
                End If


                If Len(Mus_Kayit) < 30 Then
                    Mus_Kayit = Mus_Kayit & Space(30 - Len(Mus_Kayit))
                    Kayit = Kayit & Mus_Kayit
                Else
                    Kayit = Kayit & Mid(Mus_Kayit, 1, 30)
                End If

                ' Written to file number 2, muadil.txt.
                PrintLine(2, Kayit)

            End If
        Next
        'STOK AKTARISI


        FileClose(1)
        ' Both files are closed only after the whole stock loop, so a partial run leaves whatever
        ' lines were already written.
        FileClose(2)
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub


End Class
