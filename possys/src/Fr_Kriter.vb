Imports eyaz.eyazdll4
''' <summary>
''' Filter criteria of one stored report (TBL_FR_RAPKR rows of RAPOR_ID), which Kosul_Uret puts into the
''' report's SQL when it is shown. Rows are edited in the grid and written all together by Kaydet.
''' </summary>
Public Class Fr_Kriter
    ''' <summary>
    ''' Id of the report whose criteria are edited. Load reads both the title and the criteria by
    ''' this id, and Kaydet rewrites the rows under it, so it must be set before the form is shown.
    ''' </summary>
    Public RAPOR_ID As Long = 0
    ''' <summary>
    ''' The grid's data source. Load replaces it with a new table, and every button reads or changes
    ''' the grid through it.
    ''' </summary>
    Public KRITER As New DataTable

    Private Sub Fr_Kriter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DT As New DataTable
        Dim I As Integer = 0

        ' The report's name is read only for the window title; NULA supplies the value when no row
        ' comes back.
        DT = SQL_TABLO_P("SELECT a_adi FROM TBL_FR_RAPOR WHERE a_id = @p0", RAPOR_ID)
        Text = "Rapor Filtre Kriterleri ( " & NULA(DT, 0, "a_adi") & " )"

        KRITER = New DataTable("KRITER")
        KRITER.Columns.Add("a_sira", GetType(Integer))
        KRITER.Columns.Add("a_adi", GetType(String))
        KRITER.Columns.Add("a_tur", GetType(String))
        KRITER.Columns.Add("a_kos", GetType(String))
        KRITER.Columns.Add("a_deg1", GetType(String))
        KRITER.Columns.Add("a_deg2", GetType(String))
        KRITER.Columns.Add("a_bag", GetType(String))
        KRITER.Columns.Add("a_sanal", GetType(Boolean))
        KRITER.Columns.Add("a_bsql", GetType(String))

        DT = SQL_TABLO_P("SELECT a_sira, a_adi, a_tur, a_kos, a_deg1, a_deg2, a_bag, a_sanal, a_bsql FROM TBL_FR_RAPKR WHERE a_id = @p0 ORDER BY a_sira", RAPOR_ID)
        For I = 0 To DT.Rows.Count - 1
            ' Each stored value is normalised for the grid. The type number is taken Mod 3 to pick
            ' a C_TUR item, so a stored 4 shows as item 1. The condition goes through Kosul. Any
            ' link word other than "OR", in any case, becomes "AND". A non-zero a_sanal becomes
            ' True.
            KRITER.Rows.Add(NULN(DT, I, "a_sira"), NULA(DT, I, "a_adi"), C_TUR.Items(NULN(DT, I, "a_tur") Mod 3), Kosul(NULA(DT, I, "a_kos")),
                            NULA(DT, I, "a_deg1"), NULA(DT, I, "a_deg2"), If(UCase(NULA(DT, I, "a_bag")) = "OR", "OR", "AND"),
                            NULN(DT, I, "a_sanal") <> 0, NULA(DT, I, "a_bsql"))
        Next
        DGV1.DataSource = KRITER
    End Sub

    ''' <summary>
    ''' Upper-cases and trims a stored condition and returns it only if C_KOS offers exactly that
    ''' text. Anything else, including an empty value, becomes "=" so the grid cell always holds a
    ''' listed item.
    ''' </summary>
    Private Function Kosul(K As String) As String
        K = UCase(Trim(K))
        If C_KOS.Items.Contains(K) Then Return K
        Return "="
    End Function

    Private Sub B_Ekle_Click(sender As Object, e As EventArgs) Handles B_Ekle.Click
        Dim SIRA As Integer = 0
        ' Commits the cell being typed in, so a number just edited counts when the next number is
        ' found.
        DGV1.EndEdit()
        For Each R As DataRow In KRITER.Rows
            ' Deleted rows are skipped because their fields cannot be read, and empty numbers are
            ' skipped too. With numbers 1, 2 and 5 the new row gets 6.
            If R.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(R("a_sira")) AndAlso R("a_sira") > SIRA Then SIRA = R("a_sira")
        Next
        KRITER.Rows.Add(SIRA + 1, "", C_TUR.Items(0), "=", "", "", "AND", False, "")
        ' Moves the cursor to the name cell of the last grid row, so the new criterion can be
        ' typed at once.
        DGV1.CurrentCell = DGV1.Rows(DGV1.Rows.Count - 1).Cells("C_ADI")
        DGV1.Focus()
    End Sub

    Private Sub B_Sil_Click(sender As Object, e As EventArgs) Handles B_Sil.Click
        If DGV1.CurrentRow Is Nothing Then
            MKUTU("Silinmek İstenilen Kriter Seçilmemiş", "T", "Uyarı")
            Exit Sub
        End If
        DGV1.EndEdit()
        ' The grid shows KRITER's default view, so the current grid index is the view index.
        ' Delete only marks the row; the database loses it when Kaydet rewrites all rows.
        KRITER.DefaultView(DGV1.CurrentRow.Index).Delete()
    End Sub

    ''' <summary>
    ''' Fills Değer 1 (Değer 2 when that cell is current) from the list the row's SQL gives; the first
    ''' column of the chosen row is the value.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DGV1.CurrentRow Is Nothing Then
            MKUTU("Değeri Seçilecek Kriter Seçilmemiş", "T", "Uyarı")
            Exit Sub
        End If
        DGV1.EndEdit()
        ' Reads the list SQL from the grid cell, so a value typed just before the click counts
        ' after EndEdit.
        Dim BSQL As String = Trim(NULA(DGV1, DGV1.CurrentRow.Index, "C_BSQL"))
        If BSQL = "" Then
            MKUTU("Bu kriterin Değer Listesi SQL'i yazılmamış.", "T", "Uyarı")
            Exit Sub
        End If
        Dim DT As DataTable = SQL_TABLO(SQL_Donusum(BSQL), "T", False, False, False)
        Dim SECILEN As String = Deger_Sec(DT)
        ' Nothing means the list was closed without a choice, and then neither value cell changes.
        If SECILEN Is Nothing Then Exit Sub
        ' Only when the current cell is in Değer 2 does that column get the value; a click from
        ' any other column fills Değer 1.
        If DGV1.CurrentCell.OwningColumn Is C_DEG2 Then
            DGV1.CurrentRow.Cells("C_DEG2").Value = SECILEN
        Else
            DGV1.CurrentRow.Cells("C_DEG1").Value = SECILEN
        End If
        DGV1.EndEdit()
    End Sub

    ''' <summary>A list window over DT; Enter or double-click returns the row's first column, Esc Nothing.</summary>
    Public Function Deger_Sec(DT As DataTable) As String
        Dim SECILEN As String = Nothing
        ' KeyPreview lets the form's KeyDown see Enter and Esc before the list does.
        Dim FRM As New Form With {.Text = "Değer Seçimi", .Size = New Size(420, 420), .StartPosition = FormStartPosition.CenterParent, .KeyPreview = True}
        Dim LISTE As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .DataSource = DT}
        FRM.Controls.Add(LISTE)
        Dim SEC As Action = Sub()
                                ' Takes the first column of the current list row. With no row or
                                ' no columns, SECILEN stays Nothing and the window just closes.
                                If LISTE.CurrentRow IsNot Nothing AndAlso DT.Columns.Count > 0 Then SECILEN = NULA(DT, LISTE.CurrentRow.Index, DT.Columns(0).ColumnName)
                                FRM.Close()
                            End Sub
        AddHandler LISTE.DoubleClick, Sub() SEC()
        AddHandler FRM.KeyDown, Sub(s, k)
                                    ' The key is marked handled before the choice is taken, so it
                                    ' is not passed on to the list.
                                    If k.KeyCode = Keys.Enter Then k.Handled = True : SEC()
                                    If k.KeyCode = Keys.Escape Then FRM.Close()
                                End Sub
        ' Blocks until SEC or Esc closes the window. A dialog-shown form is not disposed on close,
        ' hence the Dispose after it.
        FRM.ShowDialog(Me)
        FRM.Dispose()
        Return SECILEN
    End Function

    Private Sub B_Kaydet_Click(sender As Object, e As EventArgs) Handles B_Kaydet.Click
        Dim SIRALAR As New List(Of Integer)
        Dim I As Integer = 0
        Dim SATIRLAR As DataView = KRITER.DefaultView
        DGV1.EndEdit()
        ' Ends the pending edit of the current bound row, so a row still being edited is part of
        ' the view checked below.
        If BindingContext(KRITER) IsNot Nothing Then BindingContext(KRITER).EndCurrentEdit()

        ' The grid shows KRITER's default view, so row I of the view is row I of the grid.
        For I = 0 To SATIRLAR.Count - 1
            If Trim(SATIRLAR(I)("a_adi") & "") = "" Then
                MKUTU("Kriter Alanı boş bırakılamaz.", "T", "Uyarı")
                If I < DGV1.Rows.Count Then DGV1.CurrentCell = DGV1.Rows(I).Cells("C_ADI")
                Exit Sub
            End If
            ' Val turns an empty or non-numeric number into 0, which is rejected. With numbers 1,
            ' 2, 2, the third row stops the save and the cursor goes to its number cell.
            If Val(SATIRLAR(I)("a_sira") & "") <= 0 OrElse SIRALAR.Contains(Val(SATIRLAR(I)("a_sira") & "")) Then
                MKUTU("Sıra numarası boş ya da başka bir kriterle aynı olamaz.", "T", "Uyarı")
                If I < DGV1.Rows.Count Then DGV1.CurrentCell = DGV1.Rows(I).Cells("C_SIRA")
                Exit Sub
            End If
            SIRALAR.Add(Val(SATIRLAR(I)("a_sira") & ""))
        Next

        ' Saving replaces the report's criteria entirely: every stored row is deleted first. If
        ' that delete fails, nothing is inserted.
        If SQL_KOS_P("DELETE FROM TBL_FR_RAPKR WHERE a_id = @p0", True, RAPOR_ID) = False Then Exit Sub
        For I = 0 To SATIRLAR.Count - 1
            Dim R As DataRowView = SATIRLAR(I)
            ' The type text is stored as its index in C_TUR, and text not in the list gives -1,
            ' raised to 0. a_sanal is stored as 0 or 1, with an empty cell counted as 0.
            If SQL_KOS_P("INSERT INTO TBL_FR_RAPKR (a_id, a_sira, a_tur, a_sanal, a_adi, a_kos, a_deg1, a_deg2, a_bag, a_bsql) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", True,
                         RAPOR_ID, CInt(R("a_sira")), Math.Max(C_TUR.Items.IndexOf(R("a_tur") & ""), 0), If(R("a_sanal") Is DBNull.Value OrElse R("a_sanal") = False, 0, 1),
                         Trim(R("a_adi") & ""), R("a_kos") & "", R("a_deg1") & "", R("a_deg2") & "", R("a_bag") & "", R("a_bsql") & "") = False Then
                MKUTU("Kriterler Kaydedilirken Hata Oluştu.", "T", "Hata")
                Exit Sub
            End If
        Next
        ' Makes the view's rows the new baseline and drops the rows marked deleted, since the
        ' database now matches the grid.
        KRITER.AcceptChanges()
        MKUTU("Kriterler Kaydedildi", "T", "Bilgi")
    End Sub

    Private Sub B_Cik_Click(sender As Object, e As EventArgs) Handles B_Cik.Click
        Me.Close()
    End Sub
End Class
