' Maintains the two-level list of names kept in TBL_FR_GRUP2, where each row points through a_a_id
' to a parent row in TBL_FR_GRUP1. The first tab searches and lists rows in DGV1, and the second
' tab edits one row. Duzelt and B_Ekle fill the edit tab and set L_KKON to "ESKİ KAYIT" or "YENİ
' KAYIT", and B_Kaydet uses that text to choose between UPDATE and INSERT. L_KKON.Tag carries the
' a_id being edited. TabControl1.Tag is a shared flag that blocks user tab switching, so every
' programmatic switch sets it to "1" first and back to "0" afterwards.
Imports eyaz.eyazdll4
Imports DevExpress.XtraEditors

Public Class Fr_Tur2
    Public CT_Kod
    Public CT_Adi
    ''' <summary>
    ''' Controls what Enter does in DGV1: 0 opens the current row for editing, and 1 presses B_Sec
    ''' instead.
    ''' </summary>
    Public CT_Mod As Integer = 0

    ''' <summary>
    ''' Escape presses B_Cik2, which returns to the list tab without saving.
    ''' </summary>
    Public Sub EYAZ_KeyPress(Ad As String, Sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Escape)
                e.Handled = True
                B_Cik2.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Alt+K moves focus to the save button. It does not click the button.
    ''' </summary>
    Public Sub EYAZ_KeyDown(Ad As String, Sender As Object, e As KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.K Then
            e.Handled = True
            B_Kaydet.Focus()
        End If
    End Sub
    Public Sub EYAZ_LostFocus(Ad As String, sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Tur "D" opens the row for editing with save enabled, and "İ" opens it for viewing with save
    ''' disabled. The grid row only supplies the key. The name and parent are read again from the
    ''' database, so the form shows the stored values, not possibly stale grid values.
    ''' </summary>
    Private Sub Duzelt(Tur As String)
        Dim Kod As Int64
        Dim a_a_id As Int64
        Dim Sql As String = ""
        Dim Dt As DataTable = New DataTable
        Dim Sql_S As String = ""
        Dim Dt_S As DataTable = New DataTable
        Dim Dt_A10 As DataTable = New DataTable
        Call temizle()
        ' Any failure reading the current row, such as no current cell after an empty search, is
        ' treated as "nothing selected".
        Try
            Kod = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value
            a_a_id = DGV1.Item("a_a_id", DGV1.CurrentCell.RowIndex).Value
        Catch ex As Exception
            Call MKUTU("Düzeltilmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try


        Sql = ""
        Sql = "SELECT a_id, a_adi, a_a_id "
        Sql = Sql & " FROM TBL_FR_GRUP2"
        Sql = Sql & " WHERE(a_id = " & Kod & ")"
        Dt = SQL_TABLO(Sql, "Tablo", False, False, False)

        If Dt.Rows.Count = 0 Then
            Call MKUTU("Düzeltilmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
        Else
            ' The a_id is kept in the label's Tag, and B_Kaydet uses it as the WHERE key of the
            ' UPDATE and to exclude this row from the duplicate check.
            L_KKON.Tag = NULN(Dt, 0, "a_id")
            Tmetin2.Metin.Text = NULA(Dt, 0, "a_adi")
            ' The parent is shown by name, looked up in TBL_FR_GRUP1 from the stored a_a_id.
            ComboBox3.Text = VT_BILGI("TBL_FR_GRUP1", "a_id", "a_adi", NULN(Dt, 0, "a_a_id"))

            If Tur = "D" Then : B_Kaydet.Enabled = True : End If
            If Tur = "İ" Then : B_Kaydet.Enabled = False : End If
            ' Tag is set to "1" around the index change so TabControl1_Selecting does not cancel
            ' it.
            L_KKON.Text = "ESKİ KAYIT" : L_KKON.ForeColor = Color.Green : TabControl1.Tag = "1" : TabControl1.SelectedIndex = 1 : TabControl1.Tag = "0"
            Tmetin2.Focus()
        End If
    End Sub
    Private Sub temizle()
        Tmetin2.Metin.Text = ""
    End Sub

    Private Sub B_Cik_Click(sender As Object, e As EventArgs) Handles B_Cik.Click
        ' Disposes the form, unlike B_Sec, which only hides it.
        Me.Dispose()
    End Sub
    Private Sub B_Cik2_Click(sender As Object, e As EventArgs) Handles B_Cik2.Click
        TabControl1.Tag = "1" : TabControl1.SelectedIndex = 0 : TabControl1.Tag = "0"
    End Sub
    Private Sub Fr_Tur2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Sql As String = ""
        Dim Dt As DataTable = New DataTable
        '/////////////////////////////////////////////////////////////////////////////////
        'COMBOBOX
        '/////////////////////////////////////////////////////////////////////////////////
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Adı")
        ComboBox1.SelectedIndex = 0

        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("Benzer")
        ComboBox2.Items.Add("Ayni")
        ComboBox2.SelectedIndex = 0

        '///////////////////////////////////////////////////////////////////////////////
        'DGV1 ayarlar
        '///////////////////////////////////////////////////////////////////////////////
        Dim IZG As New IZGARA2
        Dim DGVFONT As Font = New Font("Arial", 10, FontStyle.Regular)
        ' The column names match the aliases that B_Bul selects (a_id, AD_TUR, a_adi, a_a_id).
        ' Duzelt and B_Sil read a_id and a_a_id back by these names, so renaming either side
        ' breaks them.
        IZG.Kolon_Ekle(DGV1, "T", 0, "Alt Tür Id", "a_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DGVFONT)
        IZG.Kolon_Ekle(DGV1, "T", 1, "Tür Adı", "AD_TUR", 250, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, DGVFONT)
        IZG.Kolon_Ekle(DGV1, "T", 2, "Alt Tür Adı", "a_adi", 500, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, DGVFONT)
        IZG.Kolon_Ekle(DGV1, "T", 3, "Tür Id", "a_a_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, DGVFONT)

        Tmetin2.ENT_GIT = B_Kaydet : Tmetin2.YUK_GIT = Tmetin2
        Tmetin2.Yukle("Tmetin2", Color.Blue, Color.LightSteelBlue, Color.Black, Color.White, 200, "", Me)

        'SQL
        Sql = ""
        Sql = "SELECT a_id, a_adi FROM TBL_FR_GRUP1"
        Dt = SQL_TABLO(Sql, "Tablo", False, False, False)

        ' The combo shows parent names but yields the parent's a_id as SelectedValue, which
        ' B_Kaydet writes into a_a_id.
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DataSource = Dt

        ' Starts on the list tab with the flag at "0", so the user cannot open the edit tab
        ' directly.
        TabControl1.SelectedIndex = 0 : TabControl1.Tag = "0"
    End Sub

    Private Sub B_Bul_Click(sender As Object, e As EventArgs) Handles B_Bul.Click
        Dim Sql As String = ""
        Dim Dt As DataTable = New DataTable

        Dim A_1 As String = ""
        Dim A_2 As String = ""
        Dim A_3 As String = ""


        Dim Lks As String = ComboBox1.Text
        Select Case Lks
            ' "Adı" is the only search field, so A_1 is always M.a_adi when the list is unchanged.
            Case Is = "Adı" : A_1 = "M.a_adi"
        End Select

        Lks = ComboBox2.Text
        Select Case Lks
            ' "Benzer" gives a prefix match. For example, typing "Ab" builds WHERE (M.a_adi LIKE
            ' 'Ab%'), while "Ayni" builds WHERE (M.a_adi = 'Ab').
            Case "Benzer" : A_2 = "LIKE" : A_3 = "%"
            Case "Ayni" : A_2 = "=" : A_3 = ""
        End Select

        Sql = ""
        Sql = "SELECT M.a_id, T.a_adi AS AD_TUR, M.a_adi, M.a_a_id"
        Sql = Sql & " FROM        "
        Sql = Sql & " TBL_FR_GRUP2 AS M INNER JOIN"
        ' Because of the inner join, rows whose a_a_id has no matching TBL_FR_GRUP1 row are not
        ' listed.
        Sql = Sql & " TBL_FR_GRUP1 AS T ON M.a_a_id = T.a_id"
        ' Single quotes are doubled so the text stays inside the literal. For example, O'Neil
        ' becomes 'O''Neil'.
        Sql = Sql & " WHERE (" & A_1 & " " & A_2 & " '" & Replace(TextBox1.Text, "'", "''") & A_3 & "')"
        Sql = Sql & " ORDER BY M.a_adi"
        Dt = SQL_TABLO(Sql, "T", False, False, False)
        LKAYSAY.Text = Dt.Rows.Count
        DGV1.DataSource = Dt
        DGV1.Focus()
        ' The final SQL text is shown in V_SQL, and the row count in LKAYSAY.
        V_SQL.Text = Sql
    End Sub

    Private Sub B_Sec_Click(sender As Object, e As EventArgs) Handles B_Sec.Click
        ' Hides rather than disposes, so the form instance and its grid stay alive after a pick.
        Me.Visible = False
    End Sub

    Private Sub B_Ekle_Click(sender As Object, e As EventArgs) Handles B_Ekle.Click
        Call temizle()

        B_Kaydet.Enabled = True
        L_KKON.Text = "YENİ KAYIT" : L_KKON.ForeColor = Color.Red : TabControl1.Tag = "1" : TabControl1.SelectedIndex = 1 : TabControl1.Tag = "0"
        Tmetin2.Focus()

    End Sub

    Private Sub B_Duzelt_Click(sender As Object, e As EventArgs) Handles B_Duzelt.Click
        Call Duzelt("D")
    End Sub

    Private Sub B_incele_Click(sender As Object, e As EventArgs) Handles B_incele.Click
        Call Duzelt("İ")
    End Sub

    Private Sub TabControl1_Enter(sender As Object, e As EventArgs) Handles TabControl1.Enter

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' If the index changed while the flag was "0", it is forced back to the list tab, using
        ' the same flag dance so this handler does not recurse.
        If TabControl1.Tag = "0" Then : TabControl1.Tag = "1" : TabControl1.SelectedIndex = 0 : TabControl1.Tag = "0" : End If
    End Sub

    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter runs the search and moves to the grid only when rows came back. Otherwise focus
        ' stays in the search box.
        If e.KeyChar = ChrW(Keys.Enter) Then : B_Bul.PerformClick() : e.Handled = True : If DGV1.Rows.Count = 0 Then : Else : DGV1.Focus() : End If : End If
        If e.KeyChar = ChrW(Keys.Escape) Then : e.Handled = True : DGV1.Focus() : End If
    End Sub

    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        B_Duzelt.PerformClick()
    End Sub

    Private Sub DGV1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV1.KeyDown
        ' Enter is marked handled so the grid does not also move to the next row.
        If e.KeyCode = Keys.Enter Then : e.Handled = True : If CT_Mod = 0 Then : B_Duzelt.PerformClick() : End If : If CT_Mod = 1 Then : B_Sec.PerformClick() : End If : End If
    End Sub

    Private Sub DGV1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DGV1.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then : e.Handled = True : TextBox1.Focus() : End If
    End Sub

    Private Sub B_Kaydet_Click(sender As Object, e As EventArgs) Handles B_Kaydet.Click
        Dim Sql As String = ""
        Dim Dt As DataTable = New DataTable
        Dim YER As Int64 = 0


        ' Val of the selected parent id is 0 when nothing is selected, which blocks the save.
        If Val(ComboBox3.SelectedValue) = 0 Then
            Call MKUTU("Rapor Türü Boş Olamaz.", "T", "Uyarı")
            ComboBox3.Focus() : Exit Sub
        End If

        If Tmetin2.Metin.Text = "" Then
            Call MKUTU("Ad boş bırakılamaz.", "T", "Uyarı")
            Tmetin2.Focus() : Exit Sub
        End If

        ' The label text set by B_Ekle or Duzelt decides the branch, so these strings must match
        ' exactly.
        If L_KKON.Text = "YENİ KAYIT" Then
            Sql = ""
            Sql = "SELECT a_adi"
            Sql = Sql & " FROM TBL_FR_GRUP2"
            ' Duplicates are judged per parent: the same name under a different a_a_id is allowed.
            Sql = Sql & " WHERE (a_adi = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "') AND (a_a_id = " & Val(ComboBox3.SelectedValue) & ")"
            Dt = SQL_TABLO(Sql, "ODA", False, False, False)
            If NULA(Dt, 0, "a_adi") = Tmetin2.Metin.Text Then
                Call MKUTU(NULA(Dt, 0, "a_adi") & " kayıt Zaten Var. Lütfen değiştiriniz.", "T", "Uyarı")
                Tmetin2.Focus() : Exit Sub
            End If

            Sql = ""
            ' The new key is MAX(a_id)+1 computed in the same statement. For example, with a
            ' maximum of 7 the new row gets 8, and with an empty table ISNULL yields 0+1 = 1.
            ' UPDLOCK with HOLDLOCK keeps the scanned range locked until the statement's
            ' transaction ends, so two concurrent inserts cannot read the same MAX.
            Sql = "INSERT INTO TBL_FR_GRUP2"
            Sql = Sql & " (a_id, a_adi, a_a_id)"
            Sql = Sql & " SELECT"
            Sql = Sql & " ISNULL(MAX(a_id), 0) + 1, "
            Sql = Sql & " '" & Replace(Tmetin2.Metin.Text, "'", "''") & "', "
            Sql = Sql & " " & Val(ComboBox3.SelectedValue) & " "
            Sql = Sql & " FROM TBL_FR_GRUP2 WITH (UPDLOCK, HOLDLOCK)"
            If SQL_KOS(Sql, True) Then
                Call MKUTU("Kayıt Eklendi", "T", "Bilgi")
                ' After a successful insert, the form returns to the list and repeats the last
                ' search so the new row appears.
                TabControl1.Tag = "1" : TabControl1.SelectedIndex = 0 : TabControl1.Tag = "0"
                Call B_Bul.PerformClick()
            Else
                Call MKUTU("Kayıt Eklenirken Hata Oluştu.", "T", "Hata")
            End If


        ElseIf L_KKON.Text = "ESKİ KAYIT" Then
            Sql = ""
            Sql = "SELECT a_id, a_adi"
            Sql = Sql & " FROM TBL_FR_GRUP2"
            ' The edited row's own a_id is excluded, so saving a row under its unchanged name is
            ' not reported as a duplicate.
            Sql = Sql & " WHERE (a_id <> " & Val(L_KKON.Tag) & ") AND (a_adi = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "') AND (a_a_id = " & Val(ComboBox3.SelectedValue) & ")"
            Dt = SQL_TABLO(Sql, "Firma", False, False, False)
            If NULA(Dt, 0, "a_adi") = Tmetin2.Metin.Text Then
                Call MKUTU(NULA(Dt, 0, "a_adi") & " kayıt zaten kullanılıyor. Lütfen değiştiriniz.", "T", "Uyarı")
                Tmetin2.Focus() : Exit Sub
            End If

            Sql = ""
            Sql = "Update TBL_FR_GRUP2"
            Sql = Sql & " SET "
            Sql = Sql & " a_adi   = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "', "
            Sql = Sql & " a_a_id  =  " & Val(ComboBox3.SelectedValue) & " "
            Sql = Sql & " WHERE(a_id = " & Val(L_KKON.Tag) & ")"
            If SQL_KOS(Sql, True) Then
                Call MKUTU("Kayıt Güncellendi", "T", "Bilgi")
                TabControl1.Tag = "1" : TabControl1.SelectedIndex = 0 : TabControl1.Tag = "0"

                ' The current row index is remembered before the search refresh replaces the
                ' grid's data source, with 0 used when there is no current cell.
                Try : YER = DGV1.CurrentCell.RowIndex : Catch ex As Exception : YER = 0 : End Try


                Call B_Bul.PerformClick()


                ' Restores the selection to the same index. If the refreshed list is now shorter,
                ' the exception is swallowed and the grid keeps its default position.
                Try
                    DGV1.ClearSelection()
                    DGV1.FirstDisplayedScrollingRowIndex = YER
                    DGV1.Refresh()
                    DGV1.CurrentCell = DGV1.Rows(YER).Cells(1)
                    DGV1.Rows(YER).Selected = True
                Catch ex As Exception
                    YER = 0
                End Try

            Else
                Call MKUTU("Kayıt Güncellemede Hata Oluştu.", "T", "Hata")
            End If
        End If


    End Sub

    Private Sub B_Sil_Click(sender As Object, e As EventArgs) Handles B_Sil.Click
        Dim Kod As Int64
        Dim Sql As String = ""
        Dim Dt As DataTable = New DataTable
        Try
            Kod = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value
        Catch ex As Exception
            Call MKUTU("Silinmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End Try

        Sql = ""
        Sql = "SELECT  a_id, a_adi "
        Sql = Sql & " FROM TBL_FR_GRUP2"
        Sql = Sql & " WHERE(a_id = " & Kod & ")"
        Dt = SQL_TABLO(Sql, "Tablo", False, False, False)

        If Dt.Rows.Count = 0 Then
            Call MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        ' A "No" answer in the Yes/No box cancels before anything is deleted.
        If MKUTU(NULA(Dt, 0, "a_adi") & " kaydını silmek istiyor musunuz ? ", "HE", "Uyarı") = XL_Hayir Then : DGV1.Focus() : Exit Sub : End If

        Sql = ""
        Sql = "DELETE FROM TBL_FR_GRUP2"
        Sql = Sql & " WHERE(a_id = " & Kod & ")"
        ' A failed DELETE is reported with the same message as a row that has already disappeared.
        If SQL_KOS(Sql, True) = False Then
            Call MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
        Else
            Call MKUTU("Kayıt Silindi", "T", "Bilgi")
            ' The search is repeated so the deleted row leaves the grid.
            Call B_Bul.PerformClick() : DGV1.Focus()
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Enter walks the search controls in order, from ComboBox1 to ComboBox2 to TextBox1.
        If e.KeyChar = ChrW(Keys.Enter) Then : e.Handled = True : ComboBox2.Focus() : End If
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then : e.Handled = True : TextBox1.Focus() : End If
    End Sub

    Private Sub TabControl1_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Cancels every tab change while the flag is "0", so only code that first sets the flag to
        ' "1" can switch tabs.
        If TabControl1.Tag = "0" Then
            e.Cancel = True
        End If
    End Sub

End Class
