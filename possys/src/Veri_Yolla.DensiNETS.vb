' Exports the stock rows in D_Stok to an Excel workbook in the DensiNETS PLU layout, one sheet row
' per stock item that has a PLU code. The device row chosen by CID supplies the store, the price
' option and the output file name. The workbook is built through late-bound Excel automation: a
' fixed header row first, then one data row per qualifying item. Main-unit items take their price
' from the store's active price list, and other items take it from a stock price column picked by
' the price option. The Finally block shuts Excel down whether or not writing succeeds.
Imports eyaz

Partial Public Class Veri_Yolla
    Inherits Form

    ''' <summary>
    ''' Veri_Yolu is joined directly to the file name, so it must already end with a path separator.
    ''' CID picks the sys_cihaz row that configures the export.
    ''' </summary>
    Public Sub Gonder_Stok_DensiNETS(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)
        Dim Komut As String = ""
        Dim OLEBAG_Str As String = ""
        Dim D_CHK As New DataTable
        Dim D_BUL As New DataTable
        Dim a_bar As String = ""
        Dim a_kod As String = ""
        Dim a_adi As String = ""
        Dim a_fiyat As Double = 0
        Dim O_FIYAT As Long = 0
        Dim GRPCS As String = ""
        Dim OBJ As Long = 0
        Dim KOMN As String = ""
        Dim SONO As String = ""
        Dim BAR_TURU As String = ""
        Dim D_FIYAT As New DataTable

        Dim MAGAZA As Integer = 0
        Dim FIYON As Integer = 0

        ' a_magaza picks the store's price list, a_fiyon picks the price column, and a_cklas gives
        ' the output file name.
        Komut = "Select a_magaza, a_fiyon, a_cklas"
        Komut &= " FROM " & KUL.tfrm & "sys_cihaz"
        Komut &= " WHERE(a_id = " & CID & ")"
        D_CHK = SQL_TABLO(Komut, "T", False, False, False)
        MAGAZA = NULN(D_CHK, 0, "a_magaza")
        FIYON = NULN(D_CHK, 0, "a_fiyon")               '0=standart fiyat       16-21 opsiyonel
        SONO = NULA(D_CHK, 0, "a_cklas")
        If Trim(SONO) = "" Then SONO = "DensiNETS.xls"
        ' The old export is deleted first, and any error, such as the file not existing yet, is
        ' swallowed so a first run still proceeds.
        Try
            Kill(Veri_Yolu & SONO)
        Catch ex As Exception
        End Try
        FARE(Me, 1)
        OLEBAG_Str = "Provider=Microsoft.Jet.OleDb.4.0;"
        OLEBAG_Str &= "data source=" & Veri_Yolu & SONO & ";"
        OLEBAG_Str &= "Extended Properties=Excel 8.0;"
        ' Excel is created late-bound, so every member call on app, excelBook and excelSheet is
        ' resolved at run time.
        Dim app = CreateObject("Excel.Application")
        Try
        Dim excelBook = app.Workbooks.Add()
        Dim excelSheet = excelBook.Worksheets(1)
        excelSheet.Name = "sheet1"
        ' Row 1 holds the header for columns A to V, and data rows start at row 2.
        excelSheet.Range("A1").Value = "Selected"
        excelSheet.Range("B1").Value = "Depart No."
        excelSheet.Range("C1").Value = "PLU No."
        excelSheet.Range("D1").Value = "PLU Type"
        excelSheet.Range("E1").Value = "Commodity-1"
        excelSheet.Range("F1").Value = "Commodity-2"
        excelSheet.Range("G1").Value = "Group Code"
        excelSheet.Range("H1").Value = "Item Code"
        excelSheet.Range("I1").Value = "Unit Price"
        excelSheet.Range("J1").Value = "Valid Day"
        excelSheet.Range("K1").Value = "Tare"
        excelSheet.Range("L1").Value = "Barcode No."
        excelSheet.Range("M1").Value = "Text-1"
        excelSheet.Range("N1").Value = "Text-2"
        excelSheet.Range("O1").Value = "Text-3"
        excelSheet.Range("P1").Value = "Text-4"
        excelSheet.Range("Q1").Value = "Text-5"
        excelSheet.Range("R1").Value = "Text-6"
        excelSheet.Range("S1").Value = "Text-7"
        excelSheet.Range("T1").Value = "Text-8"
        excelSheet.Range("U1").Value = "Text-9"
        excelSheet.Range("V1").Value = "Text-10"

        ' INC is the next sheet row to write and only advances when a row is written, so skipped
        ' items leave no blank rows.
        Dim INC As Long = 2
        For VT As Integer = 0 To D_Stok.Rows.Count - 1
            ' PLU type is "2" for ADETLİ items and "1" for TERAZİ or any other value.
            KOMN = "1"
            If NULA(D_Stok, VT, "a_bartip") = "TERAZİ" Then KOMN = "1"
            If NULA(D_Stok, VT, "a_bartip") = "ADETLİ" Then KOMN = "2"
            a_bar = "0"
            ' Because a_bar is always "0" here, the test reduces to a nonzero a_id and a non-empty
            ' a_tplu, so items without a PLU code are not exported.
            If NULN(D_Stok, VT, "a_id") <> 0 And NULA(D_Stok, VT, "a_tplu") <> "" And a_bar <> "" Then
                a_adi = NULA(D_Stok, VT, "a_adi")
                a_adi = TURK(a_adi, 0)
                ' Only main-unit (ANA) items consult the price list, and other units go straight
                ' to the stock price columns.
                If NULA(D_Stok, VT, "a_stokbirim") = "ANA" Then
                    Komut = "Select FDET.a_fiyat"
                    Komut &= " FROM "
                    Komut &= " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                    Komut &= " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                    ' The list must be active, belong to this store, and have an empty a_hgrp and
                    ' a_c_id 0. If several detail rows match, the first one returned wins.
                    Komut &= " WHERE     (FMAS.a_subeid = " & MAGAZA & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, VT, "a_id") & ")"
                    Komut &= " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                    D_FIYAT = SQL_TABLO(Komut, "T", False, False, False)
                    ' If no price-list row exists, the price falls back to the same FIYON column
                    ' choice used for non-main units.
                    If D_FIYAT.Rows.Count = 0 Then
                        a_fiyat = NULD(D_Stok, VT, "a_sfiyat")
                        ' FIYON 0 uses a_sfiyat, and 16 to 21 use a_ofiyat1 to a_ofiyat6 (for
                        ' example, 18 gives a_ofiyat3). Any other value keeps the a_sfiyat set
                        ' just above.
                        Select Case FIYON
                            Case 0
                                a_fiyat = NULD(D_Stok, VT, "a_sfiyat")              '0=standart fiyat
                            Case 16
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat1")
                            Case 17
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat2")
                            Case 18
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat3")
                            Case 19
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat4")
                            Case 20
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat5")
                            Case 21
                                a_fiyat = NULD(D_Stok, VT, "a_ofiyat6")     '16-21 opsiyonel
                        End Select
                    Else
                        a_fiyat = NULD(D_FIYAT, 0, "a_fiyat")
                    End If
                Else
                    ' a_sfiyat is set first so that an unlisted FIYON value still yields the
                    ' standard price.
                    a_fiyat = NULD(D_Stok, VT, "a_sfiyat")              '0=standart fiyat
                    Select Case FIYON
                        Case 0
                            a_fiyat = NULD(D_Stok, VT, "a_sfiyat")              '0=standart fiyat
                        Case 16
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat1")
                        Case 17
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat2")
                        Case 18
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat3")
                        Case 19
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat4")
                        Case 20
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat5")
                        Case 21
                            a_fiyat = NULD(D_Stok, VT, "a_ofiyat6")     '16-21 opsiyonel
                    End Select
                End If
                ' The price is written in hundredths as a whole number. Assigning the Double to a
                ' Long rounds it, so 7.50 becomes 750.
                O_FIYAT = a_fiyat * 100
                BAR_TURU = NULA(D_Stok, VT, "a_stokbirim")
                ' ANA uses a_tplu as it is, while BR1, BR2 and BR3 prefix it with "2", "3" and
                ' "4". For example, a_tplu "123" under BR2 gives "3123". Any other unit leaves
                ' a_kod as the last written row set it, or empty for the first row.
                Select Case BAR_TURU
                    Case "ANA"
                        If NULA(D_Stok, VT, "a_tplu") = "" Then
                            a_kod = CType(10000 + VT, String)
                            If Len(a_kod) < 6 Then a_kod = New String("0"c, 6 - Len(a_kod)) & a_kod
                        Else
                            a_kod = NULA(D_Stok, VT, "a_tplu")
                        End If
                    Case "BR1"
                        If NULA(D_Stok, VT, "a_tplu") = "" Then
                            a_kod = CType(10000 + VT, String)
                            If Len(a_kod) < 6 Then a_kod = New String("0"c, 5 - Len(a_kod)) & "2" & a_kod
                        Else
                            a_kod = "2" & NULA(D_Stok, VT, "a_tplu")
                        End If
                    Case "BR2"
                        If NULA(D_Stok, VT, "a_tplu") = "" Then
                            a_kod = CType(10000 + VT, String)
                            If Len(a_kod) < 6 Then a_kod = New String("0"c, 5 - Len(a_kod)) & "3" & a_kod
                        Else
                            a_kod = "3" & NULA(D_Stok, VT, "a_tplu")
                        End If
                    Case "BR3"
                        If NULA(D_Stok, VT, "a_tplu") = "" Then
                            a_kod = CType(10000 + VT, String)
                            If Len(a_kod) < 6 Then a_kod = New String("0"c, 5 - Len(a_kod)) & "4" & a_kod
                        Else
                            a_kod = "4" & NULA(D_Stok, VT, "a_tplu")
                        End If
                End Select
                ' Columns C and H both receive the PLU code. Selected, department and group are
                ' fixed at 1, and valid day and tare are 0.
                excelSheet.Range("A" & CType(INC, String) & "").Value = "1"                 'Selected
                excelSheet.Range("B" & CType(INC, String) & "").Value = "1"                 'Depart no
                excelSheet.Range("C" & CType(INC, String) & "").Value = a_kod
                excelSheet.Range("D" & CType(INC, String) & "").Value = KOMN
                ' The commodity name is cut to its first 28 characters after TURK processing.
                excelSheet.Range("E" & CType(INC, String) & "").Value = Mid(a_adi, 1, 28)
                excelSheet.Range("F" & CType(INC, String) & "").Value = ""
                excelSheet.Range("G" & CType(INC, String) & "").Value = "1"                 'group code
                excelSheet.Range("H" & CType(INC, String) & "").Value = a_kod
                excelSheet.Range("I" & CType(INC, String) & "").Value = O_FIYAT
                excelSheet.Range("J" & CType(INC, String) & "").Value = "0"
                excelSheet.Range("K" & CType(INC, String) & "").Value = "0"
                excelSheet.Range("L" & CType(INC, String) & "").Value = a_bar
                excelSheet.Range("M" & CType(INC, String) & "").Value = ""
                excelSheet.Range("N" & CType(INC, String) & "").Value = ""
                excelSheet.Range("O" & CType(INC, String) & "").Value = ""
                excelSheet.Range("P" & CType(INC, String) & "").Value = ""
                excelSheet.Range("Q" & CType(INC, String) & "").Value = ""
                excelSheet.Range("R" & CType(INC, String) & "").Value = ""
                excelSheet.Range("S" & CType(INC, String) & "").Value = ""
                excelSheet.Range("T" & CType(INC, String) & "").Value = ""
                excelSheet.Range("U" & CType(INC, String) & "").Value = ""
                excelSheet.Range("V" & CType(INC, String) & "").Value = ""
                INC += 1
            End If
        Next
        ' FARE is called with 0 before saving as well as in Finally, so it is reset even if SaveAs
        ' fails.
        FARE(Me, 0)
        ' 56 is Excel's file-format code for the 97–2003 .xls workbook, which matches the default
        ' .xls name.
        excelBook.SaveAs(Veri_Yolu & SONO, 56)
        excelSheet = Nothing
        excelBook = Nothing
        Finally
        ' Finally runs on both success and error, and exceptions from the writing steps still
        ' reach the caller after cleanup.
        FARE(Me, 0)
        ' Quitting Excel, dropping the reference and forcing a collection lets the COM objects be
        ' released, so the Excel process does not stay running.
        app.Quit()
        app = Nothing
        GC.Collect()
        End Try
    End Sub
End Class
