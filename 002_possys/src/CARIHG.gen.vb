Public Class CARIHG
    Inherits Form
    Public KOD As String
End Class
