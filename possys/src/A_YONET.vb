''' <summary>
''' Management window. genel creates it at start (U_YONET); nothing else in the program uses it.
''' </summary>
Public Class A_YONET
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "A_YONET"
        Me.Text = "Yönetim"
        Me.ClientSize = New System.Drawing.Size(400, 300)
    End Sub
End Class
