Namespace eyaz
    Partial Public Module eyazdll4
        Public AVB_Prc_Id As Integer
        Public Function SQL_KOS(baglanti As String, sql As String, p3 As Boolean) As Boolean
            Return Nothing
        End Function
        Public Sub SQL_Kos_mdb(sql As String, dosya As String, p3 As Boolean)
        End Sub
        Public Class BG
            Public Shared Sub cari_guncelle(cariId As Long, tutar As Double, islem As String)
            End Sub
            Public Shared Sub kasa_guncelle(kasaId As Long, tutar As Double, islem As String)
            End Sub
            Public Shared Sub banka_guncelle(bankaId As Long, tutar As Double, islem As String)
            End Sub
            Public Shared Sub stok_miktar(stokId As Long, miktar As Double, islem As String)
            End Sub
            Public Shared Sub depo_stok_miktar(depoId As Long, stokId As Long, miktar As Double, islem As String)
            End Sub
        End Class
        Public Class TSAY
            Public Shared Function MAX_FIS_SCFAT(tur As Integer, artis As Integer) As Long
                Return 0
            End Function
            Public Shared Function MAX_FIS_SGFAT(tur As Integer, artis As Integer) As Long
                Return 0
            End Function
            Public Shared Function MAX_FListe(artis As Integer) As Long
                Return 0
            End Function
        End Class
        Public Class TERS_ISLEM
            Public T03_T_ID As Long
            Public T04_ISLEM_NO As String
            Public T05_BELGE_NO As String
            Public T06_REF_ID As Long
            Public T07_TARIH As String
            Public T08_ACK As String
            Public T09_MEBLA As Double
            Public T10_YER As String
            Public T11_YER_ID As Long
            Public T12_YER_TUR As Integer
            Public T13_TIP As String
            Public T14_VTARIH As String
            Public T18_SUBE_ID As Long
            Public Function EKLE(tur As Integer) As Boolean
                Return False
            End Function
            Public Function ISLEM_SIL(tur As Long, fisId As Long) As Boolean
                Return False
            End Function
        End Class
    End Module
End Namespace
Namespace eyaz
    Public Class XKasa_Dekontlari
        Public V00_id As Long
        Public V00_tur As Integer
        Public V00_TurAdi As String
        Public V01_Cari_Id As Long
        Public V01_Kasa_Id As Long
        Public V02_IslemNosu As String
        Public V03_BelgeNosu As String
        Public V04_RefId As Long
        Public V05_Tarihi As String
        Public V05_VadeTarihi As String
        Public V06_Aciklama As String
        Public V07_Tutar As Double
        Public V08_IslemYeri As String
        Public V09_YerTur As Integer
        Public V10_YerId As Long
        Public V11_Dovid As Integer
        Public V12_Dovkur As Double
        Public V13_Dovtut As Double
        Public V14_MasMer As Integer
        Public V14_MasYer As Integer
        Public V15_SubeId As Long
        Public X_Mesaj As Boolean
        Public V01_VKasa_Id As Long
        Public Function Dekont_Ekle(tur As Integer) As Long
            Return 0
        End Function
    End Class
End Namespace
Namespace eyaz
    Public Class XBanka_Dekontlari
        Public V00_id As Long
        Public V00_tur As Integer
        Public V00_TurAdi As String
        Public V01_Cari_Id As Long
        Public V01_Kasa_Id As Long
        Public V02_IslemNosu As String
        Public V03_BelgeNosu As String
        Public V04_RefId As Long
        Public V05_Tarihi As String
        Public V05_VadeTarihi As String
        Public V06_Aciklama As String
        Public V07_Tutar As Double
        Public V08_IslemYeri As String
        Public V09_YerTur As Integer
        Public V10_YerId As Long
        Public V11_Dovid As Integer
        Public V12_Dovkur As Double
        Public V13_Dovtut As Double
        Public V14_MasMer As Integer
        Public V14_MasYer As Integer
        Public V15_SubeId As Long
        Public X_Mesaj As Boolean
        Public V01_Banka_Id As Long
        Public V01_VBanka_Id As Long
        Public V05_TahsilTarihi As String
        Public V16_Cekim_Turu As String
        Public V17_Cekim_Taksit As Integer
        Public V18_Bloke As Integer
        Public Function Dekont_Ekle(tur As Integer) As Long
            Return 0
        End Function
    End Class
End Namespace
