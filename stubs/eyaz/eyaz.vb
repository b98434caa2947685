Namespace eyaz
    Partial Public Module eyazdll4
    End Module
End Namespace
