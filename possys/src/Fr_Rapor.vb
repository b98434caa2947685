' Manages report definitions stored in TBL_FR_RAPOR: it lists and filters them, edits their class,
' type, subtype, name, file name and SQL, and copies, deletes or opens them. B_Bul_Click fills
' DGV1 on the first tab. Duzelt and B_Ekle_Click move to the second tab, and B_Kaydet_Click
' chooses INSERT or UPDATE from L_KKON's text, with L_KKON.Tag holding the loaded record's id.
' TabControl1.Tag is a lock: while it is "0" the tab handlers stop the user from switching tabs,
' so code sets it to "1" around each tab change it makes. FR_Show turns the hex text in a_file
' into a gzip file, expands it into a .frx file in the report folder and opens it in FR_Goster
' with the stored SQL.
Imports DevExpress.XtraEditors
Imports eyaz
Imports eyaz.eyazdll4
Imports FastReport
Imports System.IO
Imports ELisansController
Public Class Fr_Rapor
    Public CT_Kod
    Public CT_Adi

    ''' <summary>
    ''' DGV1_KeyDown reads this value: 0 makes Enter open the selected record for editing, 1 makes
    ''' Enter show the report through B_Sec. Any other value makes Enter do nothing.
    ''' </summary>
    Public CT_Mod As Integer = 0      ' SECIM PENCERESI. KULLANILACAK; FALSA

    ''' <summary>
    ''' Escape acts like B_Cik2, which returns to the list tab and reruns the search; the key is
    ''' marked handled so it goes no further.
    ''' </summary>
    Public Sub EYAZ_KeyPress(ByVal Ad As String, ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            B_Cik2.PerformClick()

        End If
    End Sub
    ''' <summary>
    ''' Alt+K only moves focus to the save button; it does not click it.
    ''' </summary>
    Public Sub EYAZ_KeyDown(ByVal Ad As String, ByVal Sender As Object, ByVal e As KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.K Then
            e.Handled = True
            B_Kaydet.Focus()
        End If
    End Sub
    Public Sub EYAZ_LostFocus(ByVal Ad As String, ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Loads the grid's current record into the edit tab. With Tur "D" saving is allowed; with "İ"
    ''' the record is view-only. Any other value leaves B_Kaydet as it was.
    ''' </summary>
    Private Sub Duzelt(ByVal Tur As String)
        Dim IDD As Long = 0
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim Tablo2 As New DataTable

        ' Text fields are cleared first, so a failed lookup below leaves no values from the
        ' previously loaded record.
        temizle()
        Try
            ' When the grid has no current cell, CurrentCell is Nothing and the exception is
            ' caught, which is treated as "nothing selected".
            IDD = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value

        Catch ex As Exception
            MKUTU("Düzeltilmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try
        SQL = ""
        SQL = "SELECT a_id, a_adi, a_sinif, a_g1_id, a_g2_id, a_fadi, a_sql"
        SQL = SQL & " FROM TBL_FR_RAPOR"
        SQL = SQL & " WHERE(a_id = " & IDD & ")"

        ' The record is read again from the database rather than from the grid, because the grid
        ' does not carry a_sql. A missing row means it was deleted after the last search.
        Tablo = SQL_TABLO(SQL, "Tablo", False, False, False)
        If Tablo.Rows.Count = 0 Then
            MKUTU("Düzeltilmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        If Tur = "D" Then B_Kaydet.Enabled = True
        If Tur = "İ" Then B_Kaydet.Enabled = False
        L_KKON.Text = "ESKİ KAYIT"
        L_KKON.ForeColor = Color.Green
        ' Tag "1" lets the Selecting and SelectedIndexChanged handlers accept this change. Tag
        ' goes back to "0" straight after, so the user cannot switch tabs by hand.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1

        TabControl1.Tag = "0"
        ' L_KKON.Tag keeps the record id. The UPDATE's WHERE clause, Button3 and Button4 all read
        ' it back.
        L_KKON.Tag = NULN(Tablo, 0, "a_id")
        ' ComboBox3 is set before ComboBox4 because changing it fires
        ' ComboBox3_SelectedIndexChanged, which rebinds ComboBox4 to that type's subtypes. Setting
        ' ComboBox4 first would lose its value in the rebind.
        ComboBox6.SelectedValue = NULN(Tablo, 0, "a_sinif")
        ComboBox3.SelectedValue = NULN(Tablo, 0, "a_g1_id")
        ComboBox4.SelectedValue = NULN(Tablo, 0, "a_g2_id")
        Tmetin1.Metin.Text = NULA(Tablo, 0, "a_adi")
        Tmetin2.Metin.Text = NULA(Tablo, 0, "a_fadi")
        TextBox2.Text = NULA(Tablo, 0, "a_sql")
        Tmetin1.Focus()

    End Sub
    ''' <summary>
    ''' Only the three text fields are reset; the combos and L_KKON keep their previous values.
    ''' </summary>
    Private Sub temizle()
        Tmetin1.Metin.Text = ""
        Tmetin2.Metin.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Disposing closes the form entirely, unlike B_Cik2, which only goes back to the list.
    ''' </summary>
    Private Sub B_Cik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Cik.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Returns to the list tab under the tab lock, then reruns the search so the grid shows any
    ''' saved changes.
    ''' </summary>
    Private Sub B_Cik2_Click(sender As System.Object, e As System.EventArgs) Handles B_Cik2.Click
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"
        B_Bul.PerformClick()
    End Sub
    ''' <summary>
    ''' Builds the grid columns, fills the lookup and filter combos, and locks the tabs. The field
    ''' names passed to Kolon_Ekle match the aliases in B_Bul_Click's query, so a rename in one must
    ''' be made in the other.
    ''' </summary>
    Private Sub Fr_Rapor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Adı")
        ComboBox1.SelectedIndex = 0
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("Benzer")
        ComboBox2.Items.Add("Ayni")
        ComboBox2.SelectedIndex = 0


        Dim IZG As New eyaz.eyazdll4.IZGARA2
        Dim DFNT As New Font("Arial", 10, FontStyle.Regular)

        IZG.Kolon_Ekle(DGV1, "T", 0, "Rapor Id", "a_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 1, "Sınıf Id", "Sinif_Id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 2, "Sınıf Adı", "Sinif_Adi", 150, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 3, "Tür Id", "G1_ID", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 4, "Tür Adı", "G1_ADI", 150, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 5, "Alt Tür Id", "G2_ID", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 6, "Alt Tür Adı", "G2_ADI", 150, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 7, "Rapor Adı", "a_adi", 350, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 8, "Tür1 Id", "a_g1_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 9, "Tür2 Id", "a_g2_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)
        IZG.Kolon_Ekle(DGV1, "T", 10, "Dosya Adı", "a_fadi", 150, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DFNT)


        ' Uses the same "DGV1" key that Button6_Click passes to Tablo_Kolon_Kaydet.
        eyazdll4.KOLON_OKU("DGV1", DGV1, Me)

        Tmetin1.ENT_GIT = Tmetin2
        Tmetin1.YUK_GIT = Tmetin1
        Tmetin2.YUK_GIT = Tmetin1
        Tmetin1.Yukle("Tmetin1", Color.Blue, Color.LightSteelBlue, Color.Black, Color.White, 200, "", Me)
        Tmetin2.Yukle("Tmetin2", Color.Blue, Color.LightSteelBlue, Color.Black, Color.White, 50, "", Me)

        Dim SQLis As String = ""
        Dim TabloG1 As New DataTable
        SQLis = "SELECT a_id, a_adi FROM TBL_FR_GRUP1"
        TabloG1 = SQL_TABLO(SQLis, "TABLO", False, False, False)

        ' ComboBox3 is bound to the type table for editing; ComboBox8 below is a separate filter
        ' list built from the same rows.
        ComboBox3.DataSource = TabloG1
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.ValueMember = "a_id"

        ComboBox8.Items.Clear()
        ComboBox8.Items.Add("Tümü")
        For i = 0 To TabloG1.Rows.Count - 1
            ' Each filter entry is the name padded by Yasla to 100 characters, a space, then the
            ' id. B_Bul_Click and ComboBox8_SelectedIndexChanged read the id from character 101
            ' onward, so Yasla must return exactly 100 characters. Example: a name padded to 100
            ' characters plus " 7" gives Mid(...,101) = " 7", Trim "7", Val 7.
            ComboBox8.Items.Add(Yasla(NULA(TabloG1, i, "a_adi"), 100, "SOL") + " " & NULN(TabloG1, i, "a_id"))
        Next
        ' Setting index 0 fires ComboBox8_SelectedIndexChanged, which fills ComboBox9 with every
        ' subtype. ComboBox9 gets no other initial fill.
        ComboBox8.SelectedIndex = 0

        Dim TabloSNF As New DataTable
        ' Classes are ordered by id so the edit combo lists them in a fixed order.
        SQLis = "SELECT a_id, a_adi FROM TBL_FR_SINIF ORDER BY a_id"
        TabloSNF = SQL_TABLO(SQLis, "TABLO", False, False, False)
        ComboBox6.DataSource = TabloSNF
        ComboBox6.DisplayMember = "a_adi"
        ComboBox6.ValueMember = "a_id"

        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("Tümü")
        ' The "Tümü" entry has no text past character 100, so its parsed id is 0 and the search
        ' applies no class filter.
        For i = 0 To TabloSNF.Rows.Count - 1
            ComboBox5.Items.Add(Yasla(NULA(TabloSNF, i, "a_adi"), 100, "SOL") + " " & NULN(TabloSNF, i, "a_id"))
        Next
        ComboBox5.SelectedIndex = 0


        Dim SQLis2 As String = ""
        Dim Tablo2 As New DataTable
        SQLis2 = "SELECT a_id, a_adi FROM TBL_FR_GRUP2"
        ' Loads the subtypes for whatever type ComboBox3 selected when it was bound.
        SQLis2 = SQLis2 & " WHERE  a_a_id = " & Val(ComboBox3.SelectedValue)
        Tablo2 = SQL_TABLO(SQLis2, "TABLO", False, False, False)

        ComboBox4.DataSource = Tablo2
        ComboBox4.DisplayMember = "a_adi"
        ComboBox4.ValueMember = "a_id"

        ' From here on Tag "0" keeps the user on whichever tab code last selected.
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"
    End Sub

    ''' <summary>
    ''' Builds the search SQL from the filter controls. The LEFT OUTER JOINs keep reports whose
    ''' class, type or subtype row is missing, with null names in those columns.
    ''' </summary>
    Private Sub B_Bul_Click(sender As System.Object, e As System.EventArgs) Handles B_Bul.Click
        Dim SQL As String = ""
        Dim Tablo As New DataTable

        Dim SQLTUR As String = ""
        Dim SQLBAG As String = ""
        Dim SQLSON As String = ""

        Dim ARAG1 As Long = 0
        Dim ARAG2 As Long = 0
        Dim ARSNF As Long = 0

        ' Example: a ComboBox5 entry with " 3" after the 100-character name gives ARSNF 3 and adds
        ' "S.a_id = 3". "Tümü" gives 0 and no condition.
        ARSNF = Val(Trim(Mid(ComboBox5.Text, 101, Len(ComboBox5.Text))))
        ARAG1 = Val(Trim(Mid(ComboBox8.Text, 101, Len(ComboBox8.Text))))
        ARAG2 = Val(Trim(Mid(ComboBox9.Text, 101, Len(ComboBox9.Text))))

        Select Case ComboBox1.Text
            Case "Adi"
                SQLTUR = KUL.tfrm & "SAS_Fr_Rapor.a_kod"
        End Select

        Select Case ComboBox2.Text
            Case "Benzer"
                ' "Benzer" is a prefix match: typing Sat produces a_adi LIKE 'Sat%'. "Ayni" needs
                ' the exact name.
                SQLBAG = "LIKE"
                SQLSON = "%"
            Case "Ayni"
                SQLBAG = "="
                SQLSON = ""
        End Select

        SQL = ""
        SQL = "SELECT R.a_id, S.a_id As Sinif_Id, S.a_adi As Sinif_Adi, G1.a_id AS G1_ID, G1.a_adi AS G1_ADI, G2.a_id AS G2_ID, G2.a_adi AS G2_ADI, "
        SQL = SQL & " R.a_adi, R.a_g1_id, R.a_g2_id, R.a_fadi"
        SQL = SQL & " FROM "
        SQL = SQL & " TBL_FR_RAPOR AS R LEFT OUTER JOIN"
        SQL = SQL & " TBL_FR_GRUP2 AS G2 ON R.a_g2_id = G2.a_id LEFT OUTER JOIN"
        SQL = SQL & " TBL_FR_GRUP1 AS G1 ON R.a_g1_id = G1.a_id LEFT OUTER JOIN"
        SQL = SQL & " TBL_FR_SINIF AS S ON R.a_sinif = S.a_id"
        ' The always-present base condition lets every optional filter below start with AND.
        SQL = SQL & " WHERE (R.a_id <> 0 )"
        If TextBox1.Text <> "" Then
            ' Single quotes in the typed text are doubled so they stay inside the SQL literal.
            SQL = SQL & " AND (R.a_adi " & SQLBAG & " '" & TextBox1.Text.Replace("'", "''") & SQLSON & "' )"
        End If
        If ARSNF <> 0 Then
            SQL = SQL & " AND (S.a_id = " & ARSNF & ")"
        End If
        If ARAG1 <> 0 Then
            SQL = SQL & " AND (R.a_g1_id = " & ARAG1 & ")"
        End If
        If ARAG2 <> 0 Then
            SQL = SQL & " AND (R.a_g2_id = " & ARAG2 & ")"
        End If

        Tablo = SQL_TABLO(SQL, "T", False, False, False)
        ' The row count goes to LKAYSAY, and the full SQL is shown in V_SQL below.
        LKAYSAY.Text = Tablo.Rows.Count
        DGV1.DataSource = Tablo
        DGV1.Focus()

        V_SQL.Text = SQL

    End Sub
    ''' <summary>
    ''' Called by B_Sec_Click and Button4_Click with a report id. It reads the report server
    ''' settings, rebuilds the report file from a_file and opens FR_Goster on it.
    ''' </summary>
    Public Sub FR_Show(ByVal IDD As Long)
        Dim SQL As String = ""
        Dim Rapor_SQL As String = ""
        Dim Tablo As New DataTable
        Dim Rapor_DOS As String = ""
        Dim DOSYAX As String = ""
        Dim SQLTUR As String = ""
        Dim ARX As Long = 0
        Dim ARY As Long = 0
        Dim ARZ As Long = 0
        Dim Y_IP As String = ""
        Dim Y_US As String = ""
        Dim Y_PA As String = ""
        Dim Y_DB As String = ""
        Dim R_PTH As String = ""

        '******* YEREL SUNUCU TABLOSU OKUNUR
        SQL = ""
        SQL = "SELECT a_ip, a_user, a_pas, a_dataname, a_rapyol"
        SQL = SQL & " FROM tbl_psraserver"
        ' This SQL_TABLO call takes B_SQL as an extra first argument, unlike the report queries
        ' after it.
        Tablo = SQL_TABLO(B_SQL, SQL, "T", False, False, False)

        ' An empty a_ip counts as "report settings not defined": FARE(Me, 0) runs, a message is
        ' shown and nothing is opened. R_PTH, read here, is the folder for every file written
        ' below.
        If Trim(NULA(Tablo, 0, "a_ip")) <> "" Then
            Y_IP = Trim(NULA(Tablo, 0, "a_ip").ToString)
            Y_US = Trim(NULA(Tablo, 0, "a_user").ToString)
            Y_PA = Trim(NULA(Tablo, 0, "a_pas").ToString)
            Y_DB = Trim(NULA(Tablo, 0, "a_dataname").ToString)
            R_PTH = Trim(NULA(Tablo, 0, "a_rapyol").ToString)
            ' For remote internet users a configured PRM_RaporIP replaces the stored server
            ' address; an empty one keeps the stored address.
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If KUL.PRM_RaporIP <> "" Then
                    Y_IP = KUL.PRM_RaporIP
                End If
            End If
        Else
            FARE(Me, 0)
            SORU("Dikkat!!", "Rapor Tanımları Yapılmamış..!!", "T")
            Exit Sub
        End If

        SQL = ""
        SQL = "SELECT a_id, a_adi, a_g1_id, a_g2_id, a_fadi, a_file, a_sql"
        SQL = SQL & " FROM TBL_FR_RAPOR"
        SQL = SQL & " WHERE(a_id = " & IDD & ")"

        Tablo = SQL_TABLO(SQL, "Tablo", False, False, False)
        If Tablo.Rows.Count = 0 Then
            MKUTU("Gösterilmek İstenilen Rapor Kaydı Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        ' sifre_uret(8) supplies the base of the name for the .frx file written below; only that
        ' name, not the path, is passed on to FR_Goster.
        DOSYAX = sifre_uret(8) & ".frx"

        Rapor_SQL = NULA(Tablo, 0, "a_sql")
        Rapor_DOS = NULA(Tablo, 0, "a_file")

        ' a_file is hex text with two digits per byte, so it must hold an even number of digits.
        ARY = Len(Rapor_DOS)
        Try
            IO.File.Delete(R_PTH & DOSYAX)
        Catch ex4 As Exception
        End Try

        ' Upper bound ARY/2 - 1 gives ARY/2 bytes. Example: "0A0B0C" has ARY 6, giving 3 bytes.
        ' The loop reads positions 1, 3 and 5, and Val("&H0A") etc. gives 10, 11, 12.
        Dim DOS(ARY / 2 - 1) As Byte
        ARZ = 0
        For ARX = 1 To ARY Step 2
            DOS(ARZ) = Val("&H" & Mid(Rapor_DOS, ARX, 2))
            ARZ = ARZ + 1
        Next
        Try
            ' The old TMP.ZIP must be removed, because WriteAllBytes below is called with append
            ' True and would otherwise add to the previous file. Delete failures are ignored.
            IO.File.Delete(R_PTH & "TMP.ZIP")
        Catch ex4 As Exception
        End Try

        Try
            ' A write failure shows the exception message and stops before any decompression.
            My.Computer.FileSystem.WriteAllBytes(R_PTH & "TMP.ZIP", DOS, True)
        Catch ex2 As Exception
            SORU("Uyarı", ex2.Message, "T")
            Exit Sub
        End Try

        ' Gzip-decompresses TMP.ZIP, reads it as text and writes it as UTF-8 to the .frx name,
        ' overwriting it. The Using block closes all three streams before FR_Goster is created.
        Using ZIPDAT1 As System.IO.FileStream = New System.IO.FileStream(R_PTH & "TMP.ZIP", IO.FileMode.Open),
              UNZ1 As System.IO.Compression.GZipStream = New System.IO.Compression.GZipStream(ZIPDAT1, System.IO.Compression.CompressionMode.Decompress),
              oku1 As New IO.StreamReader(UNZ1)
            My.Computer.FileSystem.WriteAllText(R_PTH & DOSYAX, oku1.ReadToEnd, False, System.Text.Encoding.UTF8)
        End Using
        ' FR_Goster gets the id, the bare .frx file name, mode "SQL" and the stored SQL, and opens
        ' as an MDI child of genel.F_ANA.
        Dim F As New FR_Goster
        F.R_ID = IDD
        F.R_DOSYA = DOSYAX
        F.R_TUR = "SQL"
        F.R_SQL = Rapor_SQL

        F.MdiParent = genel.F_ANA
        F.Show()

    End Sub
    Private Sub B_Sec_Click(sender As System.Object, e As System.EventArgs) Handles B_Sec.Click
        Dim IDD As Long = 0
        Try
            ' Same selection check as Duzelt. With no current cell, no report is opened.
            IDD = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value

        Catch ex As Exception
            MKUTU("Düzeltilmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try

        FR_Show(IDD)

    End Sub
    ''' <summary>
    ''' Starts a new record. The "YENİ KAYIT" text is what makes B_Kaydet_Click insert. The combos
    ''' keep their last selections as defaults.
    ''' </summary>
    Private Sub B_Ekle_Click(sender As System.Object, e As System.EventArgs) Handles B_Ekle.Click
        temizle()

        B_Kaydet.Enabled = True
        L_KKON.Text = "YENİ KAYIT"
        L_KKON.ForeColor = Color.Red
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"
        Tmetin1.Focus()

    End Sub

    ''' <summary>
    ''' Edit mode: fields load with saving enabled.
    ''' </summary>
    Private Sub B_Duzelt_Click(sender As System.Object, e As System.EventArgs) Handles B_Duzelt.Click
        Duzelt("D")
    End Sub
    ''' <summary>
    ''' View mode: fields load with the save button disabled.
    ''' </summary>
    Private Sub B_incele_Click(sender As System.Object, e As System.EventArgs) Handles B_incele.Click
        Duzelt("İ")
    End Sub
    Private Sub TabControl1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Enter
    End Sub
    ''' <summary>
    ''' A second guard behind Selecting: if the index changes while locked, it is forced back to the
    ''' list tab. Tag is raised during that change so the handler does not act on its own change.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        If TabControl1.Tag = "0" Then
            TabControl1.Tag = "1"
            TabControl1.SelectedIndex = 0
            TabControl1.Tag = "0"
        End If


    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter runs the search and moves to the grid only when it has rows, so an empty result
        ' keeps focus in the search box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            B_Bul.PerformClick()
            e.Handled = True
            If DGV1.Rows.Count <> 0 Then
                DGV1.Focus()
            End If
        End If
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            DGV1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Double-click always edits, whatever CT_Mod is.
    ''' </summary>
    Private Sub DGV1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles DGV1.DoubleClick
        B_Duzelt.PerformClick()
    End Sub
    Private Sub DGV1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' CT_Mod picks between editing and showing the report. Other values make Enter do
            ' nothing apart from being marked handled.
            If CT_Mod = 0 Then B_Duzelt.PerformClick()
            If CT_Mod = 1 Then B_Sec.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Escape in the grid goes back to the search box; together with TextBox1_KeyPress this lets
    ''' Escape move between the two.
    ''' </summary>
    Private Sub DGV1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DGV1.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order; the first empty field shows a message, takes focus and stops
    ''' the save. Val(SelectedValue) = 0 treats both no selection and id 0 as empty.
    ''' </summary>
    Private Sub B_Kaydet_Click(sender As System.Object, e As System.EventArgs) Handles B_Kaydet.Click
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim SONID As Long = 0
        Dim ACIK As Long = 0

        If Val(ComboBox6.SelectedValue) = 0 Then
            MKUTU("Rapor Sınıfı Boş Olamaz.", "T", "Uyarı")
            ComboBox6.Focus()
            Exit Sub
        End If

        If Val(ComboBox3.SelectedValue) = 0 Then
            MKUTU("Rapor Türü Boş Olamaz.", "T", "Uyarı")
            ComboBox3.Focus()
            Exit Sub
        End If

        If Val(ComboBox4.SelectedValue) = 0 Then
            MKUTU("Rapor Alt Türü Boş Olamaz.", "T", "Uyarı")
            ComboBox4.Focus()
            Exit Sub
        End If

        If Tmetin1.Metin.Text = "" Then
            MKUTU("Rapor Adı boş bırakılamaz.", "T", "Uyarı")
            Tmetin1.Focus()
            Exit Sub
        End If

        If Tmetin2.Metin.Text = "" Then
            MKUTU("Rapor Dosya Adı boş bırakılamaz.", "T", "Uyarı")
            Tmetin2.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            MKUTU("Rapor SQL Cümlesi boş bırakılamaz.", "T", "Uyarı")
            TextBox2.Focus()
            Exit Sub
        End If

        ' L_KKON.Text is the mode flag and is compared exactly, so the texts set in Duzelt,
        ' B_Ekle_Click and below must match these literals.
        If L_KKON.Text = "YENİ KAYIT" Then
            SQL = ""
            SQL = "SELECT a_id, a_adi"
            SQL = SQL & " FROM TBL_FR_RAPOR"
            SQL = SQL & " WHERE (a_adi = '" & Tmetin1.Metin.Text.Replace("'", "''") & "')"

            Tablo = SQL_TABLO(SQL, "ODA", False, False, False)
            ' Blocks the insert when a stored name equals the typed name under VB string
            ' comparison.
            If NULA(Tablo, 0, "a_adi") = Tmetin1.Metin.Text Then
                MKUTU(NULA(Tablo, 0, "a_adi") & " kaydı zaten var. Lütfen değiştiriniz.", "T", "Uyarı")
                Tmetin1.Focus()
                Exit Sub
            End If

            SQL = ""
            SQL = "SELECT MAX(a_id) AS EB"
            SQL = SQL & " FROM TBL_FR_RAPOR"

            Tablo = SQL_TABLO(SQL, "firma", False, False, False)
            ' The new id is the current maximum plus one. Example: MAX(a_id) 41 gives 42.
            SONID = NULN(Tablo, 0, "EB") + 1
            ' Every new record gets this fixed a_file value. FR_Show turns it into bytes two hex
            ' digits at a time and gunzips them, so any replacement must also be gzip data written
            ' as hex digits.
            Dim DOS As String = ""
            DOS = "1F8B0800000000000400EDBD07601C499625262F6DCA7B7F4AF54AD7E074A10880601324D8904010ECC188CDE692EC1D69472329AB2A81CA6556655D661640CCED9DBCF7DE7BEFBDF7DE7BEFBDF7BA3B9D4E27F7DFFF3F5C6664016CF6CE4ADAC99E2180AAC81F3F7E7C1F3F221EFF1EEF16657A99D74D512D3FFB6877BCF3519A2FA7D5AC585E7CF6D1BA3DDF3EF8E8F738FA8D93C7AFF25555B7A9FC385B9E57E3933ACFDA7CF6D9473B0777F776E87F3B0FD3DD9D473B9F3EDA21205EC32F08DA79116DB97B3F68C920ABFA271D3ABBE34F3F259C0883347DFCB498B6F479565FDF950FE4D597D9459EBEC816F9671FE1D75D696DBF7E53B465FE245BCEB48DF7E9EE47E9778B593BFFECA307BB07E3BD8FD26FE7C5C5BCFDECA37B0FC6071FDD357000F5DB7936CB6B0F8CFB90A0BCA9569F7DB4BF4B2F0D00DC3B18DFBBEF203ECDDACC83853F0D9407FB6350250EE6C1FDF1A7215ECFAAAAEDE1251F1A88BBF7EF8D1F0C82A4BF1E2AC8C7771D4131E7FAE7D16F9CFC3FE47917F427020000"

            SQL = ""
            SQL = "INSERT INTO TBL_FR_RAPOR"
            SQL = SQL & " (a_id, a_adi, a_sinif, a_g1_id, a_g2_id, a_fadi, a_file, a_sql)"
            SQL = SQL & " VALUES ("
            SQL = SQL & " " & SONID & ", "
            SQL = SQL & " '" & Tmetin1.Metin.Text.Replace("'", "''") & "', "
            SQL = SQL & " " & Val(ComboBox6.SelectedValue) & ", "
            SQL = SQL & " " & Val(ComboBox3.SelectedValue) & ", "
            SQL = SQL & " " & Val(ComboBox4.SelectedValue) & ", "
            SQL = SQL & " '" & Tmetin2.Metin.Text.Replace("'", "''") & "', "
            SQL = SQL & " '" & DOS & "', "
            SQL = SQL & " '" & TextBox2.Text.Replace("'", "''") & "' "
            SQL = SQL & ")"

            ' After a good insert the form switches to "ESKİ KAYIT" and stores the new id, so a
            ' second save updates this row instead of inserting another.
            If SQL_KOS(SQL, True) = True Then
                MKUTU("Kayıt Eklendi", "T", "Bilgi")
                L_KKON.Tag = SONID
                L_KKON.Text = "ESKİ KAYIT"
                L_KKON.ForeColor = Color.Green
                Tmetin1.Focus()
            Else
                MKUTU("Kayıt Eklenirken Hata Oluştu.", "T", "Hata")
            End If
            ' Needed because L_KKON.Text is now "ESKİ KAYIT"; falling through would run the UPDATE
            ' block straight away in the same click.
            Exit Sub
        End If

        ' The UPDATE does not touch a_file, so the stored report file survives edits of the other
        ' fields.
        If L_KKON.Text = "ESKİ KAYIT" Then
            SQL = ""
            SQL = "Update TBL_FR_RAPOR"
            SQL = SQL & " SET "
            SQL = SQL & " a_adi   = '" & Tmetin1.Metin.Text.Replace("'", "''") & "', "
            SQL = SQL & " a_fadi  = '" & Tmetin2.Metin.Text.Replace("'", "''") & "', "
            SQL = SQL & " a_sinif = " & Val(ComboBox6.SelectedValue) & ", "
            SQL = SQL & " a_g1_id = " & Val(ComboBox3.SelectedValue) & ", "
            SQL = SQL & " a_g2_id = " & Val(ComboBox4.SelectedValue) & ", "
            SQL = SQL & " a_sql   = '" & TextBox2.Text.Replace("'", "''") & "' "
            ' The row to change comes from L_KKON.Tag, set by Duzelt or by the insert above.
            SQL = SQL & " WHERE(a_id = " & Val(L_KKON.Tag) & ")"

            If SQL_KOS(SQL, True) Then
                MKUTU("Kayıt Güncellendi", "T", "Bilgi")
                Tmetin1.Focus()
            Else
                MKUTU("Kayıt Güncellemede Hata Oluştu.", "T", "Hata")
            End If
        End If

    End Sub
    Private Sub B_Sil_Click(sender As System.Object, e As System.EventArgs) Handles B_Sil.Click
        Dim IDD As Long = 0
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim Soru As String
        Try
            ' Reads the id from the grid, then checks the row still exists before asking for
            ' confirmation.
            IDD = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value

        Catch ex As Exception
            MKUTU("Silinmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try
        SQL = ""
        SQL = "SELECT  a_id, a_adi "
        SQL = SQL & " FROM TBL_FR_RAPOR"
        SQL = SQL & " WHERE(a_id = " & IDD & ")"

        Tablo = SQL_TABLO(SQL, "Tablo", False, False, False)
        If Tablo.Rows.Count = 0 Then
            MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        ' With "HE" MKUTU asks a yes/no question and returns the answer. Only XL_Hayir cancels;
        ' any other answer goes on to delete.
        Soru = MKUTU(NULA(Tablo, 0, "a_adi") & " kaydını silmek istiyor musunuz ? ", "HE", "Uyarı")
        If Soru = XL_Hayir Then
            DGV1.Focus()
            Exit Sub
        End If

        SQL = ""
        SQL = "DELETE FROM TBL_FR_RAPOR"
        SQL = SQL & " WHERE(a_id = " & IDD & ")"

        ' A failed delete gets the same message as a missing record.
        If SQL_KOS(SQL, True) = False Then
            MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        ' Removes the TBL_FR_RAPKR rows stored under the same a_id; Button5_Click copies them
        ' along with a report. This call passes B_SQL, and its result does not change the message
        ' shown.
        SQL = "DELETE "
        SQL = SQL & " FROM TBL_FR_RAPKR "
        SQL = SQL & " WHERE a_id = " & IDD & ""
        SQL_KOS(B_SQL, SQL, False)

        MKUTU("Kayıt Silindi", "T", "Bilgi")
        ' Reruns the search so the deleted row leaves the grid.
        B_Bul.PerformClick()
        DGV1.Focus()

    End Sub
    ''' <summary>
    ''' Enter moves from ComboBox1 to ComboBox2, then TextBox1, where Enter starts the search.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ComboBox2.Focus()
        End If
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Main tab lock: while Tag is "0", any tab change is cancelled before it happens.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        If TabControl1.Tag = "0" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Rebinds ComboBox4 to the subtypes of the chosen type. Any exception leaves the previous
    ''' subtype list in place.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim Soru As String = ""
        Dim TPD As New DataTable
        Try
            SQL = "SELECT a_id, a_adi, a_a_id FROM TBL_FR_GRUP2 WHERE a_a_id = " & Val(ComboBox3.SelectedValue)
            Tablo = SQL_TABLO(SQL, "TABLO", False, False, False)
            ComboBox4.DataSource = Tablo
            ComboBox4.DisplayMember = "a_adi"
            ComboBox4.ValueMember = "a_id"
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim i As Integer = 0
        Dim TurNo As Long = 0
        ' Uses the same character-101 parsing as B_Bul_Click. "Tümü" gives 0, so no WHERE is added
        ' and every subtype is listed.
        TurNo = Val(Trim(Mid(ComboBox8.Text, 101, Len(ComboBox8.Text))))

        SQL = ""
        SQL = "SELECT a_id, a_adi, a_a_id"
        SQL = SQL & " FROM TBL_FR_GRUP2"
        If TurNo <> 0 Then
            SQL = SQL & " WHERE(a_a_id = " & TurNo & ")"
        End If

        Tablo = SQL_TABLO(SQL, "T", False, False, False)

        ComboBox9.Items.Clear()
        ComboBox9.Items.Add("Tümü")
        For i = 0 To Tablo.Rows.Count - 1
            ComboBox9.Items.Add(Yasla(NULA(Tablo, i, "a_adi"), 100, "SOL") + " " & NULN(Tablo, i, "a_id"))
        Next
        ' ComboBox9 resets to "Tümü" on every type change, so a subtype filter from another type
        ' is never kept.
        ComboBox9.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the type and subtype definition forms as MDI children. ComboBox3 and ComboBox8 are
    ''' only bound and filled in Fr_Rapor_Load.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim F As New Fr_tur
        F.MdiParent = genel.F_ANA
        F.Show()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim F As New Fr_Tur2
        F.MdiParent = genel.F_ANA
        F.Show()
    End Sub

    ''' <summary>
    ''' Filters are stored against a report id, so the record must be saved first. Fr_Kriter opens
    ''' modally with L_KKON.Tag as RAPOR_ID.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If L_KKON.Text = "YENİ KAYIT" Then
            MKUTU("Henüz kaydedilmemiş rapora filtre oluşturulamaz.", "T", "Uyarı")
            Exit Sub
        End If
        Dim F1 As New Fr_Kriter
        F1.RAPOR_ID = Val(L_KKON.Tag)
        F1.ShowDialog()
    End Sub

    ''' <summary>
    ''' FR_Show reads a_file and a_sql from the database, so unsaved edits in TextBox2 do not affect
    ''' the preview.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If L_KKON.Text = "YENİ KAYIT" Then
            MKUTU("Henüz kaydedilmemiş rapor gösterilemez.", "T", "Uyarı")
            Exit Sub
        End If

        FR_Show(Val(L_KKON.Tag))
    End Sub

    ''' <summary>
    ''' Copies the selected report under id MAX+1 with "Kopya " before its name. Then it copies its
    ''' TBL_FR_RAPKR rows under the new id.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim IDD As Long = 0
        Dim SQL As String = ""
        Dim Tablo As New DataTable
        Dim SONID As Long = 0

        Try
            IDD = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value

        Catch ex As Exception
            MKUTU("Kopyalanmak İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try
        SQL = ""
        SQL = "SELECT MAX(a_id) AS EB"
        SQL = SQL & " FROM TBL_FR_RAPOR"

        Tablo = SQL_TABLO(SQL, "firma", False, False, False)
        SONID = NULN(Tablo, 0, "EB") + 1

        SQL = "INSERT INTO TBL_FR_RAPOR"
        SQL = SQL & " (a_id, a_adi, a_sinif, a_g1_id, a_g2_id, a_fadi, a_file, a_sql)"
        ' INSERT ... SELECT copies the columns on the server, including a_file. The + joins the
        ' prefix to the name as a string.
        SQL = SQL & " Select " & SONID & " As a_id, 'Kopya ' + a_adi As a_adi, a_sinif, a_g1_id, a_g2_id, a_fadi, a_file, a_sql "
        SQL = SQL & " From TBL_FR_RAPOR "
        SQL = SQL & " Where a_id = " & IDD & ""

        If SQL_KOS(SQL, True) = True Then


            SQL = ""
            SQL = "INSERT INTO TBL_FR_RAPKR"
            SQL = SQL & " (a_id, a_sira, a_tur, a_sanal, a_adi, a_kos, a_deg1, a_deg2, a_bag, a_bsql)"
            SQL = SQL & " Select " & SONID & " As a_id, a_sira, a_tur, a_sanal, a_adi, a_kos, a_deg1, a_deg2, a_bag, a_bsql "
            SQL = SQL & " From TBL_FR_RAPKR "
            SQL = SQL & " Where a_id = " & IDD & ""
            ' The criteria copy's result is ignored; the success message and refresh follow once
            ' the report row itself was copied.
            If SQL_KOS(SQL, False) = True Then
            End If

            MKUTU("Rapor Kopyalandı", "T", "Bilgi")
            B_Bul.PerformClick()

        End If

    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' Saves the current column layout under the "DGV1" key that Fr_Rapor_Load reads with
        ' KOLON_OKU.
        Tablo_Kolon_Kaydet("DGV1", DGV1, Me)
        MKUTU("Tablo Kolon Ayarları Kaydedildi", "T", "Bilgi")
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Replaces the current KUL.tper and KUL.tfrm values in the SQL with the @tper@ and @tfrm@
        ' markers. Example: if KUL.tfrm were "F1." then "FROM F1.TBL" becomes "FROM @tfrm@TBL".
        ' Button8_Click does the reverse.
        TextBox2.Text = TextBox2.Text.Replace(KUL.tper, "@tper@")
        TextBox2.Text = TextBox2.Text.Replace(KUL.tfrm, "@tfrm@")
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ' Puts the current KUL values back in place of the markers. tper is replaced before tfrm,
        ' as in Button7_Click.
        TextBox2.Text = TextBox2.Text.Replace("@tper@", KUL.tper)
        TextBox2.Text = TextBox2.Text.Replace("@tfrm@", KUL.tfrm)
    End Sub
End Class
