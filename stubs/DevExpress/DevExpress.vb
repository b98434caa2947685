Namespace DevExpress.Utils
    Public Enum WordWrap
        Wrap
    End Enum
End Namespace
Namespace DevExpress.Utils
    Public Class TextOptions
        Public Property WordWrap As DevExpress.Utils.WordWrap
    End Class
End Namespace
Namespace DevExpress.Utils
    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class
End Namespace
Namespace DevExpress.Utils
    Public Class AppearanceObject
        Public Property Font As System.Drawing.Font
        Public Property ForeColor As System.Drawing.Color
        Public Property BackColor As System.Drawing.Color
        Public ReadOnly Property Options As DevExpress.Utils.AppearanceOptions
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property TextOptions As DevExpress.Utils.TextOptions
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property SkinName As String
        Public Property UseDefaultLookAndFeel As Boolean
    End Class
End Namespace
Namespace DevExpress.XtraEditors
    Public Class SimpleButton
        Inherits Control
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
            Get
                Return Nothing
            End Get
        End Property
        Public Property Image As System.Drawing.Image
        Public Sub PerformClick()
        End Sub
    End Class
End Namespace
Namespace DevExpress.XtraEditors.Controls
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Public Property Name As String
        Public Property FieldName As String
        Public ReadOnly Property ColumnHandle As Integer
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnCollection
        Default Public ReadOnly Property Item(fieldName As String) As DevExpress.XtraGrid.Columns.GridColumn
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Base
    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property RowHandle As Integer
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property RowHandle As Integer
            Get
                Return 0
            End Get
        End Property
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMultiSelectMode
        CellSelect
    End Enum
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsSelection
        Public Property MultiSelect As Boolean
        Public Property MultiSelectMode As DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridViewAppearances
        Public ReadOnly Property SelectedRow As DevExpress.Utils.AppearanceObject
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridView
        Public ReadOnly Property Columns As DevExpress.XtraGrid.Columns.GridColumnCollection
            Get
                Return Nothing
            End Get
        End Property
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn) As String
            Return Nothing
        End Function
        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
        End Sub
        Public Property FocusedColumn As DevExpress.XtraGrid.Columns.GridColumn
        Public Property FocusedRowHandle As Integer
        Public ReadOnly Property RowCount As Integer
            Get
                Return 0
            End Get
        End Property
        Public Sub AddNewRow()
        End Sub
        Public Function Focus() As Boolean
            Return False
        End Function
        Public Sub ClearSelection()
        End Sub
        Public Sub SelectRow(rowHandle As Integer)
        End Sub
        Public Sub DeleteSelectedRows()
        End Sub
        Public Sub DeleteRow(rowHandle As Integer)
        End Sub
        Public Property RowHeight As Integer
        Public ReadOnly Property OptionsView As DevExpress.XtraGrid.Views.Grid.GridOptionsView
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property OptionsSelection As DevExpress.XtraGrid.Views.Grid.GridOptionsSelection
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Appearance As DevExpress.XtraGrid.Views.Grid.GridViewAppearances
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
