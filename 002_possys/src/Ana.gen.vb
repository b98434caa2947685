Public Class Ana
    Inherits Form
    Public Sub New()
        IsMdiContainer = True
    End Sub
End Class
