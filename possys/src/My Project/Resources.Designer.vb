Namespace My.Resources
    Friend Module Resources
        ' Blank placeholder for the missing logo art.
        Friend ReadOnly Property lannolix_logo As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property
    End Module
End Namespace
