' Stand-in for the eyaz library's XGrid control (a grid over a DevExpress GridView), which cannot be had
' here. It hosts the DevExpress stand-in's GridView (GridView1, a DataGridView underneath) and offers the
' DataGridView-like surface the forms use (Rows, Item, CurrentCell, RowCount, X_NULA ...). Its column
' layout (order, widths) is kept per user in tbl_DGV_COL_SET under a_proje 'T-SET': X_Tasarim_Yukle reads
' it, and a user's change of a column's width or place writes it.
Namespace eyaz
    Public Class XGrid
        Inherits UserControl
        Public Event XGrid_But_Click(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Public Event XGrid_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        Public Event XGrid_KeyDown(sender As Object, e As KeyEventArgs)
        Public Event XGrid_Text_KeyDown(sender As Object, e As KeyEventArgs)
        Public Event XGrid_DoubleClick(sender As Object, e As EventArgs)
        Public Event XGrid_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        Public WithEvents GridView1 As New DevExpress.XtraGrid.Views.Grid.GridView
        Private WithEvents Izg As DataGridView
        Private WithEvents Duzenleyici As Control
        Private ReadOnly ButonKolonlari As New List(Of String)
        Private ReadOnly Varsayilanlar As New Dictionary(Of String, String)
        Private Kuruluyor As Boolean = True
        Private Varsayilan_Yaziliyor As Boolean
        Private _Renk_Tayfi As Boolean
        Private _Secili_Satir As Integer
        Public Property X_RowCount As Integer
        Public Property X_Secili_Sutun As String = ""

        Public Sub New()
            Izg = GridView1.Grid
            Izg.Dock = DockStyle.Fill
            Izg.AllowUserToOrderColumns = True
            Izg.MultiSelect = True
            Izg.BackgroundColor = Color.White
            Controls.Add(Izg)
        End Sub

        Public Class XCell
            Public RowIndex As Integer
            Public ColIndex As Integer
        End Class
        Public Class XRow
            Public Selected As Boolean
        End Class
        Public Class XRows
            Private ReadOnly G As XGrid
            Friend Sub New(g As XGrid)
                Me.G = g
            End Sub
            Default Public ReadOnly Property Item(index As Integer) As XRow
                Get
                    ' Each call builds a new XRow holding only a copy of the selection state, so
                    ' setting Selected on it selects nothing, unlike a DataGridView row, whose
                    ' Selected setter selects the row.
                    Return New XRow With {.Selected = G.GridView1.GetSelectedRows().Contains(index)}
                End Get
            End Property
            Public ReadOnly Property Count As Integer
                Get
                    Return G.Izg.Rows.Count
                End Get
            End Property
        End Class
        Public Class XItem
            Public Value As Object
        End Class

        ''' <summary>The focused cell; Nothing when the grid has no rows (as a DataGridView's CurrentCell).</summary>
        Public ReadOnly Property CurrentCell As XCell
            Get
                If Izg.Rows.Count = 0 Then Return Nothing
                Dim c As New XCell With {.RowIndex = GridView1.FocusedRowHandle, .ColIndex = -1}
                If Izg.CurrentCell IsNot Nothing Then c.ColIndex = Izg.CurrentCell.ColumnIndex
                Return c
            End Get
        End Property

        Public ReadOnly Property Rows As XRows
            Get
                Return New XRows(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(kolon As String, satir As Integer) As XItem
            Get
                ' Value is a copy read from the grid, so assigning to it leaves the cell
                ' unchanged, unlike the cell a DataGridView's Item(columnName, rowIndex) returns,
                ' whose Value setter writes the cell.
                Return New XItem With {.Value = GridView1.GetRowCellValue(satir, kolon)}
            End Get
        End Property

        ''' <summary>Number of rows; setting it on an unbound grid adds or removes rows at the end.</summary>
        Public Property RowCount As Integer
            Get
                Return Izg.Rows.Count
            End Get
            Set(value As Integer)
                ' On a bound grid, or one with no columns, setting RowCount does nothing here.
                ' DataGridView instead throws InvalidOperationException when a DataSource is set,
                ' and adds a text column by itself when there are no columns.
                If Izg.DataSource IsNot Nothing OrElse Izg.Columns.Count = 0 Then Exit Property
                While Izg.Rows.Count > value AndAlso Izg.Rows.Count > 0
                    Izg.Rows.RemoveAt(Izg.Rows.Count - 1)
                End While
                While Izg.Rows.Count < value
                    GridView1.AddNewRow()
                End While
            End Set
        End Property

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return Izg.Columns.Count
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return Izg.DataSource
            End Get
            Set(value As Object)
                Izg.DataSource = value
            End Set
        End Property

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GridView1.SelectedRowsCount
            End Get
        End Property

        ''' <summary>Alternate rows are tinted.</summary>
        Public Property Renk_Tayfi As Boolean
            Get
                Return _Renk_Tayfi
            End Get
            Set(value As Boolean)
                _Renk_Tayfi = value
                Izg.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.FromArgb(235, 242, 250), Color.Empty)
            End Set
        End Property

        ''' <summary>The selected row; setting it focuses that row.</summary>
        Public Property X_Secili_Satir As Integer
            Get
                Return _Secili_Satir
            End Get
            Set(value As Integer)
                _Secili_Satir = value
                If value >= 0 AndAlso value < Izg.Rows.Count Then GridView1.FocusedRowHandle = value
            End Set
        End Property

        ''' <summary>Adds a column. tip "BT" gets a button at the cell's right (XGrid_But_Click); "HM"/"R" hold
        ''' numbers. Max length, default value of new rows, format, alignment
        ''' (DataGridViewContentAlignment), read-only, visible.</summary>
        Public Sub X_Kolon_Ekle(tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, uzunluk As Integer, varsayilan As String, bicim As String, hiza As Integer, saltOkunur As Boolean, gorunur As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
            Kuruluyor = True
            Dim k = eyazdll4.Izgara.KolonYap(tip, baslik, alan, genislik, uzunluk, varsayilan, bicim, hiza, saltOkunur, gorunur, backColor, foreColor, sortMode, font)
            Izg.Columns.Add(k)
            If sira >= 0 AndAlso sira < Izg.Columns.Count Then k.DisplayIndex = sira
            If UCase(tip) = "BT" Then ButonKolonlari.Add(alan)
            If varsayilan <> "" Then Varsayilanlar(alan) = varsayilan
        End Sub

        ''' <summary>Applies the user's saved layout (order, widths, hidden columns) and starts keeping changes.</summary>
        Public Sub X_Tasarim_Yukle()
            Kuruluyor = True
            Izg.ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 9, FontStyle.Bold)
            eyazdll4.Izgara.Duzen_Uygula("T-SET", FormAdi(), Name, Izg)
            Kuruluyor = False
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Izg.Focus()
        End Sub

        Private Function FormAdi() As String
            Dim f = FindForm()
            Return If(f Is Nothing, "", f.Name)
        End Function

        Private Sub Duzen_Kaydet()
            If Kuruluyor OrElse FindForm() Is Nothing Then Exit Sub
            eyazdll4.Izgara.Duzen_Kaydet("T-SET", FormAdi(), Name, Izg)
        End Sub

        Private Sub Izg_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Izg.ColumnWidthChanged
            Duzen_Kaydet()
        End Sub

        Private Sub Izg_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Izg.ColumnDisplayIndexChanged
            Duzen_Kaydet()
        End Sub

        ''' <summary>The field's text in a row ("" when the row or field is not there).</summary>
        Public Function X_NULA(satir As Integer, alan As String) As String
            Dim v = GridView1.GetRowCellValue(satir, alan)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return v.ToString
        End Function

        ''' <summary>The field's whole number in a row (0 when blank or not a number).</summary>
        Public Function X_NULN(satir As Integer, alan As String) As Long
            Return CLng(eyazdll4.Izgara.Sayi(GridView1.GetRowCellValue(satir, alan)))
        End Function

        ''' <summary>The focused row.</summary>
        Public Function Sec_Sat() As Integer
            Return GridView1.FocusedRowHandle
        End Function

        Private Sub GridView1_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanged
            If Varsayilan_Yaziliyor Then Exit Sub
            RaiseEvent XGrid_CellValueChanged(sender, e)
        End Sub

        Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
            RaiseEvent XGrid_RowCellStyle(sender, e)
        End Sub

        Private Sub GridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown
            RaiseEvent XGrid_KeyDown(Me, e)
        End Sub

        Private Sub GridView1_DoubleClick(sender As Object, e As EventArgs) Handles GridView1.DoubleClick
            RaiseEvent XGrid_DoubleClick(Me, e)
        End Sub

        ''' <summary>New unbound rows take the columns' default values.</summary>
        Private Sub Izg_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles Izg.RowsAdded
            If Izg.DataSource IsNot Nothing OrElse Varsayilanlar.Count = 0 Then Exit Sub
            Varsayilan_Yaziliyor = True
            For r = e.RowIndex To e.RowIndex + e.RowCount - 1
                For Each kv In Varsayilanlar
                    Dim c = GridView1.ColumnIndex(kv.Key)
                    If c >= 0 AndAlso Izg.Rows(r).Cells(c).Value Is Nothing Then Izg.Rows(r).Cells(c).Value = kv.Value
                Next
            Next
            Varsayilan_Yaziliyor = False
        End Sub

        Private Sub Izg_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Izg.EditingControlShowing
            Duzenleyici = e.Control
        End Sub

        Private Sub Duzenleyici_KeyDown(sender As Object, e As KeyEventArgs) Handles Duzenleyici.KeyDown
            RaiseEvent XGrid_Text_KeyDown(Me, e)
        End Sub

        ''' <summary>The button of a "BT" column: the rightmost 18 pixels of its cells.</summary>
        Private Function ButonAlani(e As DataGridViewCellPaintingEventArgs) As Rectangle
            Return New Rectangle(e.CellBounds.Right - 19, e.CellBounds.Top + 1, 18, e.CellBounds.Height - 3)
        End Function

        Private Function ButonKolonu(c As Integer) As Boolean
            Return c >= 0 AndAlso ButonKolonlari.Contains(Izg.Columns(c).Name)
        End Function

        Private Sub Izg_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Izg.CellPainting
            If e.RowIndex < 0 OrElse Not ButonKolonu(e.ColumnIndex) Then Exit Sub
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            ButtonRenderer.DrawButton(e.Graphics, ButonAlani(e), "...", Izg.Font, False, VisualStyles.PushButtonState.Normal)
            e.Handled = True
        End Sub

        Private Sub Izg_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Izg.CellMouseClick
            If e.RowIndex < 0 OrElse Not ButonKolonu(e.ColumnIndex) Then Exit Sub
            Dim genislik = Izg.Columns(e.ColumnIndex).Width
            If e.X >= genislik - 19 Then
                Izg.CurrentCell = Izg(e.ColumnIndex, e.RowIndex)
                ' The event arguments are built with no pressed button. In DevExpress,
                ' ButtonPressedEventArgs carries the EditorButton that was pressed.
                RaiseEvent XGrid_But_Click(GridView1, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs())
            End If
        End Sub
    End Class
End Namespace
