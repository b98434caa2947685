' Exports the rows of the shared D_Stok table to two text files for the point-of-sale device
' identified by CID, then runs that device's batch files. Gonder_Stok_Sharp reads the device's
' store and price setting from sys_cihaz and recreates Shrean.Txt and Shrplu.Txt under Veri_Yolu.
' It writes one fixed-width line per qualifying item: barcode items go to the first file, PLU and
' TERAZİ items to the second. Each line joins a formatted code, the device's VAT section, a fixed
' flag block, an eight-digit price in hundredths and a 16-character name. After both files are
' closed it runs SEAN.BAT and then SPLU.BAT, waiting on the checked process between them;
' Gonder_Stok_IBMENTR repeats the store lookup and a VAT section lookup for the first stock row.
Imports eyaz.eyazdll4
Imports System.Threading


Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents so that handlers in the partial class can attach to them with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents Button1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button18 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button17 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button16 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button15 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' Works only on the first D_Stok row, because K_Sayisi stays 0. It appends that row's VAT
    ''' section and a tab to SATIR, then reads the same store and price setting for the device that
    ''' Gonder_Stok_Sharp reads.
    ''' </summary>
    Public Sub Gonder_Stok_IBMENTR(ByVal Veri_Yolu As String, ByVal CID As Int64)
        Dim SQL As String = "", TABLO As DataTable = New DataTable, K_Sayisi As Int32 = 0
        Dim SATIR As String = ""
        Dim POSMAGAZA As Integer = 0, POSFIYAT As Integer = 0
        Dim FIYAT As Double = 0


        SQL = ""
        SQL = "SELECT a_oran, a_kisim, a_ack "
        SQL = SQL & " FROM " & KUL.tfrm & "sys_kdvkisim"
        ' The item's rate goes into the query as a number, so the row found is the device's
        ' section whose a_oran equals the stock row's a_sakdvor.
        SQL = SQL & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, K_Sayisi, "a_sakdvor") & ""
        SQL = SQL & " ORDER BY a_oran"
        TABLO = SQL_TABLO(SQL, "T", False, False, False)
        SATIR = SATIR & NULA(TABLO, 0, "a_kisim") & vbTab


        '------------------------------------------------MAGAZA,FIYON TESPITI (POS MAGAZASI)
        POSMAGAZA = 0 : POSFIYAT = 0
        ' sys_cihaz is matched on a_id = CID. a_magaza later filters the price lists by branch,
        ' and a_fiyon picks which stock price column is used when no list price exists.
        SQL = "Select a_magaza, a_fiyon"
        SQL = SQL & " FROM " & KUL.tfrm & "sys_cihaz"
        SQL = SQL & " WHERE(a_id = " & CID & ")"
        TABLO = SQL_TABLO(SQL, "T", False, False, False)
        POSMAGAZA = NULN(TABLO, 0, "a_magaza")
        POSFIYAT = NULN(TABLO, 0, "a_fiyon")
        '------------------------------------------------

    End Sub


    ''' <summary>
    ''' Veri_Yolu is joined directly to the file and batch names, so it must already end with a path
    ''' separator. Bar_Tart_Ek and Bar_Adet_Ek are placed in front of five-digit TERAZİ and ADETLİ
    ''' barcodes.
    ''' </summary>
    Public Sub Gonder_Stok_Sharp(ByVal Komut_Yolu As String, ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Int64)
        Dim SQL As String = "", TABLO As DataTable = New DataTable
        Dim DURUM As String = ""
        Dim EANA As String = ""
        Dim EAD As String = ""
        Dim EKC As String = ""
        Dim BARTIP As String = ""
        Dim BAR As String = "", BARNO As Int64 = 0, SATIR As String = "", FIY As String = ""
        Dim FISTABLO As DataTable = New DataTable
        Dim POSMAGAZA As Integer = 0, POSFIYAT As Integer = 0
        Dim FIYAT As Double = 0
        Dim i As Long = 0
        Dim sharpkdv As String = ""
        Dim BarKod As String = ""
        Dim Urun As String = ""
        Dim FiyatMetni As String = ""
        Dim olcekod As String = ""


        '------------------------------------------------MAGAZA,FIYON TESPITI (POS MAGAZASI)
        POSMAGAZA = 0 : POSFIYAT = 0
        SQL = "Select a_magaza, a_fiyon"
        SQL = SQL & " FROM " & KUL.tfrm & "sys_cihaz"
        SQL = SQL & " WHERE(a_id = " & CID & ")"
        TABLO = SQL_TABLO(SQL, "T", False, False, False)
        POSMAGAZA = NULN(TABLO, 0, "a_magaza")
        POSFIYAT = NULN(TABLO, 0, "a_fiyon")
        '------------------------------------------------


        Try
            ' The old output and .Err files are deleted first so each export starts from empty
            ' files. A failed delete, such as a missing file, is swallowed on purpose.
            Kill(Veri_Yolu & "Shrean.Txt")
        Catch ex As Exception
        End Try

        Try
            Kill(Veri_Yolu & "Shrean.Err")
        Catch ex As Exception
        End Try

        Try
            Kill(Veri_Yolu & "Shrplu.Txt")
        Catch ex As Exception
        End Try

        Try
            Kill(Veri_Yolu & "Shrplu.Err")
        Catch ex As Exception
        End Try

        Try
            ' File number 1 is always Shrean.Txt and number 2 is always Shrplu.Txt. Every
            ' PrintLine and FileClose below depends on these fixed numbers.
            FileOpen(1, Veri_Yolu & "Shrean.Txt", OpenMode.Output)
        Catch ex As Exception
            SORU("Hata : ", Veri_Yolu & "Shrean.Txt" & ex.Message, "T")
            Exit Sub
        End Try


        Try
            FileOpen(2, Veri_Yolu & "Shrplu.Txt", OpenMode.Output)
        Catch ex As Exception
            SORU("Hata : ", Veri_Yolu & "Shrplu.Txt " & ex.Message, "T")
            ' File 1 is already open at this point, so it is closed before leaving to avoid
            ' keeping its handle.
            FileClose(1)
            Exit Sub
        End Try

        Try
            ' Paired with FARE(Me, 0) on both the error path and the normal end of the method.
            FARE(Me, 1)
            Urun = "(31-10000, 01:14, 02:14, 04:08, 05:16)"
            ' Each file starts with a fixed header line, written before any item line.
            PrintLine(1, Urun)
            Urun = "(11-01000, 01:06, 02:16, 04:08, 05:16)"
            PrintLine(2, Urun)
            For i = 0 To D_Stok.Rows.Count - 1

                ' Rows whose a_id reads as zero are skipped entirely.
                If NULN(D_Stok, i, "a_id") <> 0 Then


                    ' Every barcode item except PLU goes to file 1. TERAZİ items pass both this
                    ' test and the one below, so they appear in both files.
                    If NULA(D_Stok, i, "a_barkod") <> "" And NULA(D_Stok, i, "a_bartip") <> "PLU" Then ' Skali tartıdan okunan ürünler barkod olarak gidiyor

                        Urun = NULA(D_Stok, i, "a_adi")
                        Urun = TURK(Urun, 0)
                        ' After TURK, the name is forced to exactly 16 characters: shorter names
                        ' are padded with spaces and longer ones are cut.
                        If Len(Urun) < 16 Then Urun = Urun & Space(16 - Len(Urun))
                        Urun = Mid(Urun, 1, 16)
                        BarKod = NULA(D_Stok, i, "a_barkod")
                        ' Only ANA-unit items look for an active (a_durum 'A') list price for the
                        ' device's store, limited to lists with an empty a_hgrp and a_c_id 0.
                        If NULA(D_Stok, i, "a_stokbirim") = "ANA" Then
                            SQL = "Select FDET.a_fiyat"
                            SQL = SQL & " FROM "
                            SQL = SQL & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                            SQL = SQL & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                            SQL = SQL & " WHERE     (FMAS.a_subeid = " & POSMAGAZA & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, i, "a_id") & ")"
                            'holding olmayan fiyat sorguları, toptan sebet degerini almaz
                            SQL = SQL & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                            FISTABLO = SQL_TABLO(SQL, "T", False, False, False)
                            ' With no list price, a_fiyon chooses the column: 0 means a_sfiyat and
                            ' 16 to 21 mean a_ofiyat1 to a_ofiyat6. Any other value keeps the
                            ' a_sfiyat set just before the Select.
                            If FISTABLO.Rows.Count = 0 Then
                                FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                Select Case POSFIYAT
                                    Case 0
                                        FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                    Case 16
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat1")
                                    Case 17
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat2")
                                    Case 18
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat3")
                                    Case 19
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat4")
                                    Case 20
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat5")
                                    Case 21
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat6")
                                End Select
                            Else
                                ' When several list rows match, only the first returned row's
                                ' price is used.
                                FIYAT = NULD(FISTABLO, 0, "a_fiyat")
                            End If
                        Else
                            ' Non-ANA units never consult the price lists and go straight to the
                            ' a_fiyon column choice.
                            FIYAT = NULD(D_Stok, i, "a_sfiyat")
                            Select Case POSFIYAT
                                Case 0
                                    FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                Case 16
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat1")
                                Case 17
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat2")
                                Case 18
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat3")
                                Case 19
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat4")
                                Case 20
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat5")
                                Case 21
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat6")
                            End Select
                        End If
                        'KDV ORANI EŞLEŞMESİ ALINABİLİR
                        SQL = "SELECT a_oran, a_kisim, a_ack "
                        SQL = SQL & " FROM " & KUL.tfrm & "sys_kdvkisim"
                        SQL = SQL & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, i, "a_sakdvor") & ""
                        SQL = SQL & " ORDER BY a_oran"
                        TABLO = SQL_TABLO(SQL, "T", False, False, False)
                        ' The section text comes from the device's VAT mapping and is trimmed, so
                        ' a value such as " 1" becomes "1" before it is padded below.
                        sharpkdv = Trim(NULA(TABLO, 0, "a_kisim"))
                        SATIR = ""
                        'BarKod Yapısı Belirlenecek ve ürün Satırı Hazırlanacak
                        If Mid(BarKod, 1, 1) = "0" Then
                            If Len(BarKod) < 13 Then BarKod = StrDup(13 - Len(BarKod), "0") & BarKod
                            SATIR = "4" & BarKod
                        Else
                            ' Codes of 13 digits get prefix "0", and 8-digit codes get "100000",
                            ' so "12345678" becomes "10000012345678". Both give 14 characters.
                            Select Case Len(BarKod)
                                Case 13
                                    SATIR = "0" & BarKod
                                Case 8
                                    SATIR = "100000" & BarKod
                                Case 5
                                    ' For a five-digit TERAZİ code with Bar_Tart_Ek "2", "12345"
                                    ' becomes "212345000000" and the line begins "0212345000000".
                                    ' Five-digit codes of other types become "0" plus the code,
                                    ' for example "012345".
                                    If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Or NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then
                                        If NULA(D_Stok, i, "a_bartip") = "TERAZİ" Then
                                            BarKod = Bar_Tart_Ek & BarKod & "000000"
                                            olcekod = "T"
                                        End If
                                        If NULA(D_Stok, i, "a_bartip") = "ADETLİ" Then
                                            BarKod = Bar_Adet_Ek & BarKod & "000000"
                                            olcekod = " "
                                        End If
                                    End If
                                    SATIR = "0" & BarKod
                                Case Else
                                    ' Any other length is cut to 13 characters, left-padded with
                                    ' zeros and marked "5". For example, "1234567890" becomes
                                    ' "50001234567890".
                                    BarKod = Mid(BarKod, 1, 13)
                                    If Len(BarKod) < 13 Then BarKod = StrDup(13 - Len(BarKod), "0") & BarKod
                                    SATIR = "5" & BarKod
                            End Select
                        End If
                        SATIR = SATIR & " "
                        ' The VAT section always takes two characters: "3" becomes "03", while
                        ' longer values pass through unchanged.
                        If Len(sharpkdv) = 1 Then sharpkdv = "0" & sharpkdv
                        SATIR = SATIR & sharpkdv
                        ' A constant field that sits between the VAT section and the price in
                        ' every barcode line.
                        SATIR = SATIR & "000001020000"
                        SATIR = SATIR & " "
                        ' The price becomes whole hundredths by truncation, not rounding. Str
                        ' writes a period, the period becomes "a", and Val stops reading at that
                        ' letter. For example, 12.345 becomes 1234.5, then "1234a5", then "1234".
                        FIYAT = FIYAT * 100
                        FiyatMetni = Trim(Str(FIYAT))
                        FiyatMetni = FiyatMetni.Replace(".", "a")
                        FiyatMetni = Trim(Str(Val(FiyatMetni)))
                        ' Only the first eight digits are kept, and shorter values are
                        ' zero-padded. For example, "1234" becomes "00001234".
                        FiyatMetni = Mid(FiyatMetni, 1, 8)
                        If Len(FiyatMetni) < 8 Then FiyatMetni = StrDup(8 - Len(FiyatMetni), "0") & FiyatMetni
                        SATIR = SATIR & FiyatMetni
                        SATIR = SATIR & " "
                        SATIR = SATIR & Urun
                        PrintLine(1, SATIR)

                    End If



                    ' PLU and TERAZİ items with a barcode are written to file 2. Their price and
                    ' VAT section are worked out the same way as in the barcode block above.
                    If NULA(D_Stok, i, "a_barkod") <> "" And (NULA(D_Stok, i, "a_bartip") = "PLU" Or NULA(D_Stok, i, "a_bartip") = "TERAZİ") Then
                        Urun = NULA(D_Stok, i, "a_adi")
                        Urun = TURK(Urun, 0)
                        If Len(Urun) < 16 Then Urun = Urun & Space(16 - Len(Urun))
                        Urun = Mid(Urun, 1, 16)
                        BarKod = NULA(D_Stok, i, "a_barkod")
                        If NULA(D_Stok, i, "a_stokbirim") = "ANA" Then
                            SQL = "Select FDET.a_fiyat"
                            SQL = SQL & " FROM "
                            SQL = SQL & " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                            SQL = SQL & " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                            SQL = SQL & " WHERE     (FMAS.a_subeid = " & POSMAGAZA & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, i, "a_id") & ")"
                            'holding olmayan fiyat sorguları, toptan sebet degerini almaz
                            SQL = SQL & " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                            FISTABLO = SQL_TABLO(SQL, "T", False, False, False)
                            If FISTABLO.Rows.Count = 0 Then
                                FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                Select Case POSFIYAT
                                    Case 0
                                        FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                    Case 16
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat1")
                                    Case 17
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat2")
                                    Case 18
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat3")
                                    Case 19
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat4")
                                    Case 20
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat5")
                                    Case 21
                                        FIYAT = NULD(D_Stok, i, "a_ofiyat6")
                                End Select
                            Else
                                FIYAT = NULD(FISTABLO, 0, "a_fiyat")
                            End If
                        Else
                            FIYAT = NULD(D_Stok, i, "a_sfiyat")
                            Select Case POSFIYAT
                                Case 0
                                    FIYAT = NULD(D_Stok, i, "a_sfiyat")
                                Case 16
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat1")
                                Case 17
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat2")
                                Case 18
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat3")
                                Case 19
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat4")
                                Case 20
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat5")
                                Case 21
                                    FIYAT = NULD(D_Stok, i, "a_ofiyat6")
                            End Select
                        End If
                        'KDV ORANI EŞLEŞMESİ ALINABİLİR
                        SQL = "SELECT a_oran, a_kisim, a_ack "
                        SQL = SQL & " FROM " & KUL.tfrm & "sys_kdvkisim"
                        SQL = SQL & " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, i, "a_sakdvor") & ""
                        SQL = SQL & " ORDER BY a_oran"
                        TABLO = SQL_TABLO(SQL, "T", False, False, False)
                        sharpkdv = Trim(NULA(TABLO, 0, "a_kisim"))
                        SATIR = ""

                        ' PLU codes are fixed at six characters. "123" becomes "000123", and
                        ' "12345678" is cut to "123456".
                        BarKod = Trim(Mid(BarKod, 1, 6))
                        If Len(BarKod) < 6 Then BarKod = StrDup(6 - Len(BarKod), "0") & BarKod
                        SATIR = BarKod
                        SATIR = SATIR & " "
                        If Len(sharpkdv) = 1 Then sharpkdv = "0" & sharpkdv
                        SATIR = SATIR & sharpkdv
                        ' This constant block is two characters longer than the one in barcode
                        ' lines, so the price starts at a different column in each file.
                        SATIR = SATIR & "00000102000000"
                        SATIR = SATIR & " "
                        FIYAT = FIYAT * 100
                        FiyatMetni = Trim(Str(FIYAT))
                        FiyatMetni = FiyatMetni.Replace(".", "a")
                        FiyatMetni = Trim(Str(Val(FiyatMetni)))
                        FiyatMetni = Mid(FiyatMetni, 1, 8)
                        If Len(FiyatMetni) < 8 Then FiyatMetni = StrDup(8 - Len(FiyatMetni), "0") & FiyatMetni
                        SATIR = SATIR & FiyatMetni
                        SATIR = SATIR & " "
                        SATIR = SATIR & Urun
                        PrintLine(2, SATIR)

                    End If


                End If
            Next
            ' Both files are closed before any batch file runs, so their full contents are written
            ' to disk by then.
            FileClose(2)
            FileClose(1)

            ' Busy-waits, with no sleep or timeout, until the checked process is no longer
            ' reported as running.
            Do Until Uygulama_Calisiyormu("SharpCom") = False
            Loop

            olcekod = Veri_Yolu & "SEAN.BAT"
            If Uygulama_Calisiyormu("SharpCom") = False Then
                ' The True argument makes Shell wait until SEAN.BAT itself exits before the code
                ' continues.
                Shell(olcekod, AppWinStyle.NormalFocus, True)
            End If
            ' The call waits for SEAN.BAT to finish, and the pause gives it time to start SharpCom.
            ' The loop below then waits for it to exit, so SPLU.BAT never runs alongside it.
            Thread.Sleep(5000)
            Do Until Uygulama_Calisiyormu("SharpCom") = False
            Loop

            olcekod = Veri_Yolu & "SPLU.BAT"
            If Uygulama_Calisiyormu("SharpCom") = False Then
                ' SPLU.BAT is started without waiting, so the method returns while it may still be
                ' running.
                Shell(olcekod, AppWinStyle.NormalFocus)
            End If

        Catch ex As Exception
            ' Any failure inside the export restores the pointer, reports the message, and closes
            ' both file numbers before leaving.
            FARE(Me, 0)
            SORU("Hata : ", ex.Message, "T")
            FileClose(2)
            FileClose(1)
            Exit Sub
        End Try
        FARE(Me, 0)
    End Sub

End Class
