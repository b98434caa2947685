Partial Class Veri_Yolla
    Inherits System.Windows.Forms.Form

End Class
