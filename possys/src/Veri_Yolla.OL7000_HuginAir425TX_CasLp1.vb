' Exports the stock rows held in D_Stok to a point-of-sale device identified by CID, with one
' method per device format, writing into the folder Veri_Yolu. Each method first reads the
' device's store (a_magaza) and price option (a_fiyon) from sys_cihaz. It then walks D_Stok,
' resolves a price and a VAT section for each usable row, and writes one record per row.
' Gonder_Stok_OL7000 writes tab-separated PLU.TXT, and Gonder_Stok_HuginAir425TX writes
' fixed-width comma-separated HuginAlpha.txt and then calls hugin_Alpha.Plu_Gonder.
' Gonder_Stok_CasLp1 copies a template spreadsheet and inserts rows only for weighed or counted
' barcodes. Veri_Yolu is joined directly to file names, so it must already end with a path
' separator.
#Region "Imports"

Imports System.Data.OleDb
Imports eyaz.eyazdll4

#End Region

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one tab-separated line per D_Stok row whose a_id is nonzero into Veri_Yolu &amp;
    ''' "PLU.TXT", replacing any earlier file. CID selects both the sys_cihaz row and the
    ''' sys_kdvkisim rows used for the VAT section.
    ''' </summary>
    Public Sub Gonder_Stok_OL7000(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)


        Dim AZ As String = ""
        Dim MTN As String = ""
        Dim FYT As Double = 0
        Dim TAB As New DataTable
        Dim Bar As String = ""
        Dim SQL_1 As String = "", REC_1 As DataTable

        '###################################################################
        '## Cihaza göre mağaza ve fiyon bilgilerini cihaz dosyasından oku ##
        '###################################################################
        Dim A_Magaza As Integer = 0
        Dim A_Fiyon As Integer = 0
        ' Only the first row returned for CID is read; KUL.tfrm is prepended to every table name
        ' in this file's queries.
        SQL_1 = "Select a_magaza, a_fiyon"
        SQL_1 += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL_1 += " WHERE(a_id = " & CID & ")"
        REC_1 = SQL_TABLO(SQL_1, "T")
        A_Magaza = NULN(REC_1, 0, "a_magaza")
        A_Fiyon = NULN(REC_1, 0, "a_fiyon")

        '###################################################################
        '## Kullanılacak stok bilgilerini oku ##
        '###################################################################
        Dim KDV_SQL As String = ""
        Dim KDV_KOD As String = "01"
        Dim REC_KDV As DataTable
        Dim SQL_KDV As String = ""

        Dim SQL_2 As String = "", REC_2 As DataTable

        ' Deleting first starts the export from an empty file, and any failure here, such as the
        ' file not existing yet, is ignored so the export still proceeds.
        Try
            Kill(Veri_Yolu & "PLU.TXT")
        Catch ex As Exception
        End Try

        ' File number 1 is fixed, so from here on every exit path must call FileClose(1). If the
        ' open fails, the method returns before the FARE call and before any row is read.
        Try
            FileOpen(1, Veri_Yolu & "PLU.TXT", OpenMode.Output)
        Catch ex As Exception
            eyaz.eyazdll4.SORU("Hata : ", Veri_Yolu & "PLU.TXT dosyası oluşturulamıyor  " & TextBox9.Text, "T")
            Exit Sub
        End Try

        ' FARE(Me, 1) is paired with FARE(Me, 0) on both the error path and the normal path.
        Try
            eyaz.eyazdll4.FARE(Me, 1)

            For K = 0 To D_Stok.Rows.Count - 1 Step +1
                ' Rows with a zero a_id are skipped and produce no line.
                If NULN(D_Stok, K, "a_id") <> 0 Then
                    AZ = NULA(D_Stok, K, "a_adi") : AZ = TURK(AZ, 0)
                    ' Only stock in the "ANA" unit looks for a store price list. That is an active
                    ' ('A') list for this store, with an empty a_hgrp and a_c_id = 0, containing
                    ' this stock id.
                    If NULA(D_Stok, K, "a_stokbirim") = "ANA" Then
                        SQL_1 = "Select FDET.a_fiyat"
                        SQL_1 += " FROM "
                        SQL_1 += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                        SQL_1 += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                        SQL_1 += " WHERE     (FMAS.a_subeid = " & A_Magaza & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, K, "a_id") & ")"
                        SQL_1 += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                        REC_2 = SQL_TABLO(SQL_1, "T")
                        ' With no matching price list, the price comes from the option number. 0
                        ' gives a_sfiyat and 16 to 21 give a_ofiyat1 to a_ofiyat6. Any other value
                        ' keeps the a_sfiyat assigned just above; for example, option 18 reads
                        ' a_ofiyat3 and option 5 stays on a_sfiyat.
                        If REC_2.Rows.Count = 0 Then
                            FYT = NULD(D_Stok, K, "a_sfiyat")
                            Select Case A_Fiyon
                                Case 0
                                    FYT = NULD(D_Stok, K, "a_sfiyat")
                                Case 16
                                    FYT = NULD(D_Stok, K, "a_ofiyat1")
                                Case 17
                                    FYT = NULD(D_Stok, K, "a_ofiyat2")
                                Case 18
                                    FYT = NULD(D_Stok, K, "a_ofiyat3")
                                Case 19
                                    FYT = NULD(D_Stok, K, "a_ofiyat4")
                                Case 20
                                    FYT = NULD(D_Stok, K, "a_ofiyat5")
                                Case 21
                                    FYT = NULD(D_Stok, K, "a_ofiyat6")
                            End Select
                        Else
                            ' When several price list rows match, only the first returned row is
                            ' used.
                            FYT = NULD(REC_2, 0, "a_fiyat")
                        End If
                    Else

                        ' Stock in any other unit never consults the price list and uses the same
                        ' option-number selection as above.
                        FYT = NULD(D_Stok, K, "a_sfiyat")
                        Select Case A_Fiyon
                            Case 0
                                FYT = NULD(D_Stok, K, "a_sfiyat")
                            Case 16
                                FYT = NULD(D_Stok, K, "a_ofiyat1")
                            Case 17
                                FYT = NULD(D_Stok, K, "a_ofiyat2")
                            Case 18
                                FYT = NULD(D_Stok, K, "a_ofiyat3")
                            Case 19
                                FYT = NULD(D_Stok, K, "a_ofiyat4")
                            Case 20
                                FYT = NULD(D_Stok, K, "a_ofiyat5")
                            Case 21
                                FYT = NULD(D_Stok, K, "a_ofiyat6")
                        End Select

                    End If
                    '###################################################################
                    '## Barkod ayarı yapılır ##
                    '###################################################################
                    Bar = ""
                    If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Or NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then
                        If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & NULA(D_Stok, K, "a_barkod")
                        If NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & NULA(D_Stok, K, "a_barkod")
                    Else
                        Bar = NULA(D_Stok, K, "a_barkod")
                    End If
                    Bar = NULA(D_Stok, K, "a_barkod")


                    ' Line layout is barcode, date, name cut to its first 18 characters, VAT
                    ' section, price, then the constants 1000 and 0, separated by tabs and ended
                    ' by CRLF.
                    MTN = ""
                    MTN = MTN & Bar & vbTab
                    MTN = MTN & eyaz.eyazdll4.TTAR.KTAR(Date.Now) & vbTab
                    MTN = MTN & Mid(AZ, 1, 18) & vbTab
                    SQL_1 = ""
                    ' Selects the sections configured for this device at the stock's VAT rate.
                    ' Only a_kisim from the first row, in a_oran order, goes into the line.
                    SQL_1 = "SELECT a_oran, a_kisim, a_ack "
                    SQL_1 += " FROM " & KUL.tfrm & "sys_kdvkisim"
                    SQL_1 += " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, K, "a_sakdvor") & ""
                    SQL_1 += " ORDER BY a_oran"
                    REC_KDV = SQL_TABLO(SQL_1, "T")
                    MTN = MTN & NULA(REC_KDV, 0, "a_kisim") & vbTab

                    ' The Double price is turned into text by string concatenation, so it keeps
                    ' its decimals and is not scaled to an integer as in the other two methods.
                    MTN = MTN & FYT & vbTab

                    MTN = MTN & "1000" & vbTab
                    MTN = MTN & "0" & vbCrLf

                    ' Print writes the text without adding a line end, so the vbCrLf appended
                    ' above is what separates the records.
                    Print(1, MTN)

                End If
            Next

        Catch ex As Exception
            ' Any exception inside the loop stops the whole export after the message; lines
            ' already printed remain in the closed file.
            eyaz.eyazdll4.FARE(Me, 0)
            eyaz.eyazdll4.SORU("Hata : ", ex.Message, "T")
            FileClose(1)
            Exit Sub
        End Try

        eyaz.eyazdll4.FARE(Me, 0)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Builds HuginAlpha.txt with the same row filter and price and VAT lookups as
    ''' Gonder_Stok_OL7000, but each record is comma-separated with fixed-width text fields and a
    ''' 10-digit price in hundredths. Once the file is closed, it creates a hugin_Alpha and calls
    ''' Plu_Gonder(1).
    ''' </summary>
    Public Sub Gonder_Stok_HuginAir425TX(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)

        Dim AZ As String = ""
        Dim MTN As String = ""
        Dim FYT As Double = 0
        Dim LNG_FYT As Long = 0
        Dim FYT_7 As String = ""
        Dim TAB As New DataTable
        Dim Bar As String = ""
        Dim SQL_1 As String = "", REC_1 As DataTable

        '###################################################################
        '## Cihaza göre mağaza ve fiyon bilgilerini cihaz dosyasından oku ##
        '###################################################################
        Dim A_Magaza As Integer = 0
        Dim A_Fiyon As Integer = 0
        SQL_1 = "Select a_magaza, a_fiyon"
        SQL_1 += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL_1 += " WHERE(a_id = " & CID & ")"
        REC_1 = SQL_TABLO(SQL_1, "T")
        A_Magaza = NULN(REC_1, 0, "a_magaza")
        A_Fiyon = NULN(REC_1, 0, "a_fiyon")

        '###################################################################
        '## Kullanılacak stok bilgilerini oku ##
        '###################################################################
        Dim KDV_SQL As String = ""
        Dim KDV_A As Double = 0
        Dim KDV_KOD As String = "01"
        Dim REC_KDV As DataTable
        Dim SQL_KDV As String = ""

        Dim SQL_2 As String = "", REC_2 As DataTable

        ' A failed delete is ignored; only a failed open below stops the method.
        Try
            Kill(Veri_Yolu & "HuginAlpha.txt")
        Catch ex As Exception
        End Try

        ' Uses file number 1 like the other text export, so FileClose(1) is called on every exit
        ' after this succeeds.
        Try
            FileOpen(1, Veri_Yolu & "HuginAlpha.txt", OpenMode.Output)
        Catch ex As Exception
            eyaz.eyazdll4.SORU("Hata : ", Veri_Yolu & "HuginAlpha.txt dosyası oluşturulamıyor  " & TextBox9.Text, "T")
            Exit Sub
        End Try

        Try
            eyaz.eyazdll4.FARE(Me, 1)

            For K = 0 To D_Stok.Rows.Count - 1 Step +1
                If NULN(D_Stok, K, "a_id") <> 0 Then
                    AZ = NULA(D_Stok, K, "a_adi") : AZ = TURK(AZ, 0)
                    If NULA(D_Stok, K, "a_stokbirim") = "ANA" Then
                        SQL_1 = "Select FDET.a_fiyat"
                        SQL_1 += " FROM "
                        SQL_1 += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                        SQL_1 += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                        SQL_1 += " WHERE     (FMAS.a_subeid = " & A_Magaza & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, K, "a_id") & ")"
                        SQL_1 += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                        REC_2 = SQL_TABLO(SQL_1, "T")
                        If REC_2.Rows.Count = 0 Then
                            FYT = NULD(D_Stok, K, "a_sfiyat")
                            Select Case A_Fiyon
                                Case 0
                                    FYT = NULD(D_Stok, K, "a_sfiyat")
                                Case 16
                                    FYT = NULD(D_Stok, K, "a_ofiyat1")
                                Case 17
                                    FYT = NULD(D_Stok, K, "a_ofiyat2")
                                Case 18
                                    FYT = NULD(D_Stok, K, "a_ofiyat3")
                                Case 19
                                    FYT = NULD(D_Stok, K, "a_ofiyat4")
                                Case 20
                                    FYT = NULD(D_Stok, K, "a_ofiyat5")
                                Case 21
                                    FYT = NULD(D_Stok, K, "a_ofiyat6")
                            End Select
                        Else
                            FYT = NULD(REC_2, 0, "a_fiyat")
                        End If
                    Else
                        FYT = NULD(D_Stok, K, "a_sfiyat")
                        Select Case A_Fiyon
                            Case 0
                                FYT = NULD(D_Stok, K, "a_sfiyat")
                            Case 16
                                FYT = NULD(D_Stok, K, "a_ofiyat1")
                            Case 17
                                FYT = NULD(D_Stok, K, "a_ofiyat2")
                            Case 18
                                FYT = NULD(D_Stok, K, "a_ofiyat3")
                            Case 19
                                FYT = NULD(D_Stok, K, "a_ofiyat4")
                            Case 20
                                FYT = NULD(D_Stok, K, "a_ofiyat5")
                            Case 21
                                FYT = NULD(D_Stok, K, "a_ofiyat6")
                        End Select
                    End If
                    '###################################################################
                    '## Barkod ayarı yapılır ##
                    '###################################################################
                    Bar = ""
                    ' TERAZİ rows get Bar_Tart_Ek in front of the barcode and ADETLİ rows get
                    ' Bar_Adet_Ek. Every other type keeps a_barkod unchanged.
                    If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Or NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then
                        If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & NULA(D_Stok, K, "a_barkod")
                        If NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & NULA(D_Stok, K, "a_barkod")
                    Else
                        Bar = NULA(D_Stok, K, "a_barkod")
                    End If


                    ' Record layout is barcode padded with Yasla to 14 and name cut and padded to
                    ' 19, followed by the constants 002, 000, 124, 004 and 000. Then come a
                    ' 14-wide "0" field, a two-character VAT section and the price, all joined by
                    ' commas.
                    MTN = ""
                    MTN = MTN & eyaz.eyazdll4.Yasla(Bar, 14, "SOL") & ","
                    MTN = MTN & eyaz.eyazdll4.Yasla(Mid(AZ, 1, 19), 19, "SOL") & ","
                    MTN = MTN & "002" & ","
                    MTN = MTN & "000" & ","

                    MTN = MTN & "124" & ","
                    MTN = MTN & "004" & ","
                    MTN = MTN & "000" & ","
                    MTN = MTN & eyaz.eyazdll4.Yasla("0", 14, "SOL") & ","

                    ' Looks up this device's VAT sections for the stock's rate in the same way as
                    ' the OL7000 export. Only the first row's a_kisim is used.
                    SQL_1 = ""
                    SQL_1 = "SELECT a_oran, a_kisim, a_ack "
                    SQL_1 += " FROM " & KUL.tfrm & "sys_kdvkisim"
                    SQL_1 += " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, K, "a_sakdvor") & ""
                    SQL_1 += " ORDER BY a_oran"

                    REC_KDV = SQL_TABLO(SQL_1, "T")
                    ' Forces the section to exactly two characters. Empty becomes "00", "3"
                    ' becomes "03", and "123" is cut to "12".
                    Select Case Len(NULA(REC_KDV, 0, "a_kisim"))
                        Case 0
                            MTN = MTN & "00" & ","
                        Case 1
                            MTN = MTN & "0" + NULA(REC_KDV, 0, "a_kisim") & ","
                        Case Else
                            MTN = MTN & Mid(NULA(REC_KDV, 0, "a_kisim"), 1, 2) & ","
                    End Select

                    ' Assigning the Double to a Long rounds to the nearest whole number, with
                    ' halves going to the even neighbour; for example, 12.5 becomes 1250.
                    LNG_FYT = FYT * 100
                    ' Str puts a leading space before non-negative numbers, so Trim is needed
                    ' before the length check.
                    FYT_7 = Trim(Str(LNG_FYT))
                    ' Left-pads with zeros to 10 digits, for example 1250 becomes "0000001250".
                    ' Values already 10 or more digits long are left as they are.
                    If Len(FYT_7) < 10 Then
                        FYT_7 = New String("0", 10 - Len(FYT_7)) + FYT_7
                    End If
                    MTN = MTN & FYT_7 & ""

                    ' Print adds no line end of its own, so CRLF is appended here.
                    MTN = MTN & vbCrLf

                    Print(1, MTN)

                End If
            Next

        Catch ex As Exception
            ' On an error the method returns before the Plu_Gonder call, so that call runs only
            ' after a complete loop.
            eyaz.eyazdll4.FARE(Me, 0)
            eyaz.eyazdll4.SORU("Hata : ", ex.Message, "T")
            FileClose(1)
            Exit Sub
        End Try

        eyaz.eyazdll4.FARE(Me, 0)
        FileClose(1)

        ' Runs only after FileClose(1), so the file on disk holds every record when this call
        ' starts. Its failures are shown in a message and end the method.
        Try
            Dim Al As New hugin_Alpha
            Al.Plu_Gonder(1)
        Catch ex As Exception
            eyaz.eyazdll4.SORU("Hata : ", ex.Message, "T")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds a spreadsheet from the template bos.XLS under Veri_Yolu, using the a_cklas name or
    ''' "CASPLU.XLS". It inserts one PLUSHEET row per stock that has a nonzero a_id, a non-empty
    ''' a_tplu and a valid weighed or counted barcode. Each INSERT is passed to both SQL_KOS and
    ''' SQL_Kos_mdb.
    ''' </summary>
    Public Sub Gonder_Stok_CasLp1(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
        'SQL de her stok gönderildiğinde INSERT yapılacak.

        Dim SQL_1 As String = "", REC_1 As DataTable
        Dim RCC_1 As DataTable
        Dim YAZ As String = ""
        Dim BARx As String = ""
        Dim Bar As String = ""
        Dim AZ As String = ""
        Dim FYTx As Double = 0
        Dim FYT As Double = 0
        Dim LNG_FYT As Long = 0
        Dim YAZ2 As String = ""

        Dim TABLO As New DataTable

        '###################################################################
        '## Cihaza göre mağaza ve fiyon bilgilerini cihaz dosyasından oku ##
        '###################################################################
        Dim A_Magaza As Integer = 0
        Dim A_Fiyon As Integer = 0
        Dim A_CKlas As String = ""
        ' Besides store and price option, this device row also supplies a_cklas, the spreadsheet
        ' file name.
        SQL_1 = "Select a_magaza, a_fiyon, a_cklas"
        SQL_1 += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL_1 += " WHERE(a_id = " & CID & ")"
        REC_1 = SQL_TABLO(SQL_1, "T")
        A_Magaza = NULN(REC_1, 0, "a_magaza")
        A_Fiyon = NULN(REC_1, 0, "a_fiyon")
        A_CKlas = NULA(REC_1, 0, "a_cklas")
        ' A blank or whitespace-only a_cklas falls back to CASPLU.XLS.
        If Trim(A_CKlas) = "" Then A_CKlas = "CASPLU.XLS"
        ' File.Copy below is called without overwrite and throws if the target exists. Deleting it
        ' first lets the copy succeed, and a failed delete is ignored.
        Try
            Kill(Veri_Yolu & A_CKlas)
        Catch ex As Exception
        End Try
        Try
            ' Each run starts from a copy of bos.XLS, so rows from earlier exports are not carried
            ' over. If the copy fails, a message is shown and the method returns before the FARE
            ' call.
            System.IO.File.Copy(Veri_Yolu & "bos.XLS", Veri_Yolu & A_CKlas)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        '================================//Excel Dosyasına Bağlantı Yap//================================//
        Dim ExcelBaglanti As String = ""
        Dim ExcelSorgu As String = ""
        Dim ExcelKomut As OleDbCommand
        Dim DataTab As DataTable
        eyaz.eyazdll4.FARE(Me, 1)

        ' Jet 4.0 with Excel 8.0 extended properties opens the copied workbook as an OLE DB
        ' source, so PLUSHEET below is addressed through SQL.
        ExcelBaglanti = "Provider=Microsoft.Jet.OleDb.4.0;"
        ExcelBaglanti += "data source=" + Veri_Yolu + A_CKlas + ";"
        ExcelBaglanti += "Extended Properties=Excel 8.0;"

        ' No text file is opened in this method, so each stock row's outcome depends only on the
        ' two database calls at the end of the loop.
        For K = 0 To D_Stok.Rows.Count - 1 Step +1

            '###################################################################
            '## Barkod ayarı yapılır ##
            '###################################################################
            Dim BRK As String = ""
            ' Only TERAZİ and ADETLİ rows get a barcode here, with the matching prefix in front;
            ' every other type gets an empty one and is skipped further down.
            If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Or NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then
                If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Then BRK = Bar_Tart_Ek & NULA(D_Stok, K, "a_barkod")
                If NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then BRK = Bar_Adet_Ek & NULA(D_Stok, K, "a_barkod")
            Else
                BRK = ""
            End If
            ' The prefixed barcode must be exactly 7 characters and start with 26, 27 or 28.
            ' Anything else is cleared, for example "2712345" passes and "2912345" does not.
            If Len(BRK) <> 7 Then BRK = ""
            If BRK <> "" Then
                If Mid(BRK, 1, 2) = "26" Or Mid(BRK, 1, 2) = "27" Or Mid(BRK, 1, 2) = "28" Then
                Else
                    BRK = ""
                End If
            End If
            If BRK <> "" Then
                ' Drops the two-character prefix, so "2712345" becomes the 5-character item code
                ' "12345".
                BRK = Mid(BRK, 3, Len(BRK))
            End If

            ' A row is exported only if all three conditions hold; And evaluates every operand, so
            ' all three lookups run for each row.
            If NULN(D_Stok, K, "a_id") <> 0 And NULA(D_Stok, K, "a_tplu") <> "" And BRK <> "" Then
                AZ = NULA(D_Stok, K, "a_adi") : AZ = TURK(AZ, 0)
                ' Price resolution is the same as in the text exports. The store price list
                ' applies only to "ANA" stock, and otherwise the option number chooses among
                ' a_sfiyat and a_ofiyat1 to a_ofiyat6.
                If NULA(D_Stok, K, "a_stokbirim") = "ANA" Then
                    SQL_1 = "Select FDET.a_fiyat"
                    SQL_1 += " FROM "
                    SQL_1 += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                    SQL_1 += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                    SQL_1 += " WHERE     (FMAS.a_subeid = " & A_Magaza & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, K, "a_id") & ")"
                    SQL_1 += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                    REC_1 = SQL_TABLO(SQL_1, "T")
                    If REC_1.Rows.Count = 0 Then
                        FYT = NULD(D_Stok, K, "a_sfiyat")
                        Select Case A_Fiyon
                            Case 0
                                FYT = NULD(D_Stok, K, "a_sfiyat")
                            Case 16
                                FYT = NULD(D_Stok, K, "a_ofiyat1")
                            Case 17
                                FYT = NULD(D_Stok, K, "a_ofiyat2")
                            Case 18
                                FYT = NULD(D_Stok, K, "a_ofiyat3")
                            Case 19
                                FYT = NULD(D_Stok, K, "a_ofiyat4")
                            Case 20
                                FYT = NULD(D_Stok, K, "a_ofiyat5")
                            Case 21
                                FYT = NULD(D_Stok, K, "a_ofiyat6")
                        End Select
                    Else
                        FYT = NULD(REC_1, 0, "a_fiyat")
                    End If
                Else
                    FYT = NULD(D_Stok, K, "a_sfiyat")
                    Select Case A_Fiyon
                        Case 0
                            FYT = NULD(D_Stok, K, "a_sfiyat")
                        Case 16
                            FYT = NULD(D_Stok, K, "a_ofiyat1")
                        Case 17
                            FYT = NULD(D_Stok, K, "a_ofiyat2")
                        Case 18
                            FYT = NULD(D_Stok, K, "a_ofiyat3")
                        Case 19
                            FYT = NULD(D_Stok, K, "a_ofiyat4")
                        Case 20
                            FYT = NULD(D_Stok, K, "a_ofiyat5")
                        Case 21
                            FYT = NULD(D_Stok, K, "a_ofiyat6")
                    End Select
                End If

                ' Converts the price to hundredths with round-half-to-even, so 4.5 becomes 450.
                LNG_FYT = FYT * 100

                YAZ = ""
                YAZ = YAZ & BRK & vbTab
                YAZ = YAZ & eyaz.eyazdll4.TTAR.KTAR(Date.Now) & vbTab
                YAZ = YAZ & Mid(AZ, 1, 18) & vbTab
                YAZ = YAZ & NULA(D_Stok, K, "a_okod") & vbTab
                YAZ = YAZ & FYT & vbTab
                YAZ = YAZ & "1000" & vbTab
                YAZ = YAZ & "0" & vbCrLf

                ' PLUNo takes a_tplu and ItemCode takes the 5-character barcode; the price goes
                ' into UPrice in hundredths.
                SQL_1 = "INSERT INTO PLUSHEET (PLUNo, ItemCode, Name1, Name2, UPrice, ValidDate, Tare, GCode, MessageNo)"
                SQL_1 += " VALUES "
                SQL_1 += " ("
                ' Single quotes are doubled in each text value, so a name such as O'NEIL stays
                ' inside its quoted literal.
                SQL_1 += " '" & Replace(NULA(D_Stok, K, "a_tplu"), "'", "''") & "', "
                SQL_1 += " '" & Replace(BRK, "'", "''") & "', "
                SQL_1 += " '" & Replace(AZ, "'", "''") & "', "
                SQL_1 += " '', "
                ' The hundredths value is written as quoted text, for example 1250 is sent as
                ' '1250'.
                SQL_1 += " '" & LNG_FYT & "', "
                SQL_1 += " '', "
                SQL_1 += " '0', "
                SQL_1 += " '0', "
                SQL_1 += " '0' "
                SQL_1 += " )"

                ' The same INSERT text goes to two helpers, first with the Jet connection string
                ' and then with the spreadsheet path. SQL_TUR is set to its own value before each
                ' call.
                SQL_TUR = "2000" : SQL_KOS(ExcelBaglanti, SQL_1, True)
                SQL_TUR = "2005" : SQL_Kos_mdb(SQL_1, Veri_Yolu & A_CKlas, False)

            End If
        Next
        ' Runs after the loop completes and pairs with the FARE(Me, 1) call made before the loop.
        eyaz.eyazdll4.FARE(Me, 0)

    End Sub

End Class
