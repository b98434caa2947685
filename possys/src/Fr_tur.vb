' Maintains the rows of TBL_FR_GRUP1 (a_id, a_adi) through a two-page tab control: page 0 searches
' and lists rows in DGV1, and page 1 edits one name in Tmetin2. B_Ekle and Duzelt switch to page 1
' and set L_KKON. Its Text marks a new or existing record, and its Tag holds the existing a_id.
' B_Kaydet_Click reads both to choose INSERT or UPDATE, then returns to page 0 and reruns B_Bul to
' refresh the grid. Pages only change while TabControl1.Tag is "1", so every switch sets it to
' "1", changes SelectedIndex and resets it to "0".
Imports eyaz
Public Class Fr_tur
    Public CT_Kod As Object
    Public CT_Adi As Object
    ''' <summary>
    ''' Decides what Enter on the grid does: 0 opens the current row for editing, and 1 clicks
    ''' B_Sec, which hides the form. Any other value makes Enter do nothing.
    ''' </summary>
    Public CT_Mod As Integer = 0
    ''' <summary>
    ''' Escape acts as B_Cik2 and leaves the edit page for the list without saving.
    ''' </summary>
    Public Sub EYAZ_KeyPress(ByVal Ad As String, ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            B_Cik2.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Alt+K only moves focus to B_Kaydet, so saving still takes a further Enter or click.
    ''' </summary>
    Public Sub EYAZ_KeyDown(ByVal Ad As String, ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.K Then
            e.Handled = True
            B_Kaydet.Focus()
        End If
    End Sub
    Public Sub EYAZ_LostFocus(ByVal Ad As String, ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    ''' <summary>
    ''' Loads the grid's current row into the edit page. Tur "D" allows saving, and "İ" opens it
    ''' read-only by disabling B_Kaydet. Any other Tur leaves B_Kaydet as it was.
    ''' </summary>
    Private Sub Duzelt(ByVal Tur As String)
        Dim _a_id As Long = 0
        Dim SQLKOD As String = ""
        Dim DKayit As New DataTable
        Dim Dtek As New DataTable
        Call temizle()
        'Önce grid'de bir tane seçili mi diye bakılır
        Try
            ' With no current cell, CurrentCell is Nothing and reading RowIndex throws, which the
            ' Catch turns into the not-selected warning.
            _a_id = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value
        Catch ex As Exception
            eyazdll4.MKUTU("Düzeltilmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Return
        End Try

        SQLKOD = ""
        ' The row is fetched again by id rather than taken from the grid, so a row deleted since
        ' the last search is reported instead of edited.
        SQLKOD = "SELECT  a_id, a_adi "
        SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
        SQLKOD = SQLKOD + " WHERE(a_id = " & _a_id & ")"
        DKayit = eyazdll4.SQL_TABLO(SQLKOD, "Tablo", False, False, False)
        If DKayit.Rows.Count = 0 Then
            eyazdll4.MKUTU("Düzeltilmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Return
        End If
        ' L_KKON.Tag keeps the id that B_Kaydet_Click later reads through Val, both in its
        ' duplicate check and in its UPDATE.
        L_KKON.Tag = eyazdll4.NULN(DKayit, 0, "a_id")
        Tmetin2.Metin.Text = eyazdll4.NULA(DKayit, 0, "a_adi")

        If Tur = "D" Then
            B_Kaydet.Enabled = True
        End If
        If Tur = "İ" Then
            B_Kaydet.Enabled = False
        End If
        ' B_Kaydet_Click tests this exact text to take the update branch.
        L_KKON.Text = "ESKİ KAYIT"
        L_KKON.ForeColor = Color.Green
        ' Tag "1" lets Selecting and SelectedIndexChanged accept the move to page 1; resetting it
        ' to "0" blocks the user from clicking tabs.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"
        Tmetin2.Focus()
    End Sub



    Private Sub temizle()
        Tmetin2.Metin.Text = ""
    End Sub

    Private Sub B_Cik_Click(sender As System.Object, e As System.EventArgs) Handles B_Cik.Click
        ' Dispose closes the form outright, unlike B_Sec, which only hides it.
        Dispose()
    End Sub
    Private Sub B_Cik2_Click(sender As System.Object, e As System.EventArgs) Handles B_Cik2.Click
        ' Returns to the list page without clearing Tmetin2; the next B_Ekle or Duzelt clears it
        ' through temizle.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"
    End Sub

    Private Sub Fr_tur_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Adı")
        ComboBox1.SelectedIndex = 0
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("Benzer")
        ComboBox2.Items.Add("Ayni")
        ComboBox2.SelectedIndex = 0
        Dim CZ1 As New eyazdll4.IZGARA2
        Dim ZXT As New Font("Arial", 10, FontStyle.Regular)
        ' Column 0 binds a_id with width 0 and column 1 binds a_adi; Duzelt and B_Sil read a_id by
        ' name from the grid.
        CZ1.Kolon_Ekle(DGV1, "T", 0, "Tur Id", "a_id", 0, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, ZXT)
        CZ1.Kolon_Ekle(DGV1, "T", 1, "Tür Adı", "a_adi", 500, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, ZXT)

        Tmetin2.ENT_GIT = B_Kaydet
        Tmetin2.YUK_GIT = Tmetin2
        Tmetin2.Yukle("Tmetin2", Color.Blue, Color.LightSteelBlue, Color.Black, Color.White, 200, "", Me)

        ' Starts on the list page with the gate closed, so tab clicks are cancelled from the
        ' start.
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"
    End Sub

    Private Sub B_Bul_Click(sender As System.Object, e As System.EventArgs) Handles B_Bul.Click
        Dim SQLKOD As String = ""
        Dim DKayit As New DataTable
        Dim Alan_ As String = "", Esit1 As String = "", Cumle As String = ""
        ' Alan_ is set only for the combo texts listed here. These must match the items added in
        ' Fr_tur_Load.
        Select Case ComboBox1.Text
            Case "Adı"
                Alan_ = "a_adi"
        End Select
        Select Case ComboBox2.Text
            ' Benzer gives a prefix search: typing Ka produces a_adi LIKE 'Ka%', while Ayni
            ' produces a_adi = 'Ka'.
            Case "Benzer" : Esit1 = "LIKE" : Cumle = "%"
            Case "Ayni" : Esit1 = "=" : Cumle = ""
        End Select
        SQLKOD = ""
        SQLKOD = "SELECT  a_id, a_adi "
        SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
        ' Single quotes in the search text are doubled, so a'b becomes 'a''b' inside the literal.
        SQLKOD = SQLKOD + " WHERE (" & Alan_ & " " & Esit1 & " '" & Replace(TextBox1.Text, "'", "''") & Cumle & "')"
        SQLKOD = SQLKOD + " ORDER BY a_adi "
        DKayit = eyazdll4.SQL_TABLO(SQLKOD, "T", False, False, False)
        ' The row count and the exact SQL sent are shown in LKAYSAY and V_SQL.
        LKAYSAY.Text = DKayit.Rows.Count
        DGV1.DataSource = DKayit
        DGV1.Focus()
        V_SQL.Text = SQLKOD
    End Sub

    Private Sub B_Sec_Click(sender As System.Object, e As System.EventArgs) Handles B_Sec.Click
        ' Hides rather than disposes, so the form and its grid selection stay in memory after the
        ' choice.
        Me.Visible = False
    End Sub
    Private Sub B_Ekle_Click(sender As System.Object, e As System.EventArgs) Handles B_Ekle.Click
        Call temizle()
        B_Kaydet.Enabled = True
        ' This text is the flag B_Kaydet_Click reads to take the insert branch; the form keeps no
        ' separate mode field.
        L_KKON.Text = "YENİ KAYIT"
        L_KKON.ForeColor = Color.Red
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"
        Tmetin2.Focus()
    End Sub
    Private Sub B_Duzelt_Click(sender As System.Object, e As System.EventArgs) Handles B_Duzelt.Click
        Call Duzelt("D")
    End Sub


    Private Sub B_incele_Click(sender As System.Object, e As System.EventArgs) Handles B_incele.Click
        Call Duzelt("İ")
    End Sub

    Private Sub TabControl1_Enter(sender As Object, e As System.EventArgs) Handles TabControl1.Enter
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Reverting to page 0 whenever the gate is closed backs up the Cancel in
        ' TabControl1_Selecting. Changes made by code get through because they set Tag to "1"
        ' first.
        If TabControl1.Tag = "0" Then
            TabControl1.Tag = "1"
            TabControl1.SelectedIndex = 0
            TabControl1.Tag = "0"
        End If
    End Sub

    Private Sub TextBox1_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox1.GotFocus
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            B_Bul.PerformClick()
            e.Handled = True
            ' Focus moves to the grid only when the search found rows; otherwise it stays in
            ' TextBox1 for a new query.
            If DGV1.Rows.Count <> 0 Then DGV1.Focus()
        End If
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            DGV1.Focus()
        End If
    End Sub
    Private Sub DGV1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles DGV1.DoubleClick
        B_Duzelt.PerformClick()
    End Sub
    Private Sub DGV1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If CT_Mod = 0 Then B_Duzelt.PerformClick()
            If CT_Mod = 1 Then B_Sec.PerformClick()
        End If
    End Sub

    Private Sub DGV1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DGV1.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            TextBox1.Focus()
        End If
    End Sub

    Private Sub B_Kaydet_Click(sender As System.Object, e As System.EventArgs) Handles B_Kaydet.Click
        Dim SQLKOD As String = ""
        Dim Kayit As New DataTable
        Dim _a_id As Long = 0
        Dim Eskisatir As Long = 0
        'Yeni Kayıt ise kontrol et
        If Tmetin2.Metin.Text = "" Then
            eyazdll4.MKUTU("Ad boş bırakılamaz.", "T", "Uyarı")
            Tmetin2.Focus() : Exit Sub
        End If
        ' Both branches test L_KKON.Text, which is set by B_Ekle or Duzelt. Neither branch changes
        ' it, so at most one branch runs per click.
        If L_KKON.Text = "YENİ KAYIT" Then
            SQLKOD = ""
            SQLKOD = "SELECT a_adi"
            SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
            SQLKOD = SQLKOD + " WHERE (a_adi = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "')"
            Kayit = eyazdll4.SQL_TABLO(SQLKOD, "ODA", False, False, False)
            ' Only the first returned row is compared with the typed text; when it matches, the
            ' insert is abandoned.
            If eyazdll4.NULA(Kayit, 0, "a_adi") = Tmetin2.Metin.Text Then
                eyazdll4.MKUTU("Bu Kayıt Zaten Var. Lütfen Adı değiştiriniz.", "T", "Uyarı")
                Tmetin2.Focus()
                Exit Sub
            End If
            SQLKOD = ""
            SQLKOD = "SELECT MAX(a_id) AS EB"
            SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
            Kayit = eyazdll4.SQL_TABLO(SQLKOD, "firma", False, False, False)
            ' The new id is the current largest plus one: with MAX(a_id) of 7, the row is inserted
            ' as 8.
            _a_id = eyazdll4.NULN(Kayit, 0, "EB") + 1
            SQLKOD = ""
            SQLKOD = "INSERT INTO TBL_FR_GRUP1"
            SQLKOD = SQLKOD + " (a_id, a_adi)"
            SQLKOD = SQLKOD + " VALUES ("
            SQLKOD = SQLKOD + " " & _a_id & ", "
            SQLKOD = SQLKOD + " '" & Replace(Tmetin2.Metin.Text, "'", "''") & "' "
            SQLKOD = SQLKOD + " )"
            If eyazdll4.SQL_KOS(SQLKOD, True) = True Then
                eyazdll4.MKUTU("Kayıt Eklendi", "T", "Bilgi")
                TabControl1.Tag = "1"
                TabControl1.SelectedIndex = 0
                TabControl1.Tag = "0"
                ' Rerunning the search with the current search settings refreshes the grid and
                ' LKAYSAY.
                B_Bul.PerformClick()
            Else
                eyazdll4.MKUTU("Kayıt Eklenirken Hata Oluştu.", "T", "Hata")
            End If
        End If
        'Eski Kayıt ise kontrol et
        If L_KKON.Text = "ESKİ KAYIT" Then
            SQLKOD = ""
            SQLKOD = "SELECT a_id, a_adi"
            SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
            ' Rows carrying the record's own id are excluded, so saving an unchanged name is not
            ' reported as a duplicate.
            SQLKOD = SQLKOD + " WHERE (a_id <> " & Val(L_KKON.Tag) & ") AND (a_adi = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "')"
            Kayit = eyazdll4.SQL_TABLO(SQLKOD, "Firma", False, False, False)
            If eyazdll4.NULA(Kayit, 0, "a_adi") = Tmetin2.Metin.Text Then
                eyazdll4.MKUTU(eyazdll4.NULA(Kayit, 0, "a_adi") & " başka bir kayıt tarafından kullanılıyor. Lütfen değiştiriniz.", "T", "Uyarı")
                Tmetin2.Focus() : Exit Sub
            End If
            SQLKOD = ""
            SQLKOD = "Update TBL_FR_GRUP1"
            SQLKOD = SQLKOD + " SET "
            SQLKOD = SQLKOD + " a_adi   = '" & Replace(Tmetin2.Metin.Text, "'", "''") & "' "
            SQLKOD = SQLKOD + " WHERE(a_id = " & Val(L_KKON.Tag) & ")"
            If eyazdll4.SQL_KOS(SQLKOD, True) = True Then
                eyazdll4.MKUTU("Kayıt Güncellendi", "T", "Bilgi")
                TabControl1.Tag = "1"
                TabControl1.SelectedIndex = 0
                TabControl1.Tag = "0"
                Try
                    ' The grid position is saved before B_Bul rebinds DGV1 and is then restored by
                    ' index. If the refreshed list is shorter, the Catch skips the reselection.
                    Eskisatir = DGV1.CurrentCell.RowIndex
                Catch ex As Exception
                    Eskisatir = 0
                End Try
                B_Bul.PerformClick()
                Try
                    DGV1.ClearSelection()
                    DGV1.FirstDisplayedScrollingRowIndex = Eskisatir
                    DGV1.Refresh()
                    ' Cells(1) is the second column, the a_adi column added in Fr_tur_Load.
                    DGV1.CurrentCell = DGV1.Rows(Eskisatir).Cells(1)
                    DGV1.Rows(Eskisatir).Selected = True
                Catch ex As Exception
                    Eskisatir = 0
                End Try


            Else
                eyazdll4.MKUTU("Kayıt Güncellemede Hata Oluştu.", "T", "Hata")
            End If


        End If


    End Sub
    Private Sub B_Sil_Click(sender As System.Object, e As System.EventArgs) Handles B_Sil.Click
        Dim _a_id As Long = 0
        Dim SQLKOD As String = ""
        Dim DKayit As New DataTable
        'Önce grid'de bir tane seçili mi diye bakılır
        Try
            ' Uses the same selection and re-fetch steps as Duzelt, so a stale grid row yields a
            ' warning instead of a DELETE.
            _a_id = DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value
        Catch ex As Exception
            eyazdll4.MKUTU("Silinmek İstenilen Kayıt Seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Return
        End Try
        SQLKOD = ""
        SQLKOD = "SELECT  a_id, a_adi "
        SQLKOD = SQLKOD + " FROM TBL_FR_GRUP1"
        SQLKOD = SQLKOD + " WHERE(a_id = " & _a_id & ")"
        DKayit = eyazdll4.SQL_TABLO(SQLKOD, "Tablo", False, False, False)
        If DKayit.Rows.Count = 0 Then
            eyazdll4.MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Return
        End If
        ' The name in the confirmation comes from the re-fetched row; answering XL_Hayir returns
        ' to the grid without deleting.
        If eyazdll4.MKUTU(eyazdll4.NULA(DKayit, 0, "a_adi") & " kaydını silmek istiyor musunuz ? ", "HE", "Uyarı") = eyazdll4.XL_Hayir Then DGV1.Focus() : Return
        SQLKOD = ""
        SQLKOD = "DELETE FROM TBL_FR_GRUP1"
        SQLKOD = SQLKOD + " WHERE(a_id = " & _a_id & ")"
        ' A False result from SQL_KOS is reported with the same not-found message used above.
        If eyazdll4.SQL_KOS(SQLKOD, True) = False Then
            eyazdll4.MKUTU("Silinmek İstenilen Kayıt Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus() : Return
        End If
        eyazdll4.MKUTU("Kayıt Silindi", "T", "Bilgi")
        ' Searching again removes the deleted row from DGV1 and updates LKAYSAY.
        B_Bul.PerformClick()
        DGV1.Focus()
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Enter walks focus from ComboBox1 to ComboBox2 to TextBox1, where Enter finally runs the
        ' search.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ComboBox2.Focus()
        End If
    End Sub
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Cancelling here stops tab-header clicks and other user-driven page changes; only code
        ' that first sets Tag to "1" can switch pages.
        If TabControl1.Tag = "0" Then e.Cancel = True
    End Sub
End Class
