' Stand-in for DevExpress WinForms (XtraEditors, XtraGrid, Utils, LookAndFeel), which no registry serves
' here. Only the members the project calls, built on plain Windows Forms: SimpleButton is a Button whose
' Appearance sets its font and colours; GridView runs a DataGridView (GridView.Grid) that a host control
' (eyaz.XGrid) places on screen. Skins are not drawn.
Namespace DevExpress.Utils
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
End Namespace
Namespace DevExpress.Utils
    Public Class TextOptions
        ''' <summary>
        ''' The stub never reads this value, so text in the grid or on a button wraps the same
        ''' whatever it is set to.
        ''' </summary>
        Public Property WordWrap As DevExpress.Utils.WordWrap
    End Class
End Namespace
Namespace DevExpress.Utils
    Public Class AppearanceOptions
        ''' <summary>
        ''' These flags are never read or set in this stub: Font, ForeColor and BackColor apply as
        ''' soon as they are assigned. In DevExpress, assigning one of those turns its Use flag on,
        ''' and the flag decides whether the setting applies.
        ''' </summary>
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class
End Namespace
Namespace DevExpress.Utils
    Public Class AppearanceObject
        Private _Font As System.Drawing.Font
        Private _ForeColor As System.Drawing.Color = System.Drawing.Color.Empty
        Private _BackColor As System.Drawing.Color = System.Drawing.Color.Empty
        Private ReadOnly _Options As New DevExpress.Utils.AppearanceOptions
        Private ReadOnly _TextOptions As New DevExpress.Utils.TextOptions
        ''' <summary>Raised when Font, ForeColor or BackColor is set, so the owner can show it.</summary>
        Public Event Changed As EventHandler
        Public Property Font As System.Drawing.Font
            Get
                Return _Font
            End Get
            Set(value As System.Drawing.Font)
                _Font = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ForeColor As System.Drawing.Color
            Get
                Return _ForeColor
            End Get
            Set(value As System.Drawing.Color)
                _ForeColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property BackColor As System.Drawing.Color
            Get
                Return _BackColor
            End Get
            Set(value As System.Drawing.Color)
                _BackColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public ReadOnly Property Options As DevExpress.Utils.AppearanceOptions
            Get
                Return _Options
            End Get
        End Property
        Public ReadOnly Property TextOptions As DevExpress.Utils.TextOptions
            Get
                Return _TextOptions
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property SkinName As String = ""
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace
Namespace DevExpress.XtraEditors
    ''' <summary>A plain Button; Appearance.Font/ForeColor/BackColor go onto the button when set.</summary>
    Public Class SimpleButton
        Inherits System.Windows.Forms.Button
        Private WithEvents _Appearance As New DevExpress.Utils.AppearanceObject
        Private ReadOnly _LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
            Get
                Return _Appearance
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
            Get
                Return _LookAndFeel
            End Get
        End Property
        Private Sub _Appearance_Changed(sender As Object, e As EventArgs) Handles _Appearance.Changed
            If _Appearance.Font IsNot Nothing Then Me.Font = _Appearance.Font
            If Not _Appearance.ForeColor.IsEmpty Then Me.ForeColor = _Appearance.ForeColor
            If Not _Appearance.BackColor.IsEmpty Then Me.BackColor = _Appearance.BackColor
        End Sub
    End Class
End Namespace
Namespace DevExpress.XtraEditors.Controls
    ''' <summary>
    ''' Unlike DevExpress, whose ButtonPressedEventArgs takes and exposes the pressed editor button,
    ''' this one has no Button property and is built with no arguments.
    ''' </summary>
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public Sub New()
        End Sub
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Columns
    ''' <summary>A grid column: a view over one DataGridViewColumn (Name and FieldName are the field).</summary>
    Public Class GridColumn
        Public ReadOnly Column As System.Windows.Forms.DataGridViewColumn
        Public Sub New(kolon As System.Windows.Forms.DataGridViewColumn)
            Column = kolon
        End Sub
        Public Property Name As String
            Get
                Return Column.Name
            End Get
            Set(value As String)
                Column.Name = value
            End Set
        End Property
        Public Property FieldName As String
            Get
                ' When DataPropertyName is empty, the column's Name is reported as its field. In
                ' DevExpress, FieldName and Name are separate and an unset FieldName stays empty.
                If Column.DataPropertyName <> "" Then Return Column.DataPropertyName
                Return Column.Name
            End Get
            Set(value As String)
                Column.DataPropertyName = value
            End Set
        End Property
        Public ReadOnly Property ColumnHandle As Integer
            Get
                Return Column.Index
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnCollection
        Private ReadOnly Grid As System.Windows.Forms.DataGridView
        Public Sub New(g As System.Windows.Forms.DataGridView)
            Grid = g
        End Sub
        ''' <summary>The column whose field (or name) is fieldName; Nothing if there is none.</summary>
        Default Public ReadOnly Property Item(fieldName As String) As DevExpress.XtraGrid.Columns.GridColumn
            Get
                For Each k As System.Windows.Forms.DataGridViewColumn In Grid.Columns
                    If String.Equals(k.Name, fieldName, StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(k.DataPropertyName, fieldName, StringComparison.OrdinalIgnoreCase) Then
                        ' Each lookup builds a new GridColumn around the DataGridViewColumn, so
                        ' two lookups of one column give different objects that cannot be compared
                        ' by reference. DevExpress keeps one GridColumn per column in its
                        ' collection.
                        Return New DevExpress.XtraGrid.Columns.GridColumn(k)
                    End If
                Next
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Grid.Columns.Count
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Base
    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Private ReadOnly _Column As DevExpress.XtraGrid.Columns.GridColumn
        Private ReadOnly _RowHandle As Integer
        Private ReadOnly _Value As Object
        Public Sub New(rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn, value As Object)
            _RowHandle = rowHandle
            _Column = column
            _Value = value
        End Sub
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
            Get
                Return _Column
            End Get
        End Property
        Public ReadOnly Property RowHandle As Integer
            Get
                Return _RowHandle
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return _Value
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Private ReadOnly _Column As DevExpress.XtraGrid.Columns.GridColumn
        Private ReadOnly _RowHandle As Integer
        ''' <summary>
        ''' The appearance starts empty for every cell, so a RowCellStyle handler that reads it sees
        ''' no font or colours. In DevExpress, it arrives filled with the cell's current appearance.
        ''' </summary>
        Private ReadOnly _Appearance As New DevExpress.Utils.AppearanceObject
        Public Sub New(rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn)
            _RowHandle = rowHandle
            _Column = column
        End Sub
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
            Get
                Return _Column
            End Get
        End Property
        Public ReadOnly Property RowHandle As Integer
            Get
                Return _RowHandle
            End Get
        End Property
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
            Get
                Return _Appearance
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
    End Enum
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsView
        ''' <summary>
        ''' The stub draws no group panel, so setting this to True shows nothing, unlike a
        ''' DevExpress grid.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsSelection
        Private ReadOnly Grid As System.Windows.Forms.DataGridView
        Private _Mode As GridMultiSelectMode = GridMultiSelectMode.RowSelect
        Public Sub New(g As System.Windows.Forms.DataGridView)
            Grid = g
        End Sub
        Public Property MultiSelect As Boolean
            Get
                Return Grid.MultiSelect
            End Get
            Set(value As Boolean)
                Grid.MultiSelect = value
            End Set
        End Property
        Public Property MultiSelectMode As DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode
            Get
                Return _Mode
            End Get
            Set(value As DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode)
                _Mode = value
                Grid.SelectionMode = If(value = GridMultiSelectMode.CellSelect,
                    System.Windows.Forms.DataGridViewSelectionMode.CellSelect,
                    System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect)
            End Set
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridViewAppearances
        Private WithEvents _SelectedRow As New DevExpress.Utils.AppearanceObject
        Private ReadOnly Grid As System.Windows.Forms.DataGridView
        Public Sub New(g As System.Windows.Forms.DataGridView)
            Grid = g
        End Sub
        Public ReadOnly Property SelectedRow As DevExpress.Utils.AppearanceObject
            Get
                Return _SelectedRow
            End Get
        End Property
        ''' <summary>
        ''' Only the selected-row BackColor and ForeColor reach the grid. A Font set on SelectedRow
        ''' is stored but never shown, unlike DevExpress.
        ''' </summary>
        Private Sub _SelectedRow_Changed(sender As Object, e As EventArgs) Handles _SelectedRow.Changed
            If Not _SelectedRow.BackColor.IsEmpty Then Grid.DefaultCellStyle.SelectionBackColor = _SelectedRow.BackColor
            If Not _SelectedRow.ForeColor.IsEmpty Then Grid.DefaultCellStyle.SelectionForeColor = _SelectedRow.ForeColor
        End Sub
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    ''' <summary>
    ''' The grid view: rows and columns live in a DataGridView (Grid), bound to a DataTable or unbound.
    ''' Row handles are row indexes. SetRowCellValue and edits that change a value raise CellValueChanged;
    ''' each painted cell raises RowCellStyle with this view as sender.
    ''' </summary>
    Public Class GridView
        Public WithEvents Grid As New GridIzgara
        Private ReadOnly _Columns As DevExpress.XtraGrid.Columns.GridColumnCollection
        Private ReadOnly _OptionsView As New DevExpress.XtraGrid.Views.Grid.GridOptionsView
        Private ReadOnly _OptionsSelection As DevExpress.XtraGrid.Views.Grid.GridOptionsSelection
        Private ReadOnly _Appearance As DevExpress.XtraGrid.Views.Grid.GridViewAppearances
        Public Event CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        Public Event RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        Public Event KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Public Event DoubleClick(sender As Object, e As EventArgs)

        ''' <summary>The DataGridView underneath. Enter and Escape on the grid (not in a cell editor) go to the
        ''' view's KeyDown, as a DevExpress grid raises them, instead of moving to the next row.</summary>
        Public Class GridIzgara
            Inherits System.Windows.Forms.DataGridView
            Friend Event TusBasildi(e As System.Windows.Forms.KeyEventArgs)
            Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
                Dim k = keyData And System.Windows.Forms.Keys.KeyCode
                If Not IsCurrentCellInEditMode AndAlso (k = System.Windows.Forms.Keys.Enter OrElse k = System.Windows.Forms.Keys.Escape) Then
                    RaiseEvent TusBasildi(New System.Windows.Forms.KeyEventArgs(keyData))
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function
            Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
                If Not IsCurrentCellInEditMode AndAlso (e.KeyCode = System.Windows.Forms.Keys.Enter OrElse e.KeyCode = System.Windows.Forms.Keys.Escape) Then
                    RaiseEvent TusBasildi(e)
                    e.Handled = True
                    Exit Sub
                End If
                MyBase.OnKeyDown(e)
            End Sub
            ''' <summary>A click gives the grid the keyboard (Mono's DataGridView does not take focus on a click).</summary>
            Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
                If Not ContainsFocus Then Focus()
                MyBase.OnMouseDown(e)
            End Sub
        End Class

        Private Sub Grid_TusBasildi(e As System.Windows.Forms.KeyEventArgs) Handles Grid.TusBasildi
            RaiseEvent KeyDown(Me, e)
        End Sub

        Public Sub New()
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.RowHeadersVisible = False
            Grid.AutoGenerateColumns = False
            Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Grid.MultiSelect = False
            _Columns = New DevExpress.XtraGrid.Columns.GridColumnCollection(Grid)
            _OptionsSelection = New DevExpress.XtraGrid.Views.Grid.GridOptionsSelection(Grid)
            _Appearance = New DevExpress.XtraGrid.Views.Grid.GridViewAppearances(Grid)
        End Sub

        Public ReadOnly Property Columns As DevExpress.XtraGrid.Columns.GridColumnCollection
            Get
                Return _Columns
            End Get
        End Property

        ''' <summary>Index of the grid column bound to (or named) fieldName, -1 if none.</summary>
        Public Function ColumnIndex(fieldName As String) As Integer
            Dim k = _Columns(fieldName)
            If k Is Nothing Then Return -1
            Return k.ColumnHandle
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim c = ColumnIndex(fieldName)
            If rowHandle < 0 OrElse rowHandle >= Grid.Rows.Count Then Return Nothing
            If c < 0 Then
                ' a field of the bound row that has no column on screen
                Dim drv = TryCast(Grid.Rows(rowHandle).DataBoundItem, DataRowView)
                If drv IsNot Nothing AndAlso drv.Row.Table.Columns.Contains(fieldName) Then Return drv(fieldName)
                Return Nothing
            End If
            Return Grid.Rows(rowHandle).Cells(c).Value
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn) As String
            If column Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= Grid.Rows.Count Then Return ""
            Dim v = Grid.Rows(rowHandle).Cells(column.ColumnHandle).Value
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Dim f = column.Column.DefaultCellStyle.Format
            If f <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(f, Nothing)
            Return v.ToString
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim c = ColumnIndex(fieldName)
            If rowHandle < 0 OrElse rowHandle >= Grid.Rows.Count Then Exit Sub
            If value Is Nothing Then value = DBNull.Value
            If c < 0 Then
                Dim drv = TryCast(Grid.Rows(rowHandle).DataBoundItem, DataRowView)
                If drv IsNot Nothing AndAlso drv.Row.Table.Columns.Contains(fieldName) Then drv(fieldName) = value
                Exit Sub
            End If
            Grid.Rows(rowHandle).Cells(c).Value = value
        End Sub

        Public Property FocusedColumn As DevExpress.XtraGrid.Columns.GridColumn
            Get
                If Grid.CurrentCell Is Nothing Then
                    If Grid.Columns.Count = 0 Then Return Nothing
                    Return New DevExpress.XtraGrid.Columns.GridColumn(Grid.Columns(0))
                End If
                Return New DevExpress.XtraGrid.Columns.GridColumn(Grid.Columns(Grid.CurrentCell.ColumnIndex))
            End Get
            Set(value As DevExpress.XtraGrid.Columns.GridColumn)
                If value Is Nothing OrElse Grid.Rows.Count = 0 Then Exit Property
                Dim r = If(Grid.CurrentCell Is Nothing, 0, Grid.CurrentCell.RowIndex)
                If value.Column.Visible Then Grid.CurrentCell = Grid.Rows(r).Cells(value.ColumnHandle)
            End Set
        End Property

        ''' <summary>The focused row; setting it past the last row focuses the last row.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                If Grid.CurrentCell Is Nothing Then Return If(Grid.Rows.Count > 0, 0, -1)
                Return Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If Grid.Rows.Count = 0 Then Exit Property
                If value >= Grid.Rows.Count Then value = Grid.Rows.Count - 1
                If value < 0 Then value = 0
                Dim c = If(Grid.CurrentCell Is Nothing, FirstVisibleColumn(), Grid.CurrentCell.ColumnIndex)
                If c >= 0 Then Grid.CurrentCell = Grid.Rows(value).Cells(c)
            End Set
        End Property

        Private Function FirstVisibleColumn() As Integer
            For Each k As System.Windows.Forms.DataGridViewColumn In Grid.Columns
                If k.Visible Then Return k.Index
            Next
            Return -1
        End Function

        Public ReadOnly Property RowCount As Integer
            Get
                Return Grid.Rows.Count
            End Get
        End Property

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        ''' <summary>Handles of the selected rows (a row counts once any of its cells is selected).</summary>
        Public Function GetSelectedRows() As Integer()
            Dim l As New List(Of Integer)
            For Each r As System.Windows.Forms.DataGridViewRow In Grid.Rows
                If r.Selected Then
                    l.Add(r.Index)
                Else
                    For Each h As System.Windows.Forms.DataGridViewCell In r.Cells
                        If h.Selected Then l.Add(r.Index) : Exit For
                    Next
                End If
            Next
            Return l.ToArray
        End Function

        ''' <summary>Appends an empty row (to the bound DataTable, or to the grid) and focuses it.</summary>
        Public Sub AddNewRow()
            Dim tablo As DataTable = BoundTable()
            If tablo IsNot Nothing Then
                ' The new row goes straight into the bound DataTable as a committed member of its
                ' Rows and is focused by its index. In DevExpress, AddNewRow opens the new-item
                ' row under a special handle until it is ended.
                tablo.Rows.Add(tablo.NewRow())
            Else
                If Grid.Columns.Count = 0 Then Exit Sub
                Grid.Rows.Add()
            End If
            FocusedRowHandle = Grid.Rows.Count - 1
        End Sub

        Private Function BoundTable() As DataTable
            If TypeOf Grid.DataSource Is DataTable Then Return DirectCast(Grid.DataSource, DataTable)
            If TypeOf Grid.DataSource Is DataView Then Return DirectCast(Grid.DataSource, DataView).Table
            Return Nothing
        End Function

        Public Function Focus() As Boolean
            Return Grid.Focus()
        End Function

        Public Sub ClearSelection()
            Grid.ClearSelection()
        End Sub

        Public Sub SelectRow(rowHandle As Integer)
            If rowHandle < 0 OrElse rowHandle >= Grid.Rows.Count Then Exit Sub
            If Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect Then
                Grid.Rows(rowHandle).Selected = True
            Else
                For Each h As System.Windows.Forms.DataGridViewCell In Grid.Rows(rowHandle).Cells
                    If h.Visible Then h.Selected = True
                Next
            End If
        End Sub

        Public Sub DeleteSelectedRows()
            Dim l = GetSelectedRows()
            For i = l.Length - 1 To 0 Step -1
                DeleteRow(l(i))
            Next
        End Sub

        Public Sub DeleteRow(rowHandle As Integer)
            If rowHandle < 0 OrElse rowHandle >= Grid.Rows.Count Then Exit Sub
            Dim drv = TryCast(Grid.Rows(rowHandle).DataBoundItem, DataRowView)
            If drv IsNot Nothing Then
                drv.Row.Delete()
                ' AcceptChanges removes the deleted row for good and also commits every other
                ' pending change in the whole table. DevExpress's DeleteRow leaves the table's
                ' change tracking alone.
                drv.Row.Table.AcceptChanges()
            Else
                Grid.Rows.RemoveAt(rowHandle)
            End If
        End Sub

        Public Property RowHeight As Integer
            Get
                Return Grid.RowTemplate.Height
            End Get
            Set(value As Integer)
                Grid.RowTemplate.Height = value
                For Each r As System.Windows.Forms.DataGridViewRow In Grid.Rows
                    r.Height = value
                Next
            End Set
        End Property

        Public ReadOnly Property OptionsView As DevExpress.XtraGrid.Views.Grid.GridOptionsView
            Get
                Return _OptionsView
            End Get
        End Property
        Public ReadOnly Property OptionsSelection As DevExpress.XtraGrid.Views.Grid.GridOptionsSelection
            Get
                Return _OptionsSelection
            End Get
        End Property
        Public ReadOnly Property Appearance As DevExpress.XtraGrid.Views.Grid.GridViewAppearances
            Get
                Return _Appearance
            End Get
        End Property

        ''' <summary>The cell being left and its value before its editor commits: an edit that leaves the value
        ''' as it was raises no CellValueChanged.</summary>
        Private Birakilan As System.Drawing.Point = New System.Drawing.Point(-1, -1)
        Private Oncesi As String

        Private Sub Grid_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Birakilan = New System.Drawing.Point(e.ColumnIndex, e.RowIndex)
            Oncesi = Convert.ToString(Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        End Sub

        Private Sub Grid_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEnter
            Birakilan = New System.Drawing.Point(-1, -1)
        End Sub

        Private Sub Grid_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellValueChanged
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim deger = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If Birakilan = New System.Drawing.Point(e.ColumnIndex, e.RowIndex) AndAlso Convert.ToString(deger) = Oncesi Then Exit Sub
            RaiseEvent CellValueChanged(Me, New DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs(e.RowIndex,
                New DevExpress.XtraGrid.Columns.GridColumn(Grid.Columns(e.ColumnIndex)), deger))
        End Sub

        Private Sub Grid_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim a As New DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs(e.RowIndex, New DevExpress.XtraGrid.Columns.GridColumn(Grid.Columns(e.ColumnIndex)))
            RaiseEvent RowCellStyle(Me, a)
            If Not a.Appearance.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.Appearance.ForeColor
            If Not a.Appearance.BackColor.IsEmpty Then e.CellStyle.BackColor = a.Appearance.BackColor
            If a.Appearance.Font IsNot Nothing Then e.CellStyle.Font = a.Appearance.Font
        End Sub

        Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
            RaiseEvent KeyDown(Me, e)
        End Sub

        Private Sub Grid_DoubleClick(sender As Object, e As EventArgs) Handles Grid.DoubleClick
            RaiseEvent DoubleClick(Me, e)
        End Sub
    End Class
End Namespace
