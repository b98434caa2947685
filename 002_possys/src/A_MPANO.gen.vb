Public Class A_MPANO
    Inherits Form
End Class
