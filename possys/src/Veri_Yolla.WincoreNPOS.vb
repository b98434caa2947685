' Exports the stock rows held in the form's D_Stok table to two fixed-width text files for a
' Wincore NPOS device. It first reads the device's store number and price-list selector from
' sys_cihaz by CID. It then walks D_Stok once and writes two lines per row: a product record to
' POOLPLU.DAT and a stock-code-to-barcode record to POOLCST.DAT. For each row it also queries the
' device's VAT section and, for "ANA" units, the store's active price list. The Finally block
' closes both files and resets the busy cursor and ISLEM_X, even when a row fails part way.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports eyaz
Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    '-------------------------[Wincore Npos] ----------------------
    Public Sub Gonder_Stok_WincoreNPOS(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)
        Dim F_Tablo As New DataTable : Dim A_sstr As String = "" : Dim SAYAC As Integer = 0
        Dim YENI_BARKOD As String = "" : Dim DOS_Satir As String = "" : Dim T_Tartimi As String = ""
        Dim DURUM_Tablo As New DataTable
        Dim SUBE_NO As Integer = 0
        Dim FIYON_NO As Integer = 0
        ' SUBE_NO chooses which store's price list is searched for "ANA" units, and FIYON_NO
        ' chooses which stock price column is used when no list price applies. Both come from the
        ' single device row matching CID.
        A_sstr = "Select a_magaza, a_fiyon"
        A_sstr = A_sstr & " FROM " & KUL.tfrm & "sys_cihaz"
        A_sstr = A_sstr & " WHERE(a_id = " & CID & ")"
        F_Tablo = SQL_TABLO(A_sstr, "T", False, False, False)
        SUBE_NO = NULN(F_Tablo, 0, "a_magaza")
        FIYON_NO = NULN(F_Tablo, 0, "a_fiyon")
        FARE(Me, 1)
        ISLEM_X.Visible = True

        Try
        ' OpenMode.Output recreates both files, so each call replaces the previous export.
        ' Veri_Yolu is joined to the file name directly and must already end with a path
        ' separator. File numbers 1 and 2 are the ones later used by PrintLine and FileClose.
        FileOpen(1, Veri_Yolu & "POOLPLU.DAT", OpenMode.Output, OpenAccess.Write)
        FileOpen(2, Veri_Yolu & "POOLCST.DAT", OpenMode.Output, OpenAccess.Write)
        For SAYAC = 0 To D_Stok.Rows.Count - 1
            DOS_Satir = ""
            YENI_BARKOD = ""
            T_Tartimi = ""
            ' Weighed ("TERAZİ") items get the Bar_Tart_Ek prefix and the "T" flag, and counted
            ' ("ADETLİ") items get Bar_Adet_Ek. Any other type uses the bare barcode. For example,
            ' prefix "27" and barcode "12345" give "2712345".
            If NULA(D_Stok, SAYAC, "a_bartip") = "TERAZİ" Or NULA(D_Stok, SAYAC, "a_bartip") = "ADETLİ" Then
                If NULA(D_Stok, SAYAC, "a_bartip") = "TERAZİ" Then
                    YENI_BARKOD = Bar_Tart_Ek & NULA(D_Stok, SAYAC, "a_barkod")
                    T_Tartimi = "T"
                End If
                If NULA(D_Stok, SAYAC, "a_bartip") = "ADETLİ" Then
                    YENI_BARKOD = Bar_Adet_Ek & NULA(D_Stok, SAYAC, "a_barkod")
                    T_Tartimi = " "
                End If
            Else
                YENI_BARKOD = NULA(D_Stok, SAYAC, "a_barkod")
                T_Tartimi = " "
            End If

            ' Every text field is right-padded with spaces or cut to its width, so each column
            ' starts at a fixed offset. Here the barcode is 20 characters.
            If Len(YENI_BARKOD) < 20 Then
                YENI_BARKOD = YENI_BARKOD & Space(20 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 20)
            End If

            ' The product name fills three consecutive fields of widths 30, 20 and 13. Each field
            ' is cut separately from the start of the name.
            YENI_BARKOD = "" : YENI_BARKOD = NULA(D_Stok, SAYAC, "a_adi")
            If Len(YENI_BARKOD) < 30 Then
                YENI_BARKOD = YENI_BARKOD & Space(30 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 30)
            End If
            YENI_BARKOD = "" : YENI_BARKOD = NULA(D_Stok, SAYAC, "a_adi")
            If Len(YENI_BARKOD) < 20 Then
                YENI_BARKOD = YENI_BARKOD & Space(20 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 20)
            End If
            YENI_BARKOD = "" : YENI_BARKOD = NULA(D_Stok, SAYAC, "a_adi")
            If Len(YENI_BARKOD) < 13 Then
                YENI_BARKOD = YENI_BARKOD & Space(13 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 13)
            End If
            ' The unit is stored in a 4-character field.
            YENI_BARKOD = "" : YENI_BARKOD = NULA(D_Stok, SAYAC, "a_birim")
            If Len(YENI_BARKOD) < 4 Then
                YENI_BARKOD = YENI_BARKOD & Space(4 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 4)
            End If
            'KDV
            A_sstr = "SELECT a_oran, a_kisim, a_ack "
            A_sstr = A_sstr & " FROM " & KUL.tfrm & "sys_kdvkisim"
            ' Finds the VAT section configured on this device for the row's VAT rate. The section
            ' is left-padded with zeros to two digits, so "3" becomes "03", and only the first two
            ' characters of a longer value are kept.
            A_sstr = A_sstr & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, SAYAC, "a_sakdvor") & ""
            A_sstr = A_sstr & " ORDER BY a_oran"
            F_Tablo = SQL_TABLO(A_sstr, "T", False, False, False)
            YENI_BARKOD = "" : YENI_BARKOD = NULA(F_Tablo, 0, "a_kisim")
            If Len(YENI_BARKOD) < 2 Then
                YENI_BARKOD = New String("0", 2 - Len(YENI_BARKOD)) & YENI_BARKOD
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 2)
            End If
            '----------------------------------------------------
            If NULA(D_Stok, SAYAC, "a_stokbirim") = "ANA" Then
                A_sstr = "Select FDET.a_fiyat"
                A_sstr = A_sstr & " FROM "
                A_sstr = A_sstr & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                A_sstr = A_sstr & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                A_sstr = A_sstr & " WHERE     (FMAS.a_subeid = " & SUBE_NO & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, SAYAC, "a_id") & ")"
                A_sstr = A_sstr & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                DURUM_Tablo = SQL_TABLO(A_sstr, "T", False, False, False)
                If DURUM_Tablo.Rows.Count = 0 Then
                    YENI_BARKOD = "" : YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_sfiyat"), "######.#0")
                    ' FIYON_NO 0 selects a_sfiyat and 16 to 21 select a_ofiyat1 to a_ofiyat6. Any
                    ' other value keeps the a_sfiyat default set just above.
                    Select Case FIYON_NO
                        Case 0
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_sfiyat"), "######.#0")
                        Case 16
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat1"), "######.#0")
                        Case 17
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat2"), "######.#0")
                        Case 18
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat3"), "######.#0")
                        Case 19
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat4"), "######.#0")
                        Case 20
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat5"), "######.#0")
                        Case 21
                            YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat6"), "######.#0")
                    End Select
                Else
                    YENI_BARKOD = "" : YENI_BARKOD = Format(NULD(DURUM_Tablo, 0, "a_fiyat"), "######.#0")
                End If
            Else
                YENI_BARKOD = "" : YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_sfiyat"), "######.#0")
                Select Case FIYON_NO
                    Case 0
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_sfiyat"), "######.#0")
                    Case 16
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat1"), "######.#0")
                    Case 17
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat2"), "######.#0")
                    Case 18
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat3"), "######.#0")
                    Case 19
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat4"), "######.#0")
                    Case 20
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat5"), "######.#0")
                    Case 21
                        YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_ofiyat6"), "######.#0")
                End Select
            End If

            ' The two-decimal text is turned into an integer count of hundredths by stripping both
            ' separators, which covers either culture's decimal mark. For example, 12.5 formats as
            ' "12.50", becomes "1250" and is right-aligned in 10 characters.
            YENI_BARKOD = YENI_BARKOD.Replace(".", "")
            YENI_BARKOD = YENI_BARKOD.Replace(",", "")
            If Len(YENI_BARKOD) < 10 Then
                YENI_BARKOD = New String(" ", 10 - Len(YENI_BARKOD)) & YENI_BARKOD
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 10)
            End If

            ' Three one-character flags follow: "1" for weighed items, a constant "1", and "1"
            ' when the VAT rate is above zero.
            If T_Tartimi = "T" Then
                DOS_Satir = DOS_Satir & "1"
            Else
                DOS_Satir = DOS_Satir & "0"
            End If
            DOS_Satir = DOS_Satir & "1"
            If NULN(D_Stok, SAYAC, "a_sakdvor") > 0 Then
                DOS_Satir = DOS_Satir & "1"
            Else
                DOS_Satir = DOS_Satir & "0"
            End If
            YENI_BARKOD = ""
            ' The next fields are fixed filler: a 27-space block and seven 5-space blocks, each
            ' followed by "0".
            DOS_Satir = DOS_Satir & Space(27) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            DOS_Satir = DOS_Satir & Space(5) & "0"
            ' The discount keeps its decimal mark and is right-aligned to 5 characters, so 5
            ' becomes " 5.00". Longer values keep only their first five characters, which turns
            ' 100 into "100.0".
            YENI_BARKOD = "" : YENI_BARKOD = Format(NULD(D_Stok, SAYAC, "a_sisk"), "##0.#0")
            If Len(YENI_BARKOD) < 5 Then
                YENI_BARKOD = New String(" ", 5 - Len(YENI_BARKOD)) & YENI_BARKOD
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 5)
            End If
            DOS_Satir = DOS_Satir & Space(5) & "00" & Space(23)
            ' The product line is passed through TURK before it is written to POOLPLU.DAT.
            PrintLine(1, TURK(DOS_Satir, 1))
            DOS_Satir = ""
            ' The second file's line starts fresh with the stock code in 20 characters. It is
            ' followed by the same prefixed barcode built above.
            YENI_BARKOD = "" : YENI_BARKOD = NULA(D_Stok, SAYAC, "a_kod")
            If Len(YENI_BARKOD) < 20 Then
                YENI_BARKOD = YENI_BARKOD & Space(20 - Len(YENI_BARKOD))
                DOS_Satir = YENI_BARKOD
            Else
                DOS_Satir = Mid(YENI_BARKOD, 1, 20)
            End If

            YENI_BARKOD = "" : T_Tartimi = ""
            If NULA(D_Stok, SAYAC, "a_bartip") = "TERAZİ" Or NULA(D_Stok, SAYAC, "a_bartip") = "ADETLİ" Then
                If NULA(D_Stok, SAYAC, "a_bartip") = "TERAZİ" Then
                    YENI_BARKOD = Bar_Tart_Ek & NULA(D_Stok, SAYAC, "a_barkod")
                    T_Tartimi = "T"
                End If
                If NULA(D_Stok, SAYAC, "a_bartip") = "ADETLİ" Then
                    YENI_BARKOD = Bar_Adet_Ek & NULA(D_Stok, SAYAC, "a_barkod")
                    T_Tartimi = " "
                End If
            Else
                YENI_BARKOD = NULA(D_Stok, SAYAC, "a_barkod")
                T_Tartimi = " "
            End If

            If Len(YENI_BARKOD) < 20 Then
                YENI_BARKOD = YENI_BARKOD & Space(20 - Len(YENI_BARKOD))
                DOS_Satir = DOS_Satir & YENI_BARKOD
            Else
                DOS_Satir = DOS_Satir & Mid(YENI_BARKOD, 1, 20)
            End If
            ' The cross-reference line ends with "00" and six spaces before it is written to
            ' POOLCST.DAT.
            DOS_Satir = DOS_Satir & "00" & Space(6)
            PrintLine(2, TURK(DOS_Satir, 1))
        Next SAYAC
        Finally
        ' Both files are closed and the UI indicators are restored whether the loop finishes or
        ' throws.
        FileClose(1) : FileClose(2)
        FARE(Me, 0)
        ISLEM_X.Visible = False
        End Try

    End Sub

End Class
