' Displays, designs and stores FastReport layouts in a preview form. Loading the form clicks
' Button4, which reads the report server row from tbl_psraserver and loads the layout file,
' preferring a user copy under kultanrap. It then points the layout's Connection object at that
' server, registers the caller's DataTables or an SQL result according to R_TUR, and shows the
' prepared report. Button3 opens the designer, Button5 gzips the current layout file into
' TBL_FR_RAPOR, and Button6 edits criteria and reruns Button4. Label1 holds the path of the loaded
' layout, and the design, save and delete steps all read it.
Imports System.IO
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Text
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports eyaz.eyazdll4
Public Class FR_Goster
    ''' <summary>
    ''' A single report instance is shared by all handlers, so the preview and the designer act on
    ''' whatever layout was loaded into it last.
    ''' </summary>
    Public FReport As New FastReport.Report
    ''' <summary>
    ''' A nonzero value means the report is a row of TBL_FR_RAPOR. Load then locks CheckBox1 and
    ''' enables saving (Button5) and criteria (Button6), and the SQL mode of Button4 looks up the
    ''' report by this id.
    ''' </summary>
    Public R_ID As Long = 0
    ''' <summary>
    ''' Selects how Button4 feeds data. DATA registers R_VERI, and DATAn registers R_VERI through
    ''' R_VERIn, so DATA3 gives four tables. SQL builds the data from TBL_FR_RAPOR, and any other
    ''' value registers nothing. SQL also makes Button2 and form closing delete the file named in
    ''' Label1.
    ''' </summary>
    Public R_TUR As String = ""
    ''' <summary>
    ''' Layout file name, relative to the report folder ryol or to its kultanrap subfolder.
    ''' </summary>
    Public R_DOSYA As String = ""
    Public R_VERI As DataTable
    Public R_VERI1 As DataTable
    Public R_VERI2 As DataTable
    Public R_VERI3 As DataTable
    Public R_VERI4 As DataTable
    Public R_VERI5 As DataTable
    Public R_SQL As String = ""
    ''' <summary>
    ''' Server settings filled by Button4 from tbl_psraserver. ryol is also the base folder Button3
    ''' uses, so it stays empty if Button4 exits before reading the settings.
    ''' </summary>
    Public ip As String = ""
    Public user As String = ""
    Public pass As String = ""
    Public dataname As String = ""
    Public ryol As String = ""
    ''' <summary>
    ''' Builds a stock list filtered by a name prefix typed in TextBox1. It passes a CREATE VIEW
    ''' text to RAPOR.OLUSTUR, checks that the same filter returns rows, then loads stok.frx from
    ''' the configured report folder against the configured server.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim RAPOR As RAPOR_YARAT = New RAPOR_YARAT
        Dim SORGU As String = ""
        Dim dt As New DataTable
        Dim sERVER As String = ""
        Dim RaporYol As String = ""
        Dim Result As String = ""
        Dim KulAdi As String = ""
        Dim Pas As String = ""
        Dim VeriTabani As String = ""
        FReport.Preview = PreviewControl1
        SORGU = "CREATE VIEW dbo.VIEW1"
        SORGU = SORGU & " AS"
        ' Baglanti Server accepts ORDER BY in a view only together with TOP, hence the large TOP.
        SORGU = SORGU & " SELECT TOP 100000000 a_kod, a_adi, a_birim, a_kalan, '" & Replace(KUL.FIRAD, "'", "''") & "' as firma"
        SORGU = SORGU & " FROM " & KUL.TFRM & "stok"
        ' Quotes are doubled so the text stays one literal, and the trailing % makes it a prefix
        ' match; e.g. typed Ab'c becomes LIKE 'Ab''c%', matching names that start with Ab'c.
        SORGU = SORGU & " WHERE a_adi Like '" & Replace(TextBox1.Text, "'", "''") & "%'"
        SORGU = SORGU & " ORDER BY a_adi"
        RAPOR.OLUSTUR(SORGU)
        SORGU = " SELECT a_kod, a_adi, a_birim, a_kalan, '" & Replace(KUL.FIRAD, "'", "''") & "' as firma"
        SORGU = SORGU & " FROM " & KUL.TFRM & "stok"
        SORGU = SORGU & " WHERE a_adi Like '" & Replace(TextBox1.Text, "'", "''") & "%'"
        SORGU = SORGU & " ORDER BY a_adi"
        dt = SQL_TABLO(SORGU, "STOK", False, False, False)
        ' With no matching stock row, no report is shown.
        If dt.Rows.Count = 0 Then Exit Sub
        SORGU = ""
        SORGU = "SELECT a_ip, a_user, a_pas, a_dataname, a_rapyol"
        SORGU = SORGU & " FROM tbl_psraserver"
        dt = SQL_TABLO(B_SQL, SORGU, "T", False, False, False)
        ' Only the first row of tbl_psraserver is read, and a blank a_ip counts as missing report
        ' settings and stops the handler.
        If Trim(NULA(dt, 0, "a_ip")) <> "" Then
            sERVER = Trim(NULA(dt, 0, "a_ip").ToString)
            KulAdi = Trim(NULA(dt, 0, "a_user").ToString)
            Pas = Trim(NULA(dt, 0, "a_pas").ToString)
            VeriTabani = Trim(NULA(dt, 0, "a_dataname").ToString)
            RaporYol = Trim(NULA(dt, 0, "a_rapyol").ToString)
            ' For users of the remote internet type, a nonempty PRM_RaporIP replaces the stored
            ' server address; the other settings stay as stored.
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If KUL.PRM_RaporIP <> "" Then
                    sERVER = KUL.PRM_RaporIP
                End If
            End If
        Else
            FARE(Me, 0)
            SORU("Dikkat!!", "Rapor Tanımları Yapılmamış..!!", "T")
            Exit Sub
        End If
        ' Uses SQL authentication with the stored user and password rather than Windows login.
        Result = "Data Source=" & sERVER & ";AttachDbFilename=;Initial Catalog=" & VeriTabani & ";Integrated Security=False;Persist Security Info=False;User ID=" & KulAdi & ";Password=" & Pas & ""


        Dim RaporDosya = RaporYol & "stok.frx"
        FReport.Load(RaporDosya)
        ' In SQL mode Label1 keeps the written report file, which closing deletes; stok.frx is shared.
        If R_TUR <> "SQL" Then Label1.Text = RaporDosya
        ' The connection object is handled late-bound through Object. Without one, the message
        ' appears and the report still prepares with the connection saved in the layout.
        Dim Baglanti As Object = FReport.FindObject("Connection")
        If Baglanti Is Nothing Then
            MsgBox("SQL Bağlantısı Bulunamadı")
        Else
            Baglanti.connectionstring = Result
        End If
        FReport.Prepare()
        FReport.ShowPrepared()

    End Sub

    ''' <summary>
    ''' Closes the form. In SQL mode it first deletes the file in Label1, ignoring any failure.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If R_TUR = "SQL" Then
            Try
                Kill(Label1.Text)
            Catch ex As Exception

            End Try
        End If
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim strODOSYA As String = ""

        strODOSYA = Label1.Text

        ' CheckBox1 is checked only when the form has no R_ID. Edits then go to a per-user copy
        ' under kultanrap instead of the base file.
        If CheckBox1.Checked = True Then

            ' Copying is skipped when the current layout already comes from kultanrap.
            If InStr(strODOSYA, "kultanrap") = 0 Then
                If Not System.IO.Directory.Exists(ryol & "kultanrap\") Then
                    Try
                        MkDir(ryol & "kultanrap\")
                    Catch ex As Exception

                    End Try
                End If
                Try
                    ' File.Copy without overwrite throws when the copy exists, and the error is
                    ' swallowed, so an earlier edited copy is kept rather than replaced by the
                    ' base file.
                    File.Copy(ryol & R_DOSYA, ryol & "kultanrap\" & R_DOSYA)
                Catch ex As Exception

                End Try
                strODOSYA = ryol & "kultanrap\" & R_DOSYA
            End If
            Try
                FReport.Load(strODOSYA)
            Catch EX As Exception
                MKUTU(EX.Message, "T", "Uyarı")
                Exit Sub
            End Try
            ' Label1 now points at the copy, so a later save through Button5 reads the edited
            ' file.
            Label1.Text = strODOSYA
        End If
        Try
            ' After the designer returns, the report is prepared and shown again in the preview;
            ' errors in those two steps are ignored.
            FReport.Design()
        Catch EX As Exception
            SORU("Hata", EX.Message, "HATA")
        End Try

        Try
            FReport.Prepare()
        Catch ex As Exception

        End Try
        Try
            FReport.ShowPrepared()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the SQL-mode file whenever the form closes; failures are ignored.
    ''' </summary>
    Private Sub FR_Goster_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If R_TUR = "SQL" Then
            Try
                Kill(Label1.Text)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' R_ID decides the mode. A stored report may be saved and given criteria but is not redirected
    ''' to a kultanrap copy, while a report without an id gets the copy option and no database
    ''' actions. Button4 is clicked last so the report shows as soon as the form opens.
    ''' </summary>
    Private Sub FR_Goster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.R_ID <> 0 Then
            Me.CheckBox1.Checked = False
            Me.CheckBox1.Enabled = False
            Button5.Enabled = True
            Button6.Enabled = True
        Else
            Me.CheckBox1.Checked = True
            Me.CheckBox1.Enabled = True
            Button5.Enabled = False
            Button6.Enabled = False
        End If


        PreviewControl1.UIStyle = FastReport.Utils.UIStyle.Office2007Blue
        Button4.PerformClick()

    End Sub

    ''' <summary>
    ''' Loads and shows the report; Button6 also runs this handler after criteria change.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SORGU As String = ""
        Dim dt As New DataTable
        Dim Result As String = ""
        Dim Dosya As String = ""


        FReport.Preview = PreviewControl1

        SORGU = ""
        SORGU = "SELECT a_ip, a_user, a_pas, a_dataname, a_rapyol"
        SORGU = SORGU & " FROM tbl_psraserver"
        dt = SQL_TABLO(B_SQL, SORGU, "T", False, False, False)

        If Trim(NULA(dt, 0, "a_ip")) <> "" Then
            ip = Trim(NULA(dt, 0, "a_ip").ToString)
            user = Trim(NULA(dt, 0, "a_user").ToString)
            pass = Trim(NULA(dt, 0, "a_pas").ToString)
            dataname = Trim(NULA(dt, 0, "a_dataname").ToString)
            ryol = Trim(NULA(dt, 0, "a_rapyol").ToString)
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If KUL.PRM_RaporIP <> "" Then
                    ip = KUL.PRM_RaporIP
                End If
            End If
        Else
            FARE(Me, 0)
            SORU("Dikkat!!", "Rapor Tanımları Yapılmamış..!!", "T")
            Exit Sub
        End If
        Result = "Data Source=" & ip & ";AttachDbFilename=;Initial Catalog=" & dataname & ";Integrated Security=False;Persist Security Info=False;User ID=" & user & ";Password=" & pass & ""

        Dosya = ""
        ' Creation errors are ignored; if the folder is missing, no copy is found and the base
        ' file is used.
        If Not System.IO.Directory.Exists(ryol & "kultanrap\") Then
            Try
                MkDir(ryol & "kultanrap\")
            Catch ex As Exception

            End Try
        End If

        ' A user copy wins over the base file; e.g. with R_DOSYA x.frx it loads kultanrap\x.frx
        ' under ryol if present, else x.frx under ryol.
        If Not System.IO.File.Exists(ryol & "kultanrap\" & R_DOSYA) Then
            Dosya = ryol & R_DOSYA
        Else
            Dosya = ryol & "kultanrap\" & R_DOSYA
        End If
        Try
            FReport.Load(Dosya)
        Catch EX As Exception
            MKUTU(EX.Message, "T", "Uyarı")
            Exit Sub
        End Try
        ' Records which file was loaded, for designing, saving and deletion.
        Label1.Text = Dosya
        ' The loaded layout's own connection gives way to the configured server.
        Dim Baglanti As Object = FReport.FindObject("Connection")
        If Baglanti Is Nothing Then
        Else
            Baglanti.connectionstring = Result
        End If

        ' The DATA levels are cumulative, each registering all tables up to its number under the
        ' VERI names the layout refers to.
        If R_TUR = "DATA" Then
            FReport.RegisterData(R_VERI, "VERI")
        End If
        If R_TUR = "DATA1" Then
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
        End If
        If R_TUR = "DATA2" Then
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
            FReport.RegisterData(R_VERI2, "VERI2")
        End If
        If R_TUR = "DATA3" Then
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
            FReport.RegisterData(R_VERI2, "VERI2")
            FReport.RegisterData(R_VERI3, "VERI3")
        End If
        If R_TUR = "DATA4" Then
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
            FReport.RegisterData(R_VERI2, "VERI2")
            FReport.RegisterData(R_VERI3, "VERI3")
            FReport.RegisterData(R_VERI4, "VERI4")
        End If
        If R_TUR = "DATA5" Then
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
            FReport.RegisterData(R_VERI2, "VERI2")
            FReport.RegisterData(R_VERI3, "VERI3")
            FReport.RegisterData(R_VERI4, "VERI4")
            FReport.RegisterData(R_VERI5, "VERI5")
        End If
        ' In SQL mode, a_sql is only checked for being nonempty. The query actually run comes from
        ' Kosul_Uret for this id, passed through SQL_Donusum.
        If R_TUR = "SQL" Then
            SORGU = ""
            SORGU = "SELECT a_id, a_adi, a_g1_id, a_g2_id, a_fadi, a_file, a_sql"
            SORGU = SORGU & " FROM TBL_FR_RAPOR"
            SORGU = SORGU & " WHERE(a_id = " & R_ID & ")"
            dt = SQL_TABLO(SORGU, "Tablo", False, False, False)

            R_SQL = NULA(dt, 0, "a_sql")
            If R_SQL = "" Then
                MKUTU("Kaynak SQL Bulunamadı", "T", "Uyarı")
                Exit Sub
            End If
            R_SQL = Kosul_Uret(R_ID, 0)
            R_SQL = SQL_Donusum(R_SQL)

            ' The same query runs twice, giving the layout two separate tables, VERI and VERI1,
            ' with identical rows.
            R_VERI = SQL_TABLO(R_SQL, "VERI", False, False, False)
            R_VERI1 = SQL_TABLO(R_SQL, "VERI1", False, False, False)
            FReport.RegisterData(R_VERI, "VERI")
            FReport.RegisterData(R_VERI1, "VERI1")
        End If
        ' Prepare and show errors are swallowed, so a faulty layout leaves the preview without any
        ' message.
        Try
            FReport.Prepare()
        Catch ex As Exception

        End Try

        Try
            FReport.ShowPrepared()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim SORGU As String = ""
        Dim ut As New DataTable
        Dim d As String = ""
        Dim bay As Integer = 0
        Dim n As Long = 0
        Dim m As Long = 0
        Dim i As Long = 0
        Dim Metin As String = ""
        Dim ZipBaytlari() As Byte
        Dim Server As String = ""
        Dim KulAdi As String = ""
        Dim Pas As String = ""
        Dim VeriTabani As String = ""
        Dim RaporYol As String = ""

        ' Only reports with a TBL_FR_RAPOR row can be saved, since the update targets a_id = R_ID.
        If Me.R_ID = 0 Then

            MKUTU("Rapor Sistem Tarafından Çağırılmamış. Kaydedilemez.", "T", "Uyarı")
            Exit Sub

        End If


        SORGU = ""
        SORGU = "SELECT a_ip, a_user, a_pas, a_dataname, a_rapyol"
        SORGU = SORGU & " FROM tbl_psraserver"
        ut = SQL_TABLO(B_SQL, SORGU, "T", False, False, False)

        ' The report folder from these settings holds the temporary tmp.zip and tmp.hex files
        ' below.
        If Trim(NULA(ut, 0, "a_ip")) <> "" Then
            Server = Trim(NULA(ut, 0, "a_ip").ToString)
            KulAdi = Trim(NULA(ut, 0, "a_user").ToString)
            Pas = Trim(NULA(ut, 0, "a_pas").ToString)
            VeriTabani = Trim(NULA(ut, 0, "a_dataname").ToString)
            RaporYol = Trim(NULA(ut, 0, "a_rapyol").ToString)
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If KUL.PRM_RaporIP <> "" Then
                    Server = KUL.PRM_RaporIP
                End If
            End If
        Else
            FARE(Me, 0)
            SORU("Dikkat!!", "Rapor Tanımları Yapılmamış..!!", "T")
            Exit Sub
        End If

        d = ""

        Metin = ""
        Try
            ' Reads the layout file currently loaded, using the system ANSI code page.
            Metin = My.Computer.FileSystem.ReadAllText(Label1.Text, System.Text.Encoding.Default)
        Catch EX As Exception
            MKUTU("Dosya Hatası" & EX.Message, "T", "Uyarı")
            Exit Sub
        End Try

        Try
            File.Delete(RaporYol & "tmp.zip")
        Catch EX As Exception

        End Try

        ' Closing the writer flushes it and closes the GZip stream and the file, completing the
        ' archive before it is read back as bytes.
        Dim oFileStream As New IO.FileStream(RaporYol & "tmp.zip", IO.FileMode.Create)
        Dim oGZipStream As New IO.Compression.GZipStream(oFileStream, IO.Compression.CompressionMode.Compress)
        Dim oStreamWriter As New IO.StreamWriter(oGZipStream)
        oStreamWriter.Write(Metin)
        oStreamWriter.Close()
        oGZipStream.Close()
        oFileStream.Close()
        Try
            ZipBaytlari = My.Computer.FileSystem.ReadAllBytes(RaporYol & "tmp.zip")
        Catch EX As Exception
            MKUTU("Dosya Hatası" & EX.Message, "T", "Uyarı")
            Exit Sub
        End Try
        ' m is the last index, so the loop visits each byte once; e.g. 120 bytes give m = 119.
        m = UBound(ZipBaytlari)

        Try
            File.Delete(RaporYol & "tmp.hex")
        Catch EX As Exception

        End Try
        Try
            ' File number 1 is fixed; if it is already open, the save stops with the error
            ' message.
            FileOpen(1, RaporYol & "tmp.hex", OpenMode.Binary)
        Catch EX As Exception
            MKUTU("Dosya Hatası" & EX.Message, "T", "Uyarı")
            Exit Sub
        End Try
        ' Each byte is passed through Hexd and the result is appended to tmp.hex, which is then
        ' read back as one string.
        For n = 0 To m
            d = Hexd(ZipBaytlari(n))
            FilePut(1, d)
        Next
        FileClose(1)
        Try
            Metin = My.Computer.FileSystem.ReadAllText(RaporYol & "tmp.hex", System.Text.Encoding.Default)
        Catch EX As Exception
            MKUTU("Dosya Hatası" & EX.Message, "T", "Uyarı")
            Exit Sub
        End Try
        SORGU = ""
        SORGU = "Update TBL_FR_RAPOR"
        SORGU = SORGU & " SET "
        ' The text is placed directly into the literal, and the confirmation appears only when
        ' SQL_KOS returns True.
        SORGU = SORGU & " a_file   = '" & Metin & "' "
        SORGU = SORGU & " WHERE(a_id = " & Me.R_ID & ")"
        If SQL_KOS(SORGU, True) = True Then
            MKUTU("Rapor Veri Tabanına Kaydedildi.", "T", "Bilgi")
        End If

    End Sub

    ''' <summary>
    ''' Opens the criteria form for this report. After it closes, the report is reloaded through
    ''' Button4, which in SQL mode rebuilds its query via Kosul_Uret.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim frm As New Fr_Kriter
        frm.RAPOR_ID = Me.R_ID
        frm.ShowDialog()
        Button4.PerformClick()
    End Sub
End Class
