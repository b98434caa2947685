Namespace FastReport.Utils
    Public Enum UIStyle
        Office2007Blue
    End Enum
End Namespace
Namespace FastReport
    Public Class Report
        Public Sub Load(fileName As String)
        End Sub
        Public Function FindObject(name As String) As Object
            Return Nothing
        End Function
        Public Function Prepare() As Boolean
            Return False
        End Function
        Public Sub ShowPrepared()
        End Sub
        Public Function Design() As Boolean
            Return False
        End Function
        Public Property Preview As FastReport.Preview.PreviewControl
        Public Sub RegisterData(data As System.Data.DataTable, name As String)
        End Sub
    End Class
End Namespace
Namespace FastReport.Preview
    Public Class PreviewControl
        Inherits UserControl
        Public Property UIStyle As FastReport.Utils.UIStyle
    End Class
End Namespace
Namespace FastReport.Design.StandardDesigner
    Public Class DesignerControl
        Inherits UserControl
        Public Property AskSave As Boolean
        Public Property LayoutState As String
    End Class
End Namespace
