Public Class STOK_GRUP6
    Inherits Form
    Public KOD As String
End Class
