Public Class Fr_Kriter
    Inherits Form
    Public RAPOR_ID As Long
End Class
