' Jobs of the customer, stock and stock-price pickers (CARI_Y, STOK_Y, STOKFIYAT) and the FIYAT_BUL price
' methods they rest on, driven through the forms' own handlers on a fresh SQLite database.
Imports System.Reflection
Imports pos_sys

Public Class PickerTests
    Implements IDisposable

    Private ReadOnly TF As String = KUL.tfrm, TP As String = KUL.tper
    Private ReadOnly Acik As New List(Of Form)

    Public Sub New()
        SQL_BAGLAN("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "possys_pick_" & Guid.NewGuid().ToString("N") & ".db"))
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        Baslangic.Sema_Kur()
        Const CK As String = "a_id, a_kod, a_adi, a_bakiye, a_bakiyetur, a_barkod, a_ftel, a_fgsm, a_aadi, a_ilgili, a_risklim, a_htur, a_hgrp"
        Ekle("cari", CK, 1, "C001", "Ali Veli", 100, "B", "8690001", "2125550001", "5325550001", "Ali Ticaret", "Ali", 0, "Alıcı", "Toptan")
        Ekle("cari", CK, 2, "C002", "Ayşe Kaya", 50, "A", "8690002", "2125550002", "5325550002", "Kaya Gıda", "Ayşe", 1000, "Satıcı", "Perakende")
        Ekle("cari", CK, 3, "C003", "Mehmet Ali Demir", 0, "B", "8690003", "2125550003", "5325550003", "Demir Ltd", "Mehmet", 0, "Alıcı", "Perakende")
        For Each t In {({"cariht", "Alıcı"}), ({"cariht", "Satıcı"}), ({"carihg", "Toptan"}), ({"carihg", "Perakende"}), ({"marka", "Arçelik"}), ({"marka", "Vestel"})}
            Ekle(t(0), "a_adi", t(1))
        Next
        Ekle("model", "a_marka, a_adi", "Arçelik", "A100") : Ekle("model", "a_marka, a_adi", "Arçelik", "A200")
        Ekle("yazar", "a_id, a_adi", 1, "Yaşar Kemal") : Ekle("yayinevi", "a_id, a_adi", 1, "YKY")
        Ekle("stoktur", "a_id, a_adi", 1, "Gıda") : Ekle("stoktur", "a_id, a_adi", 2, "Beyaz Eşya")
        Ekle("stoktur1", "a_gid, a_id, a_adi", 1, 1, "İçecek") : Ekle("stoktur2", "a_gid, a_gid1, a_id, a_adi", 1, 1, 1, "Meyve Suyu")
        Ekle("stoktur3", "a_gid, a_gid1, a_gid2, a_id, a_adi", 1, 1, 1, 1, "Şişe")
        Ekle("!tbl_doviz", "a_id, a_kod", 1, "USD")
        Stok(1, "S001", "Elma Suyu", "8691", "Gıda", "İçecek", "Meyve Suyu", "Aktif", "", "", 10, 12.5, 0, 0)
        Stok(2, "S002", "Portakal Suyu", "8692", "Gıda", "İçecek", "", "Aktif", "", "", 5, 20, 1, 1)
        Stok(3, "S003", "Buzdolabı", "8693", "Beyaz Eşya", "", "", "Pasif", "Arçelik", "A100", -2, 400, 0, 0)
        Stok(4, "S004", "Çamaşır Makinesi", "8694", "Beyaz Eşya", "", "", "Aktif", "Arçelik", "A200", 3, 300, 0, 0)
        Dim sira = 1
        For Each b In {"Kodu", "Adı", "Alternatif Adı", "Türü", "Barkod", "Özel Kod", "Grup1", "Grup2", "Grup3", "Grup4", "Grup5", "Grup6", "Yayın Evi", "Yazar", "Raf Yeri", "YK Kısım Kodu", "Kombine"}
            Ekle("!tbl_arasira", "a_modul, a_baslik, a_sira", "STOK", b, sira) : sira += 1
        Next
    End Sub

    ''' <summary>A row of {tfrm}tablo ("!tablo": a table without the firm prefix).</summary>
    Private Sub Ekle(tablo As String, kolonlar As String, ParamArray d() As Object)
        tablo = If(tablo.StartsWith("!"), tablo.Substring(1), TF & tablo)
        Dim p = String.Join(", ", Enumerable.Range(0, d.Length).Select(Function(i) "@p" & i))
        Assert.True(SQL_KOS_P("INSERT INTO " & tablo & " (" & kolonlar & ") VALUES (" & p & ")", False, d), tablo)
    End Sub

    Private Sub Stok(id As Integer, kod As String, adi As String, barkod As String, g1 As String, g2 As String, g3 As String, durum As String, marka As String, model As String, kalan As Double, sfiyat As Double, kur As Integer, liste As Integer)
        Assert.True(SQL_KOS_P("INSERT INTO " & TF & "stok (a_id, a_kod, a_adi, a_tur, a_kalan, a_barkod, a_okod, a_afiyat, a_sfiyat, a_afkurid, a_sfkurid, a_grup1, a_grup2, a_grup3, a_aadi, a_marka, a_model, a_birim, " &
                              "a_ofiyat1, a_ofkurid1, a_akpas, a_xen, a_yazar, a_yayinevi, a_fcarp, a_flkul, a_afliste, a_sfliste, a_son, a_alkdvor, a_sakdvor, a_renk, a_1birim, a_1brmbar, a_1brmcar) " &
                              "VALUES (@p0, @p1, @p2, 'MAMUL', @p3, @p4, @p5, @p6, @p7, @p8, @p8, @p9, @p10, @p11, @p12, @p13, @p14, 'ADET', @p15, @p8, @p16, @p17, 1, 1, 10, @p18, 1, 2, 0, 8, 18, 0, 'KOLİ', @p19, 6)",
                              False, id, kod, adi, kalan, barkod, "OK" & id, sfiyat / 2, sfiyat, kur, g1, g2, g3, adi & " Alt", marka, model, sfiyat * 1.1, durum, id * 10, liste, "K" & barkod))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Acik
            f.Dispose()
        Next
        MesajKutusu.Sifirla()
    End Sub

    Private Function Ac(Of T As {Form, New})() As T
        Dim f As New T
        Acik.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Calls a form's own (private) handler.</summary>
    Private Shared Sub Isle(frm As Object, yontem As String, Optional e As EventArgs = Nothing)
        frm.GetType().GetMethod(yontem, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(frm, {frm, If(e, EventArgs.Empty)})
    End Sub

    Private Shared Function Kolon(dgv As DataGridView, ad As String) As List(Of String)
        Return Enumerable.Range(0, dgv.Rows.Count).Select(Function(i) NULA(dgv, i, ad)).ToList()
    End Function

    Private Shared Sub CariAra(f As CARI_Y, alan As String, kriter As String, deger As String, Optional tur As String = "", Optional grup As String = "")
        f.ComboBox1.Text = alan : f.ComboBox4.Text = kriter : f.TextBox1.Text = deger
        f.ComboBox2.Text = tur : f.ComboBox3.Text = grup
        Isle(f, "XBUL_Click")
    End Sub

    <Fact>
    Public Sub CARI_Y_searches_by_each_field_and_criterion_with_type_and_group()
        Dim f = Ac(Of CARI_Y)()
        For Each a In {({"Kodu", "C002"}), ({"Adı", "Ayşe Kaya"}), ({"Barkodu", "8690002"}), ({"Cep Telefonu", "5325550002"}), ({"Telefon", "2125550002"}), ({"Alternatif Adı", "Kaya Gıda"})}
            CariAra(f, a(0), "Eşit", a(1))
            Assert.Equal({"C002"}, Kolon(f.DGV1, "a_kod"))
        Next
        f.CheckBox1.Checked = False
        CariAra(f, "Adı", "Benzer", "ali")
        Assert.Equal({"C001"}, Kolon(f.DGV1, "a_kod"))
        f.CheckBox1.Checked = True
        CariAra(f, "Adı", "Benzer", "ali")
        Assert.Equal({"C001", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "Kodu", "Eşit Değil", "C001")
        Assert.Equal({"C002", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "Kodu", "Büyük", "C001")
        Assert.Equal({"C002", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "Kodu", "Küçük", "C002")
        Assert.Equal({"C001"}, Kolon(f.DGV1, "a_kod"))
        Assert.Equal("Cari Hesap Listesi     ( Bulunan Kayıt Sayısı : 1 ) ", f.Text)
        CariAra(f, "Kodu", "Benzer", "C", "Alıcı")
        Assert.Equal({"C001", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "", "", "", "Alıcı", "Perakende")
        Assert.Equal({"C003"}, Kolon(f.DGV1, "a_kod"))
    End Sub
    <Fact>
    Public Sub CARI_Y_picks_with_the_button_a_double_click_and_Enter()
        Dim f = Ac(Of CARI_Y)()
        CariAra(f, "Kodu", "Benzer", "C")
        f.DGV1.CurrentCell = f.DGV1("a_kod", 1)
        Isle(f, "XSEC_Click")
        Assert.Equal({"C002", "Ayşe Kaya", "2"}, {f.KOD, f.ADI, CStr(f.ID)})
        Assert.False(f.Visible)
        f.Show() : f.DGV1.CurrentCell = f.DGV1("a_kod", 2)
        Isle(f, "DGV1_DoubleClick")
        Assert.Equal("C003", f.KOD)
        f.Show() : f.DGV1.CurrentCell = f.DGV1("a_kod", 0)
        Dim tus As New KeyEventArgs(Keys.Enter)
        Isle(f, "DGV1_KeyDown", tus)
        Assert.True(tus.Handled)
        Assert.Equal({"C001", "1"}, {f.KOD, CStr(f.ID)})
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub CARI_Y_is_left_without_a_pick_by_exit_Escape_and_closing()
        Dim f = Ac(Of CARI_Y)()
        Isle(f, "XCIK_Click")
        Assert.False(f.Visible)
        f.Show()
        Isle(f, "TextBox1_KeyDown", New KeyEventArgs(Keys.Escape))
        Assert.False(f.Visible)
        f.Show()
        f.Close()
        Assert.False(f.Visible)
        Assert.Null(f.KOD)
        Assert.Empty(MesajKutusu.Gosterilenler)
    End Sub

    <Fact>
    Public Sub CARI_Y_saves_the_grid_columns_and_lists_only_them_next_time()
        Dim f = Ac(Of CARI_Y)()
        f.DGV1.Columns("a_adi").Width = 333
        f.DGV1.Columns("a_risklim").Visible = False
        Isle(f, "Button2_Click")
        Assert.Equal("Tablo Kolon Ayarları Kaydedildi", MesajKutusu.SonMetin)
        Dim dt = SQL_TABLO("SELECT a_colname, a_genislik FROM tbl_DGV_COL_SET WHERE a_proje = 'SYS' AND a_form = 'CARI_Y' AND a_dgvname = 'DGV1' AND a_userid = " & Val(KUL.KOD) & " ORDER BY a_sira")
        Assert.Equal(10, dt.Rows.Count)
        Assert.Equal({"a_kod", "a_adi", "a_bakiye"}, Enumerable.Range(0, 3).Select(Function(i) NULA(dt, i, "a_colname")).ToArray())
        Assert.Equal(333, NULN(dt, 1, "a_genislik"))
        Dim g = Ac(Of CARI_Y)()
        Assert.Equal(333, g.DGV1.Columns("a_adi").Width)
        Assert.False(g.DGV1.Columns("a_risklim").Visible)
        CariAra(g, "Kodu", "Eşit", "C002")
        Dim liste = DirectCast(g.DGV1.DataSource, DataTable)
        Assert.False(liste.Columns.Contains("a_risklim"))
        Assert.Equal("5325550002", NULA(liste, 0, "a_fgsm"))
    End Sub

    <Fact>
    Public Sub CARI_Y_warns_when_picking_with_no_row()
        Dim f = Ac(Of CARI_Y)()
        CariAra(f, "Kodu", "Eşit", "YOK")
        Isle(f, "XSEC_Click")
        Assert.Equal("Seçilmek istenilen kayıt belirtilmemiş.", MesajKutusu.SonMetin)
        Assert.Equal({"", "", "0"}, {f.KOD, f.ADI, CStr(f.ID)})
        Assert.True(f.Visible)
    End Sub
End Class
