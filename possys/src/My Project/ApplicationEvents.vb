Namespace My
    ' The start before the main form (Ana) is created: licence, database, schema, SQL error collector
    ' (Baslangic.Baslat). The program ends when it returns False.
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not Baslangic.Baslat() Then e.Cancel = True
        End Sub
    End Class
End Namespace
