Namespace eyaz
    Partial Public Module eyazdll4
        Public AVB_Prc_Id As Integer
        Public Function SQL_KOS(baglanti As String, sql As String, p3 As Boolean) As Boolean
            Return Nothing
        End Function
        Public Sub SQL_Kos_mdb(sql As String, dosya As String, p3 As Boolean)
        End Sub
    End Module
End Namespace
