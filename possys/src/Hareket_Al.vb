Imports System.Windows.Forms
Imports System.Drawing
Imports eyaz

''' <summary>
''' Calls the import routines of module Cihazlar for the chosen devices: each device's type
''' (tbl_sys_cihaztur ids seeded in genel.db_create) picks its routine; the data folder is
''' a_vklas and the file extension is that of the device's command file a_cklas (*.001 ...).
''' </summary>
Public Class Hareket_Al
    ''' <summary>
    ''' Device rows in a_kod order. Load adds the list items in the same order, so a checked index
    ''' is also the row index here.
    ''' </summary>
    Dim CIHAZLAR As New DataTable

    Private Sub Hareket_Al_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As String = ""
        TbTarih1.Yukle("TbTarih1", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih1.TextBox1.Text = TTAR.TARIH

        SQL = "SELECT a_id, a_kod, a_adi, a_chztur, a_cklas, a_vklas"
        SQL &= " FROM " & KUL.tfrm & "sys_cihaz"
        SQL &= " ORDER BY a_kod"
        ' Loaded once at form load, so devices added later appear only after reopening the form.
        CIHAZLAR = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
        CheckedListBox1.Items.Clear()
        For SAY As Integer = 0 To CIHAZLAR.Rows.Count - 1
            CheckedListBox1.Items.Add(EYAZ.NULA(CIHAZLAR, SAY, "a_kod") & " - " & EYAZ.NULA(CIHAZLAR, SAY, "a_adi"))
        Next
    End Sub

    ''' <summary>
    ''' The chosen file path is passed only to the type 100 routine; the other types read from the
    ''' device's a_vklas folder.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim OPF As New OpenFileDialog
        OPF.Filter = "Tüm Dosyalar (*.*)|*.*"
        If OPF.ShowDialog() = DialogResult.OK Then TextBox1.Text = OPF.FileName
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim CID As Long = 0
        Dim DYOL As String = ""
        Dim UZANTI As String = ""
        Dim TUR As Long = 0
        ' One date is read before the loop and passed to every checked device's routine.
        Dim TARIH As String = TbTarih1.TextBox1.Text

        For Each SAY As Integer In CheckedListBox1.CheckedIndices
            CID = EYAZ.NULN(CIHAZLAR, SAY, "a_id")
            DYOL = EYAZ.NULA(CIHAZLAR, SAY, "a_vklas")
            ' GetExtension keeps the dot and Mid from position 2 drops it, so "komut.001" gives
            ' "001". A path with no extension gives an empty string.
            UZANTI = Mid(IO.Path.GetExtension(EYAZ.NULA(CIHAZLAR, SAY, "a_cklas")), 2)
            TUR = EYAZ.NULN(CIHAZLAR, SAY, "a_chztur")
            ' The incremental readers (Inter, Wincor, EsPos) only UPDATE the device's offset row, so it is made here.
            If Not CheckBox1.Checked And TUR >= 300 And TUR <= 302 Then EYAZ.SQL_KOS_P("INSERT INTO " & KUL.tfrm & "sys_okuma (a_cihaz, a_byte, a_zaman) SELECT @p0, 0, '' WHERE NOT EXISTS (SELECT a_cihaz FROM " & KUL.tfrm & "sys_okuma WHERE a_cihaz = @p0)", False, CID)
            ' Device types not listed here are skipped silently. CheckBox1 picks the whole-file
            ' reader where both exist, while 304 and 305 always use it. Only type 300 reads
            ' cancellations, with CheckBox2.
            Select Case TUR
                Case 100
                    Oli7000_Hareket_Kayit(CID, TextBox1.Text, UZANTI, Me)
                Case 300
                    If CheckBox1.Checked Then Inter_Hareket_Al_Butun(CID, DYOL, UZANTI, TARIH, ListBox1) Else Inter_Hareket_Al(CID, DYOL, UZANTI, TARIH, ListBox1)
                    If CheckBox2.Checked Then Inter_Hareket_Al_Iptal(CID, DYOL, UZANTI, TARIH, ListBox1)
                Case 301
                    If CheckBox1.Checked Then WinCore_Hareket_Al_Butun(CID, DYOL, UZANTI, TARIH, ListBox1) Else WinCore_Hareket_Al(CID, DYOL, UZANTI, TARIH, ListBox1)
                Case 302
                    If CheckBox1.Checked Then EsPos4000_Hareket_Al_Butun(CID, DYOL, UZANTI, TARIH, ListBox1) Else EsPos4000_Hareket_Al(CID, DYOL, UZANTI, TARIH, ListBox1)
                Case 304
                    NCR_Hareket_Al_Butun(CID, DYOL, UZANTI, TARIH, ListBox1)
                Case 305
                    IBM_Genius_Hareket_Al_Butun(CID, DYOL, UZANTI, TARIH, ListBox1)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Disposing the form also closes it.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        MyBase.Dispose()
    End Sub
End Class
