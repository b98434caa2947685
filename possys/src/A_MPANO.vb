''' <summary>
''' Message board window. genel creates it at start (F_mpan); nothing else in the program uses it.
''' </summary>
Public Class A_MPANO
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "A_MPANO"
        Me.Text = "Mesaj Panosu"
        Me.ClientSize = New System.Drawing.Size(400, 300)
    End Sub
End Class
