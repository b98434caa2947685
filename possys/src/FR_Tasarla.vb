''' <summary>
''' Form shell in which Button3 closes the form by disposing it, while the Button4 click and Load
''' handlers run no code.
''' </summary>
Public Class FR_Tasarla
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Dispose()
    End Sub

    Private Sub FR_Tasarla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
