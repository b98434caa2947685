Partial Public Class Veri_Yolla
    Friend WithEvents SGruplar1 As SGruplar
    Public Sub Gonder_Cari_Wincore(Veri_Yolu As String)
    End Sub
    Public Sub Gonder_Cari_WincoreNPOS(Veri_Yolu As String)
    End Sub
    Public Sub Gonder_Stok_Avery_Berkel(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
    End Sub
    Public Sub Gonder_Stok_DigiRM60(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
    End Sub
End Class
