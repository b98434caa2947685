Public Class A_YONET
    Inherits Form
End Class
