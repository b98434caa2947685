Namespace eyaz
    Partial Public Module eyazdll4
        Public AVB_Prc_Id As Integer
        Public Function Hexd(b As Byte) As String
            Return Nothing
        End Function
        Public Function Kosul_Uret(raporId As Long, p2 As Integer) As String
            Return Nothing
        End Function
        Public Function SQL_Donusum(sql As String) As String
            Return Nothing
        End Function
        Public Function Uygulama_Calisiyormu(ad As String) As Boolean
            Return Nothing
        End Function
        Public ST_KART As STOK_BILGI
        Public X_SQL_HATASI As SQL_Hatalari
        Public B_SQL As System.Data.SqlClient.SqlConnection
        Public L_LISAN As String
        Public SQL_TUR As String
        Public SQL_Tracert As Boolean
        Public XL_Aktif As String
        Public XL_Pasif As String
        Public XL_Evet As String
        Public XL_Hayir As String
        Public XL_Tumu As String
        Public XL_MALZEME As String
        Public X_YENI_KAYIT As String
        Public X_ESKI_KAYIT As String
        Public Function NULA(kaynak As DataTable, satir As Integer, alan As String) As String
            Return Nothing
        End Function
        Public Function NULA(kaynak As DataGridView, satir As Integer, alan As String) As String
            Return Nothing
        End Function
        Public Function NULA(kaynak As eyaz.XGrid, satir As Integer, alan As String) As String
            Return Nothing
        End Function
        Public Function NULD(kaynak As DataTable, satir As Integer, alan As String) As Double
            Return Nothing
        End Function
        Public Function NULD(kaynak As DataGridView, satir As Integer, alan As String) As Double
            Return Nothing
        End Function
        Public Function NULD(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Double
            Return Nothing
        End Function
        Public Function NULN(kaynak As DataTable, satir As Integer, alan As String) As Long
            Return Nothing
        End Function
        Public Function NULN(kaynak As DataGridView, satir As Integer, alan As String) As Long
            Return Nothing
        End Function
        Public Function NULN(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Long
            Return Nothing
        End Function
        Public Function SQL_TABLO(sql As String, Optional tablo As String = "T", Optional p3 As Boolean = False, Optional p4 As Boolean = False, Optional p5 As Boolean = False) As DataTable
            Return Nothing
        End Function
        Public Function SQL_TABLO(baglanti As System.Data.SqlClient.SqlConnection, sql As String, Optional tablo As String = "T", Optional p4 As Boolean = False, Optional p5 As Boolean = False, Optional p6 As Boolean = False) As DataTable
            Return Nothing
        End Function
        Public Function SQL_TABLO_NoMsg(baglanti As System.Data.SqlClient.SqlConnection, sql As String, tablo As String, p4 As Boolean, p5 As Boolean, p6 As Boolean) As DataTable
            Return Nothing
        End Function
        Public Function SQL_KOS(sql As String, Optional p2 As Boolean = False) As Boolean
            Return Nothing
        End Function
        Public Function SQL_KOS(baglanti As String, sql As String, p3 As Boolean) As Boolean
            Return Nothing
        End Function
        Public Function SQL_KOS(baglanti As System.Data.SqlClient.SqlConnection, sql As String, p3 As Boolean) As Boolean
            Return Nothing
        End Function
        Public Sub SQL_Kos_mdb(sql As String, dosya As String, p3 As Boolean)
        End Sub
        Public Function MKUTU(mesaj As String, tip As String, baslik As String) As String
            Return Nothing
        End Function
        Public Function SORU(baslik As String, mesaj As String, tip As String) As String
            Return Nothing
        End Function
        Public Sub FARE(frm As Form, durum As Integer)
        End Sub
        Public Function Yasla(metin As String, uzunluk As Integer, yon As String) As String
            Return Nothing
        End Function
        Public Function TURK(metin As String, yon As Integer) As String
            Return Nothing
        End Function
        Public Function VT_BILGI(tablo As String, araAlan As String, donAlan As String, deger As Object) As String
            Return Nothing
        End Function
        Public Function Sozlukde_Bul(metin As String, dil As String) As String
            Return Nothing
        End Function
        Public Function Parametre(firmaId As Integer, kod As String) As String
            Return Nothing
        End Function
        Public Function BARKOD_URET(tip As String) As String
            Return Nothing
        End Function
        Public Function Kod_URET(kod As String, tablo As String, alan As String) As String
            Return Nothing
        End Function
        Public Function VAR_MI(dosya As String) As Boolean
            Return Nothing
        End Function
        Public Function V_SIL(metin As String) As String
            Return Nothing
        End Function
        Public Function TIRNAK(metin As String) As String
            Return Nothing
        End Function
        Public Function sifre_uret(uzunluk As Integer) As String
            Return Nothing
        End Function
        Public Function doviz_kuru(kurId As Long, tarih As String) As Double
            Return Nothing
        End Function
        Public Function kurus(deger As Double, basamak As Integer) As Double
            Return Nothing
        End Function
        Public Function ColorFromString(s As String) As System.Drawing.Color
            Return Nothing
        End Function
        Public Function FontFromString(s As String) As System.Drawing.Font
            Return Nothing
        End Function
        Public Function LocationFromString(s As String) As System.Drawing.Point
            Return Nothing
        End Function
        Public Function SizeFromString(s As String) As System.Drawing.Size
            Return Nothing
        End Function
        Public Sub KOLON_OKU(ad As String, dgv As DataGridView, frm As Form)
        End Sub
        Public Sub Tablo_Kolon_Kaydet(ad As String, dgv As DataGridView, frm As Form)
        End Sub
        Public Sub LCD_doldur(tablo As DataTable, degerAlani As String, metinAlani As String, cb As ComboBox, ilkDeger As String, ilkMetin As String)
        End Sub
        Public Class KUL
            Public Shared FIRAD As String
            Public Shared Property tfrm As String
            Public Shared tper As String
            Public Shared KOD As String
            Public Shared PERSONEL_ID As Long
            Public Shared PRM_RaporDB As String
            Public Shared PRM_RaporIP As String
            Public Shared PRM_SFiyon As Integer
            Public Shared PRM_Tipi As String
        End Class
        Public Class TTAR
            Public Shared Function TARIH() As String
                Return Nothing
            End Function
            Public Shared Function SAAT() As String
                Return Nothing
            End Function
            Public Shared TAR As String
            Public Shared Function KTAR(tarih As Object) As String
                Return Nothing
            End Function
            Public Shared Function TR2UK(tarih As String) As String
                Return Nothing
            End Function
        End Class
        Public Class IZGARA2
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p7 As String, p8 As String, p9 As Integer, p10 As Boolean, p11 As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
            End Sub
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, p7 As Integer, p8 As String, p9 As String, p10 As Integer, p11 As Boolean, p12 As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
            End Sub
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
        Public Class SQL_Hatalari
            Public Hata_Id As Object
            Public Hata_Kodu As Object
            Public Hata_Metni As Object
            Public Hata_SQL_Baglantisi As String
            Public Hata_SQL_Cumlesi As Object
            Public Hata_SQL_Hata_SYNC As String
            Public Sub Temizle()
            End Sub
        End Class
    End Module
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
