' Exports stock rows held by the form into fixed-width text files in the folder Veri_Yolu, which
' is joined directly to each file name and so needs its trailing separator. The first method
' writes one file of weighed or counted items that carry a valid prefixed barcode. The second
' writes three files: items from genel.D_Stok, a PLU index from genel.D_Stok_Plu and a barcode
' index from genel.D_Stok_Barkod. Both read the device row CID from sys_cihaz for its store and
' price option, then price each item from the store's active price list before falling back to a
' stock price column. Both use VB file number 1, so they must not run while another FileOpen(1) is
' open.
Imports System.Windows.Forms
Imports eyaz.eyazdll4
Imports DevExpress.XtraEditors
Imports System.Data
Imports EyazWorks

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one line per qualifying D_Stok row into the file named by the device's a_cklas. The
    ''' device name's first character picks between two line layouts.
    ''' </summary>
    Sub Gonder_Stok_Ishida(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)
        Dim indis As Long = 0
        Dim SA_Nu As String = ""
        Dim SA_Ad As String = ""
        Dim SA_PLU As String = ""
        Dim SA_FIYAT As String = ""
        ' Constant tail of the wide layout; it is reset for each row before use.
        Dim SA_MIN As String = "0100001"
        Dim YAZI As String = ""
        Dim SA_BARKOD As String = ""
        Dim Sql_Kom As String = ""
        Dim TB As New DataTable
        Dim ISIDAPLU As String = ""
        Dim YAZI_SEC As String = ""
        Dim TBFIY As New DataTable

        Dim MagID As Integer = 0
        Dim FiyatonID As Integer = 0
        Sql_Kom = "Select a_magaza, a_fiyon, a_cklas, a_adi"
        Sql_Kom = Sql_Kom & " FROM " & KUL.tfrm & "sys_cihaz"
        Sql_Kom = Sql_Kom & " WHERE(a_id = " & CID & ")"
        TB = SQL_TABLO(Sql_Kom, "T", False, False, False)
        MagID = NULN(TB, 0, "a_magaza")
        FiyatonID = NULN(TB, 0, "a_fiyon")
        ISIDAPLU = NULA(TB, 0, "a_cklas")
        ' An "_" here selects the short layout at the end of the loop, and any other character
        ' selects the wide one.
        YAZI_SEC = Mid(NULA(TB, 0, "a_adi"), 1, 1)
        If Trim(ISIDAPLU) = "" Then
            ISIDAPLU = "ISIDAPLU.TXT"
        End If

        ' Any error from the delete, including a missing file, is ignored so that the export still
        ' goes ahead.
        Try
            Kill(Veri_Yolu & ISIDAPLU)
        Catch ex As Exception

        End Try

        Try
            ' If the file cannot be created, the user is told and the method returns before the
            ' cursor is changed.
            FileOpen(1, Veri_Yolu & ISIDAPLU, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(Veri_Yolu & ISIDAPLU & " dosyası oluşturulamadı", Title:="Hata")
            Exit Sub
        End Try

        Try
            ' An empty D_Stok gives -1, so the loop is skipped and an empty file is left. If
            ' reading the count throws, the file is closed and the method returns.
            indis = (D_Stok.Rows.Count - 1)
        Catch ex As Exception
            FileClose(1)
            Exit Sub
        End Try

        ' Paired with FARE(Me, 0) after the file is closed.
        FARE(Me, 1)

        For I = 0 To indis

            ' Only TERAZİ and ADETLİ rows get a barcode, built from the matching prefix argument
            ' plus a_barkod. Every other type gets "", which excludes the row.
            If NULA(D_Stok, I, "a_bartip") = "TERAZİ" Or NULA(D_Stok, I, "a_bartip") = "ADETLİ" Then
                If NULA(D_Stok, I, "a_bartip") = "TERAZİ" Then
                    SA_BARKOD = Bar_Tart_Ek & NULA(D_Stok, I, "a_barkod")
                End If
                If NULA(D_Stok, I, "a_bartip") = "ADETLİ" Then
                    SA_BARKOD = Bar_Adet_Ek & NULA(D_Stok, I, "a_barkod")
                End If
            Else
                SA_BARKOD = ""
            End If
            ' A barcode is kept only if it is exactly 7 characters and starts with 25 to 29. For
            ' example, prefix "27" plus "12345" gives "2712345", which is kept, while "2012345" or
            ' "271234" is cleared.
            If Len(SA_BARKOD) <> 7 Then SA_BARKOD = ""
            If SA_BARKOD <> "" Then
                If Mid(SA_BARKOD, 1, 2) = "25" Or Mid(SA_BARKOD, 1, 2) = "26" Or Mid(SA_BARKOD, 1, 2) = "27" Or Mid(SA_BARKOD, 1, 2) = "28" Or Mid(SA_BARKOD, 1, 2) = "29" Then
                    SA_BARKOD = SA_BARKOD
                Else
                    SA_BARKOD = ""
                End If
            End If
            ' A row is written only if it has a non-zero id, a PLU code and a barcode that
            ' survived the checks above.
            If NULN(D_Stok, I, "a_id") <> 0 And NULA(D_Stok, I, "a_tplu") <> "" And SA_BARKOD <> "" Then
                SA_Nu = "" : SA_Ad = ""
                SA_PLU = ""
                SA_FIYAT = ""
                SA_MIN = "0100001"
                SA_Nu = SA_BARKOD
                ' Wide layout field widths in order: barcode 7, name 25, PLU 7, price 7, then the
                ' 7-character SA_MIN.
                SA_Nu = Yasla(SA_Nu, 7, "SOL")
                SA_Ad = Yasla(NULA(D_Stok, I, "a_adi"), 25, "SOL")
                SA_PLU = Yasla(NULA(D_Stok, I, "a_tplu"), 7, "SOL")

                ' For ANA-unit items, an active ('A') price list for the device's store with empty
                ' a_hgrp and a_c_id 0 takes priority, and its first matching row is used. When no
                ' row matches, or the unit is not ANA, the device's FiyatonID picks the column: 0
                ' selects a_sfiyat and 16 to 21 select a_ofiyat1 to a_ofiyat6.
                If NULA(D_Stok, I, "a_stokbirim") = "ANA" Then
                    Sql_Kom = "Select FDET.a_fiyat"
                    Sql_Kom = Sql_Kom & " FROM "
                    Sql_Kom = Sql_Kom & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                    Sql_Kom = Sql_Kom & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                    Sql_Kom = Sql_Kom & " WHERE     (FMAS.a_subeid = " & MagID & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, I, "a_id") & ")"
                    Sql_Kom = Sql_Kom & " AND FMAS.a_hgrp='' AND FMAS.a_c_id=0"
                    TBFIY = SQL_TABLO(Sql_Kom, "T", False, False, False)

                    If TBFIY.Rows.Count = 0 Then
                        ' This preset gives a_sfiyat to any FiyatonID outside the cases below.
                        SA_FIYAT = Format(NULD(D_Stok, I, "a_sfiyat"), "###.00")
                        Select Case FiyatonID
                            Case 0
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_sfiyat"), "###.00")
                            Case 16
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat1"), "###.00")
                            Case 17
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat2"), "###.00")
                            Case 18
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat3"), "###.00")
                            Case 19
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat4"), "###.00")
                            Case 20
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat5"), "###.00")
                            Case 21
                                SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat6"), "###.00")
                        End Select
                    Else
                        SA_FIYAT = Format(NULD(TBFIY, 0, "a_fiyat"), "###.00")
                    End If
                Else
                    SA_FIYAT = Format(NULD(D_Stok, I, "a_sfiyat"), "###.00")
                    Select Case FiyatonID
                        Case 0
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_sfiyat"), "###.00")
                        Case 16
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat1"), "###.00")
                        Case 17
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat2"), "###.00")
                        Case 18
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat3"), "###.00")
                        Case 19
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat4"), "###.00")
                        Case 20
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat5"), "###.00")
                        Case 21
                            SA_FIYAT = Format(NULD(D_Stok, I, "a_ofiyat6"), "###.00")
                    End Select
                End If

                ' Removing the dot from the two-decimal text leaves the price in hundredths. For
                ' example, 12.5 formats as "12.50" and becomes "1250", and 0.75 formats as ".75"
                ' and becomes "75".
                SA_FIYAT = SA_FIYAT.Replace(".", "")
                SA_FIYAT = Yasla(SA_FIYAT, 7, "SAG")

                If YAZI_SEC <> "_" Then
                    YAZI = SA_Nu & SA_Ad & SA_PLU & SA_FIYAT & SA_MIN
                Else
                    ' Short layout: "0", the first three characters of the padded PLU, barcode,
                    ' name, then the price refitted to width 4 and trimmed.
                    SA_FIYAT = Trim(SA_FIYAT)
                    SA_FIYAT = Yasla(SA_FIYAT, 4, "SAG")
                    YAZI = "0" & Mid(SA_PLU, 1, 3) & SA_Nu & SA_Ad & Trim(SA_FIYAT)
                End If
                ' The whole line passes through TURK with mode 0 before writing; the item file in
                ' the other method uses mode 1.
                YAZI = TURK(YAZI, 0)

                PrintLine(1, YAZI)
            End If
        Next

        FileClose(1)

        FARE(Me, 0)
    End Sub

    ''' <summary>
    ''' Writes URUN.DAT (file 1), BARKOD.IDX (file 2) and PLUNO.IDX (file 3), each opened for Output
    ''' so existing contents are replaced. The device row supplies only the store and price option
    ''' here.
    ''' </summary>
    Sub Gonder_Stok_EPOS4000(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Long)
        Dim TBCIHAZ As New DataTable
        Dim Sql_Kom As String = ""
        Dim I As Integer = 0
        Dim SA_Sid As String = ""
        Dim SA_KDV As String = ""
        Dim YAZI As String = ""
        Dim Barkod_Tur As String = ""
        Dim TBFIY As New DataTable
        Dim MagID As Integer = 0
        Dim FiyatonID As Integer = 0

        Sql_Kom = "Select a_magaza, a_fiyon"
        Sql_Kom = Sql_Kom & " FROM " & KUL.tfrm & "sys_cihaz"
        Sql_Kom = Sql_Kom & " WHERE(a_id = " & CID & ")"
        TBCIHAZ = SQL_TABLO(Sql_Kom, "T", False, False, False)
        MagID = NULN(TBCIHAZ, 0, "a_magaza")
        FiyatonID = NULN(TBCIHAZ, 0, "a_fiyon")

        FARE(Me, 1)
        ' The indicator is hidden again in the Finally block.
        ISLEM_X.Visible = True

        ' Finally closes all three files and restores the cursor and indicator even when a query
        ' or write throws. With no Catch, the exception still reaches the caller.
        Try
        FileOpen(1, Veri_Yolu & "URUN.DAT", OpenMode.Output, OpenAccess.Write)

        FileOpen(2, Veri_Yolu & "BARKOD.IDX", OpenMode.Output, OpenAccess.Write)
        FileOpen(3, Veri_Yolu & "PLUNO.IDX", OpenMode.Output, OpenAccess.Write)

        ' Item line layout: "1", 6-digit a_sid, 20-character barcode, 20-character name, 9-digit
        ' price, 2-digit department, 4-character unit, E/H flag and "000000", giving 69
        ' characters. SA_KDV serves as scratch for every field. For example, a_sid "42" becomes
        ' "1000042".
        For I = 0 To genel.D_Stok.Rows.Count - 1
            YAZI = "" : SA_Sid = ""
            SA_Sid = NULA(genel.D_Stok, I, "a_sid")
            If Len(SA_Sid) < 6 Then
                SA_Sid = New String("0"c, 6 - Len(SA_Sid)) & SA_Sid
                YAZI = "1" & SA_Sid
            Else
                YAZI = "1" & Mid(SA_Sid, 1, 6)
            End If

            SA_KDV = ""
            Barkod_Tur = ""
            ' Weighed and counted items get their prefix added to the barcode, and any other type
            ' keeps the raw a_barkod. Barkod_Tur records the type for the flag written near the
            ' end of the line.
            If NULA(genel.D_Stok, I, "a_bartip") = "TERAZİ" Or NULA(genel.D_Stok, I, "a_bartip") = "ADETLİ" Then
                If NULA(genel.D_Stok, I, "a_bartip") = "TERAZİ" Then
                    SA_KDV = Bar_Tart_Ek & NULA(genel.D_Stok, I, "a_barkod")
                    Barkod_Tur = "T"
                End If
                If NULA(genel.D_Stok, I, "a_bartip") = "ADETLİ" Then
                    SA_KDV = Bar_Adet_Ek & NULA(genel.D_Stok, I, "a_barkod")
                    Barkod_Tur = "A"
                End If
            Else
                SA_KDV = NULA(genel.D_Stok, I, "a_barkod")
                Barkod_Tur = " "
            End If

            ' Text fields are padded with spaces on the right, or cut to their width.
            If Len(SA_KDV) < 20 Then
                SA_KDV = SA_KDV & New String(" "c, 20 - Len(SA_KDV))
                YAZI = YAZI & SA_KDV
            Else
                YAZI = YAZI & Mid(SA_KDV, 1, 20)
            End If

            SA_KDV = ""
            SA_KDV = NULA(genel.D_Stok, I, "a_adi")
            If Len(SA_KDV) < 20 Then
                SA_KDV = SA_KDV & New String(" "c, 20 - Len(SA_KDV))
                YAZI = YAZI & SA_KDV
            Else
                YAZI = YAZI & Mid(SA_KDV, 1, 20)
            End If

            ' fiyat 
            If NULA(genel.D_Stok, I, "a_stokbirim") = "ANA" Then
                Sql_Kom = "Select FDET.a_fiyat"
                Sql_Kom = Sql_Kom & " FROM "
                Sql_Kom = Sql_Kom & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                Sql_Kom = Sql_Kom & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                Sql_Kom = Sql_Kom & " WHERE     (FMAS.a_subeid = " & MagID & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(genel.D_Stok, I, "a_id") & ")"
                Sql_Kom = Sql_Kom & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                TBFIY = SQL_TABLO(Sql_Kom, "T", False, False, False)

                If TBFIY.Rows.Count = 0 Then
                    SA_KDV = ""
                    ' Price times 100 is stored as text, then Val, Int and Str turn it back into
                    ' whole hundredths with any fraction dropped. For example, 12.345 gives
                    ' 1234.5, which becomes "1234".
                    SA_KDV = NULD(genel.D_Stok, I, "a_sfiyat") * 100
                    Select Case FiyatonID
                        Case 0
                            SA_KDV = NULD(genel.D_Stok, I, "a_sfiyat") * 100
                        Case 16
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat1") * 100
                        Case 17
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat2") * 100
                        Case 18
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat3") * 100
                        Case 19
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat4") * 100
                        Case 20
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat5") * 100
                        Case 21
                            SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat6") * 100
                    End Select
                    SA_KDV = Trim(Str(Int(Val(SA_KDV))))
                Else
                    SA_KDV = ""
                    SA_KDV = NULD(TBFIY, 0, "a_fiyat") * 100
                    SA_KDV = Trim(Str(Int(Val(SA_KDV))))
                End If
            Else
                SA_KDV = ""
                SA_KDV = NULD(genel.D_Stok, I, "a_sfiyat") * 100
                Select Case FiyatonID
                    Case 0
                        SA_KDV = NULD(genel.D_Stok, I, "a_sfiyat") * 100
                    Case 16
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat1") * 100
                    Case 17
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat2") * 100
                    Case 18
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat3") * 100
                    Case 19
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat4") * 100
                    Case 20
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat5") * 100
                    Case 21
                        SA_KDV = NULD(genel.D_Stok, I, "a_ofiyat6") * 100
                End Select
                SA_KDV = Trim(Str(Int(Val(SA_KDV))))
            End If

            ' The price is zero-padded on the left to 9 digits, so "1250" becomes "000001250".
            ' Longer values keep only their first 9 characters.
            If Len(SA_KDV) < 9 Then
                SA_KDV = New String("0"c, 9 - Len(SA_KDV)) & SA_KDV
                YAZI = YAZI & SA_KDV
            Else
                YAZI = YAZI & Mid(SA_KDV, 1, 9)
            End If

            ' kdv oran
            Sql_Kom = "SELECT a_oran, a_kisim, a_ack "
            ' Looks up this device's department for the item's tax rate a_sakdvor and uses the
            ' first row's a_kisim. TBCIHAZ is reused, which is harmless because the device values
            ' were already read. For example, "3" becomes "03".
            Sql_Kom = Sql_Kom & " FROM " & KUL.tfrm & "sys_kdvkisim"
            Sql_Kom = Sql_Kom & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(genel.D_Stok, I, "a_sakdvor") & ""
            Sql_Kom = Sql_Kom & " ORDER BY a_oran"
            TBCIHAZ = SQL_TABLO(Sql_Kom, "T", False, False, False)

            SA_KDV = ""
            SA_KDV = NULA(TBCIHAZ, 0, "a_kisim")
            If Len(SA_KDV) < 2 Then
                SA_KDV = New String("0"c, 2 - Len(SA_KDV)) & SA_KDV
                YAZI = YAZI & SA_KDV
            Else
                YAZI = YAZI & Mid(SA_KDV, 1, 2)
            End If

            SA_KDV = ""
            SA_KDV = NULA(genel.D_Stok, I, "a_birim")
            If Len(SA_KDV) < 4 Then
                SA_KDV = SA_KDV & New String(" "c, 4 - Len(SA_KDV))
                YAZI = YAZI & SA_KDV
            Else
                YAZI = YAZI & Mid(SA_KDV, 1, 4)
            End If

            ' Only TERAZİ items get "E"; ADETLİ and all other items get "H".
            If Barkod_Tur = "T" Then YAZI = YAZI & "E" Else YAZI = YAZI & "H"

            YAZI = YAZI & "000000"

            PrintLine(1, TURK(YAZI, 1))
        Next

        ' PLU index line: 6-digit a_id followed by 6-digit a_sira, 12 characters, written without
        ' TURK.
        For I = 0 To genel.D_Stok_Plu.Rows.Count - 1

            YAZI = "" : SA_Sid = ""
            SA_Sid = NULA(genel.D_Stok_Plu, I, "a_id")
            If Len(SA_Sid) < 6 Then
                SA_Sid = New String("0"c, 6 - Len(SA_Sid)) & SA_Sid
                YAZI = SA_Sid
            Else
                YAZI = Mid(SA_Sid, 1, 6)
            End If

            SA_Sid = ""
            SA_Sid = NULA(genel.D_Stok_Plu, I, "a_sira")
            If Len(SA_Sid) < 6 Then
                SA_Sid = New String("0"c, 6 - Len(SA_Sid)) & SA_Sid
                YAZI = YAZI & SA_Sid
            Else
                YAZI = YAZI & Mid(SA_Sid, 1, 6)
            End If

            PrintLine(3, YAZI)
        Next

        ' Barcode index line: 20-character a_bar followed by 6-digit a_sira. Unlike the item file,
        ' a_bar is written without any prefix for every barcode type.
        For I = 0 To genel.D_Stok_Barkod.Rows.Count - 1
            YAZI = "" : SA_Sid = ""
            Barkod_Tur = ""
            If NULA(genel.D_Stok_Barkod, I, "a_bartip") = "TERAZİ" Or NULA(genel.D_Stok_Barkod, I, "a_bartip") = "ADETLİ" Then
                If NULA(genel.D_Stok_Barkod, I, "a_bartip") = "TERAZİ" Then
                    SA_Sid = NULA(genel.D_Stok_Barkod, I, "a_bar")
                    Barkod_Tur = "T"
                End If
                If NULA(genel.D_Stok_Barkod, I, "a_bartip") = "ADETLİ" Then
                    SA_Sid = NULA(genel.D_Stok_Barkod, I, "a_bar")
                    Barkod_Tur = "A"
                End If
            Else
                SA_Sid = NULA(genel.D_Stok_Barkod, I, "a_bar")
                Barkod_Tur = " "
            End If

            If Len(SA_Sid) < 20 Then
                SA_Sid = SA_Sid & New String(" "c, 20 - Len(SA_Sid))
                YAZI = SA_Sid
            Else
                YAZI = Mid(SA_Sid, 1, 20)
            End If

            SA_Sid = ""
            SA_Sid = NULA(genel.D_Stok_Barkod, I, "a_sira")
            If Len(SA_Sid) < 6 Then
                SA_Sid = New String("0"c, 6 - Len(SA_Sid)) & SA_Sid
                YAZI = YAZI & SA_Sid
            Else
                YAZI = YAZI & Mid(SA_Sid, 1, 6)
            End If


            PrintLine(2, YAZI)
        Next

        Finally
        FileClose(1)
        FileClose(2)
        FileClose(3)

        FARE(Me, 0)
        ISLEM_X.Visible = False
        End Try
    End Sub

End Class
