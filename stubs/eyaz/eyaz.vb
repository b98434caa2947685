Namespace eyaz
    Partial Public Module eyazdll4
        Public AVB_Prc_Id As Integer
        Public ST_KART As STOK_BILGI
        Public Function NULA(kaynak As eyaz.XGrid, satir As Integer, alan As String) As String
            Return Nothing
        End Function
        Public Function NULD(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Double
            Return Nothing
        End Function
        Public Function NULN(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Long
            Return Nothing
        End Function
        Public Function SQL_KOS(baglanti As String, sql As String, p3 As Boolean) As Boolean
            Return Nothing
        End Function
        Public Sub SQL_Kos_mdb(sql As String, dosya As String, p3 As Boolean)
        End Sub
        Public Function Parametre(firmaId As Integer, kod As String) As String
            Return Nothing
        End Function
        Public Function doviz_kuru(kurId As Long, tarih As String) As Double
            Return Nothing
        End Function
        Public Function kurus(deger As Double, basamak As Integer) As Double
            Return Nothing
        End Function
        Public Sub KOLON_OKU(ad As String, dgv As DataGridView, frm As Form)
        End Sub
        Public Sub Tablo_Kolon_Kaydet(ad As String, dgv As DataGridView, frm As Form)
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
        Public Class IZGARA2
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p7 As String, p8 As String, p9 As Integer, p10 As Boolean, p11 As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
            End Sub
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p7 As Integer, p8 As String, p9 As String, p10 As Integer, p11 As Boolean, p12 As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
            End Sub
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
        Public Class SKART_T
            Public S00_id As Object
            Public S01_kod As Object
            Public S02_adi As Object
            Public S03_birim As Object
            Public S05_afiyat As Object
            Public S07_alkdvor As Object
            Public S08_sakdvor As Object
            Public S12_son As Object
            Public S16_fliste As Object
            Public S17_afliste As Object
            Public S18_sfliste As Object
            Public S98_Carpan As Object
        End Class
        Public Class STOK_BILGI
            Public SKART As SKART_T
            Public Function BUL(kod As String) As Boolean
                Return False
            End Function
            Public Function BUL(id As Long) As Boolean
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
Namespace eyaz
    Public Class TbTarih
        Inherits UserControl
        Public TextBox1 As TextBox
        Public ENT_GIT As Control
        Public YUK_GIT As Control
        Public Function TarihUk() As String
            Return Nothing
        End Function
        Public Sub Yukle(ad As String, c1 As Color, c2 As Color, c3 As Color, c4 As Color, p6 As Integer, tarih As String, frm As Form)
        End Sub
    End Class
End Namespace
Namespace eyaz
    Public Class TBSaat
        Inherits UserControl
        Public TextBox1 As TextBox
    End Class
End Namespace
Namespace eyaz
    Public Class Tmetin
        Inherits UserControl
        Public Metin As TextBox
        Public ENT_GIT As Control
        Public YUK_GIT As Control
        Public Sub Yukle(ad As String, c1 As Color, c2 As Color, c3 As Color, c4 As Color, p6 As Integer, p7 As String, frm As Form)
        End Sub
    End Class
End Namespace
Namespace eyaz
    Public Class Tsayi
        Inherits UserControl
        Public D_Deger As Double
        Public Event xEYAZ_KeyPress(sender As Object, e As KeyPressEventArgs)
    End Class
End Namespace
Namespace eyaz
    Public Class TNsayi
        Inherits UserControl
        Public TextBox1 As TextBox
        Public Function D_Deger() As Double
            Return 0
        End Function
    End Class
End Namespace
Namespace eyaz
    Public Class TGrid
        Inherits UserControl
        Public DGV As DataGridView
        Public Sub Yukle(tablo As DataTable)
        End Sub
        Public Sub eyaz_Kolon_Ekle2(tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p6 As Integer, p7 As String, p8 As String, p9 As Integer, p10 As Boolean, p11 As Boolean, p12 As Boolean, backColor As Color, foreColor As Color)
        End Sub
        Public Sub eyaz_Yukle(frm As Form, p2 As Boolean, p3 As Boolean, p4 As Boolean, p5 As Boolean, p6 As Boolean, ad As String)
        End Sub
    End Class
End Namespace
Namespace eyaz
    Public Class XGrid
        Inherits UserControl
        Public Event XGrid_But_Click(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Public Event XGrid_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        Public Event XGrid_KeyDown(sender As Object, e As KeyEventArgs)
        Public Event XGrid_Text_KeyDown(sender As Object, e As KeyEventArgs)
        Public Event XGrid_DoubleClick(sender As Object, e As EventArgs)
        Public Event XGrid_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        Public GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        Public CurrentCell As XCell
        Public ReadOnly Property Rows As XRows
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Item(kolon As String, satir As Integer) As XItem
            Get
                Return Nothing
            End Get
        End Property
        Public Property RowCount As Integer
        Public Property ColumnCount As Integer
        Public Property DataSource As Object
        Public Property SelectedRowsCount As Integer
        Public Property Renk_Tayfi As Boolean
        Public Property X_RowCount As Integer
        Public Property X_Secili_Satir As Integer
        Public Property X_Secili_Sutun As String
        Public Sub X_Kolon_Ekle(tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p6 As Integer, p7 As String, p8 As String, p9 As Integer, p10 As Boolean, p11 As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
        End Sub
        Public Function X_NULA(satir As Integer, alan As String) As String
            Return Nothing
        End Function
        Public Function X_NULN(satir As Integer, alan As String) As Long
            Return 0
        End Function
        Public Function Sec_Sat() As Integer
            Return 0
        End Function
        Public Sub X_Tasarim_Yukle()
        End Sub
        Public Class XCell
            Public RowIndex As Integer
            Public ColIndex As Integer
        End Class
        Public Class XRow
            Public Selected As Boolean
        End Class
        Public Class XRows
            Default Public ReadOnly Property Item(index As Integer) As XRow
                Get
                    Return Nothing
                End Get
            End Property
            Public ReadOnly Property Count As Integer
                Get
                    Return 0
                End Get
            End Property
        End Class
        Public Class XItem
            Public Value As Object
        End Class
    End Class
End Namespace
