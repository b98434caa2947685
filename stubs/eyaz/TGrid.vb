' Stand-in for the eyaz library's TGrid control (an editing grid over an unbound DataGridView, DGV), which
' cannot be had here. After eyaz_Yukle(form, ...) the grid calls the form's public callbacks by name:
' EYAZ_GridEnter(cell) on Enter, EYAZ_GridTusBas(KeyEventArgs, cell) and EYAZ_GridTus(Keys, cell) on other
' keys, EYAZ_GridHucreYeri(cell) when the current cell moves in the focused grid, EYAZ_GridKirilim(cell) when a cell's value
' is changed by the user.
Namespace eyaz
    Public Class TGrid
        Inherits UserControl
        Public WithEvents DGV As New EyazDGV
        Private Sahip As Form

        ''' <summary>A DataGridView that hands Enter to its TGrid instead of moving down a row.</summary>
        Public Class EyazDGV
            Inherits DataGridView
            Friend Event EnterBasildi(sender As Object, e As EventArgs)
            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If (keyData And Keys.KeyCode) = Keys.Enter AndAlso (keyData And Keys.Modifiers) = Keys.None Then
                    RaiseEvent EnterBasildi(Me, EventArgs.Empty)
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function
            Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
                If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None Then
                    RaiseEvent EnterBasildi(Me, EventArgs.Empty)
                    Return True
                End If
                Return MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class

        Public Sub New()
            DGV.Dock = DockStyle.Fill
            DGV.AllowUserToAddRows = False
            DGV.RowHeadersVisible = False
            DGV.AutoGenerateColumns = False
            DGV.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            Controls.Add(DGV)
        End Sub

        ''' <summary>Ties the grid to its form (for the callbacks) and names it; the flags are kept as given.</summary>
        Public Sub eyaz_Yukle(frm As Form, cokluSecim As Boolean, kolonSirala As Boolean, satirSil As Boolean, kolonBoyutla As Boolean, p6 As Boolean, ad As String)
            Sahip = frm
            If ad <> "" Then Name = ad
            DGV.AllowUserToDeleteRows = satirSil
            DGV.AllowUserToResizeColumns = kolonBoyutla
            DGV.AllowUserToOrderColumns = kolonSirala
            DGV.MultiSelect = cokluSecim
        End Sub

        ''' <summary>Adds a column: field alan, caption baslik, width, max length, default value, format,
        ''' alignment (DataGridViewContentAlignment), read-only, visible, frozen, colours.</summary>
        Public Sub eyaz_Kolon_Ekle2(tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, uzunluk As Integer, varsayilan As String, bicim As String, hiza As Integer, saltOkunur As Boolean, gorunur As Boolean, sabit As Boolean, backColor As Color, foreColor As Color)
            Dim k = eyazdll4.Izgara.KolonYap(tip, baslik, alan, genislik, uzunluk, varsayilan, bicim, hiza, saltOkunur, gorunur, backColor, foreColor, DataGridViewColumnSortMode.NotSortable, Nothing)
            k.Frozen = sabit
            DGV.Columns.Add(k)
            If sira >= 0 AndAlso sira < DGV.Columns.Count Then k.DisplayIndex = sira
        End Sub

        ''' <summary>Fills the grid with the table's rows: each column takes the table field of its name.</summary>
        Public Sub Yukle(tablo As DataTable)
            DGV.Rows.Clear()
            If tablo Is Nothing Then Exit Sub
            For Each r As DataRow In tablo.Rows
                Dim i = DGV.Rows.Add()
                For Each k As DataGridViewColumn In DGV.Columns
                    If tablo.Columns.Contains(k.Name) Then DGV.Rows(i).Cells(k.Index).Value = r(k.Name)
                Next
            Next
        End Sub

        Private Sub DGV_EnterBasildi(sender As Object, e As EventArgs) Handles DGV.EnterBasildi
            If DGV.CurrentCell Is Nothing Then Exit Sub
            FormCagri.Cagir(Sahip, "EYAZ_GridEnter", DGV.CurrentCell)
        End Sub

        Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
            If DGV.CurrentCell Is Nothing Then Exit Sub
            FormCagri.Cagir(Sahip, "EYAZ_GridTusBas", e, DGV.CurrentCell)
            If Not e.Handled Then FormCagri.Cagir(Sahip, "EYAZ_GridTus", e.KeyCode, DGV.CurrentCell)
        End Sub

        Private Sub DGV_CurrentCellChanged(sender As Object, e As EventArgs) Handles DGV.CurrentCellChanged
            ' Only moves made in the grid (it has the focus) are reported: a reload by the form is not one.
            If DGV.CurrentCell Is Nothing OrElse Not DGV.ContainsFocus Then Exit Sub
            FormCagri.Cagir(Sahip, "EYAZ_GridHucreYeri", DGV.CurrentCell)
        End Sub

        Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
            FormCagri.Cagir(Sahip, "EYAZ_GridKirilim", DGV(e.ColumnIndex, e.RowIndex))
        End Sub
    End Class
End Namespace
