' Jobs of the customer, stock and stock-price pickers (CARI_Y, STOK_Y, STOKFIYAT) and the FIYAT_BUL price
' methods they rest on, driven through the forms' own handlers on a fresh SQLite database.
Imports System.Reflection
Imports pos_sys

''' <summary>
''' Each xUnit test gets a new instance, so the constructor builds a separate SQLite file under the
''' temp folder with a GUID name and seeds it with the same customers, group lookups, stock groups,
''' one currency and four stocks; no test sees rows written by another.
''' </summary>
Public Class PickerTests
    Implements IDisposable

    ''' <summary>
    ''' TF prefixes the firm's tables (see Ekle) and TP the period's movement tables (see Hareket),
    ''' both read from KUL when the instance is created.
    ''' </summary>
    Private ReadOnly TF As String = KUL.tfrm, TP As String = KUL.tper
    ''' <summary>
    ''' Every form opened through Ac goes here so Dispose can release it, even when an assertion
    ''' fails halfway through a test.
    ''' </summary>
    Private ReadOnly Acik As New List(Of Form)

    Public Sub New()
        ' The connection must be open before Sema_Kur and all inserts below, which run against it.
        SQL_BAGLAN("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "possys_pick_" & Guid.NewGuid().ToString("N") & ".db"))
        MesajKutusu.Sifirla()
        ' In test mode the tests read shown messages back through SonMetin and Gosterilenler and
        ' feed answers through the Cevaplar queue.
        MesajKutusu.TestModu = True
        Baslangic.Sema_Kur()
        ' Column order here fixes the order of the values in the three customer rows.
        Const CK As String = "a_id, a_kod, a_adi, a_bakiye, a_bakiyetur, a_barkod, a_ftel, a_fgsm, a_aadi, a_ilgili, a_risklim, a_htur, a_hgrp"
        ' C001 and C003 are of type Alıcı and C002 of type Satıcı; groups are Toptan, Perakende
        ' and Perakende; only C002 has a non-zero risk limit (1000); the search tests rely on
        ' these.
        Ekle("cari", CK, 1, "C001", "Ali Veli", 100, "B", "8690001", "2125550001", "5325550001", "Ali Ticaret", "Ali", 0, "Alıcı", "Toptan")
        Ekle("cari", CK, 2, "C002", "Ayşe Kaya", 50, "A", "8690002", "2125550002", "5325550002", "Kaya Gıda", "Ayşe", 1000, "Satıcı", "Perakende")
        Ekle("cari", CK, 3, "C003", "Mehmet Ali Demir", 0, "B", "8690003", "2125550003", "5325550003", "Demir Ltd", "Mehmet", 0, "Alıcı", "Perakende")
        For Each t In {({"cariht", "Alıcı"}), ({"cariht", "Satıcı"}), ({"carihg", "Toptan"}), ({"carihg", "Perakende"}), ({"marka", "Arçelik"}), ({"marka", "Vestel"})}
            Ekle(t(0), "a_adi", t(1))
        Next
        Ekle("model", "a_marka, a_adi", "Arçelik", "A100") : Ekle("model", "a_marka, a_adi", "Arçelik", "A200")
        Ekle("yazar", "a_id, a_adi", 1, "Yaşar Kemal") : Ekle("yayinevi", "a_id, a_adi", 1, "YKY")
        ' Group ids chain through a_gid, a_gid1 and a_gid2, so Gıda (1) → İçecek (1) → Meyve Suyu
        ' (1) → Şişe (1) forms one branch four levels deep.
        Ekle("stoktur", "a_id, a_adi", 1, "Gıda") : Ekle("stoktur", "a_id, a_adi", 2, "Beyaz Eşya")
        Ekle("stoktur1", "a_gid, a_id, a_adi", 1, 1, "İçecek") : Ekle("stoktur2", "a_gid, a_gid1, a_id, a_adi", 1, 1, 1, "Meyve Suyu")
        Ekle("stoktur3", "a_gid, a_gid1, a_gid2, a_id, a_adi", 1, 1, 1, 1, "Şişe")
        ' The "!" prefix writes the currency table without the firm prefix; currency 1 is the one
        ' S002's prices use.
        Ekle("!tbl_doviz", "a_id, a_kod", 1, "USD")
        ' Arguments after the model are stock left, sale price, currency id and list flag: S002
        ' alone is priced in currency 1 and flagged for list prices; S003 alone is Pasif.
        Stok(1, "S001", "Elma Suyu", "8691", "Gıda", "İçecek", "Meyve Suyu", "Aktif", "", "", 10, 12.5, 0, 0)
        Stok(2, "S002", "Portakal Suyu", "8692", "Gıda", "İçecek", "", "Aktif", "", "", 5, 20, 1, 1)
        Stok(3, "S003", "Buzdolabı", "8693", "Beyaz Eşya", "", "", "Pasif", "Arçelik", "A100", -2, 400, 0, 0)
        Stok(4, "S004", "Çamaşır Makinesi", "8694", "Beyaz Eşya", "", "", "Aktif", "Arçelik", "A200", 3, 300, 0, 0)
    End Sub

    ''' <summary>A row of {tfrm}tablo ("!tablo": a table without the firm prefix).</summary>
    Private Sub Ekle(tablo As String, kolonlar As String, ParamArray d() As Object)
        ' "!" strips itself and skips the firm prefix, so "!tbl_doviz" targets tbl_doviz while
        ' "cari" targets TF & "cari".
        tablo = If(tablo.StartsWith("!"), tablo.Substring(1), TF & tablo)
        ' One numbered parameter per value, e.g. three values give "@p0, @p1, @p2", so values stay
        ' in the order of the column list.
        Dim p = String.Join(", ", Enumerable.Range(0, d.Length).Select(Function(i) "@p" & i))
        ' The table name is the assertion message, so a failed insert names its table.
        Assert.True(SQL_KOS_P("INSERT INTO " & tablo & " (" & kolonlar & ") VALUES (" & p & ")", False, d), tablo)
    End Sub

    Private Sub Stok(id As Integer, kod As String, adi As String, barkod As String, g1 As String, g2 As String, g3 As String, durum As String, marka As String, model As String, kalan As Double, sfiyat As Double, kur As Integer, liste As Integer)
        Assert.True(SQL_KOS_P("INSERT INTO " & TF & "stok (a_id, a_kod, a_adi, a_tur, a_kalan, a_barkod, a_okod, a_afiyat, a_sfiyat, a_afkurid, a_sfkurid, a_grup1, a_grup2, a_grup3, a_aadi, a_marka, a_model, a_birim, " &
                              "a_ofiyat1, a_ofkurid1, a_akpas, a_xen, a_yazar, a_yayinevi, a_fcarp, a_flkul, a_afliste, a_sfliste, a_son, a_alkdvor, a_sakdvor, a_renk, a_1birim, a_1brmbar, a_1brmcar) " &
                              "VALUES (@p0, @p1, @p2, 'MAMUL', @p3, @p4, @p5, @p6, @p7, @p8, @p8, @p9, @p10, @p11, @p12, @p13, @p14, 'ADET', @p15, @p8, @p16, @p17, 1, 1, 10, @p18, 1, 2, 0, 8, 18, 0, 'KOLİ', @p19, 6)",
                              False, id, kod, adi, kalan, barkod, "OK" & id, sfiyat / 2, sfiyat, kur, g1, g2, g3, adi & " Alt", marka, model, sfiyat * 1.1, durum, id * 10, liste, "K" & barkod))
    End Sub

    ''' <summary>
    ''' Forms go first, then the message log is cleared so queued answers or messages do not outlive
    ''' the test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Acik
            f.Dispose()
        Next
        MesajKutusu.Sifirla()
    End Sub

    ''' <summary>
    ''' The New constraint lets the helper build any form type; Show runs its load handling, and
    ''' DoEvents pumps pending window messages so queued work is done before the test reads
    ''' controls.
    ''' </summary>
    Private Function Ac(Of T As {Form, New})() As T
        Dim f As New T
        Acik.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Calls a form's own (private) handler.</summary>
    Private Shared Sub Isle(frm As Object, yontem As String, Optional e As EventArgs = Nothing)
        ' The form itself is passed as sender and EventArgs.Empty stands in when no arguments are
        ' given; a wrong name makes GetMethod return Nothing and Invoke fail.
        frm.GetType().GetMethod(yontem, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(frm, {frm, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' One string per grid row, read through NULA by column name, in the grid's display order.
    ''' </summary>
    Private Shared Function Kolon(dgv As DataGridView, ad As String) As List(Of String)
        Return Enumerable.Range(0, dgv.Rows.Count).Select(Function(i) NULA(dgv, i, ad)).ToList()
    End Function

    ''' <summary>
    ''' Empty strings leave a filter unset, so a search can go by type and group alone.
    ''' </summary>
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
        ' With the box off only "Ali Veli" matches "ali"; on, "Mehmet Ali Demir" matches as well,
        ' the text being found inside the name.
        f.CheckBox1.Checked = False
        CariAra(f, "Adı", "Benzer", "ali")
        Assert.Equal({"C001"}, Kolon(f.DGV1, "a_kod"))
        f.CheckBox1.Checked = True
        CariAra(f, "Adı", "Benzer", "ali")
        Assert.Equal({"C001", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "Kodu", "Eşit Değil", "C001")
        Assert.Equal({"C002", "C003"}, Kolon(f.DGV1, "a_kod"))
        ' Comparisons on Kodu are by code text: above C001 leaves C002 and C003, below C002 leaves
        ' C001.
        CariAra(f, "Kodu", "Büyük", "C001")
        Assert.Equal({"C002", "C003"}, Kolon(f.DGV1, "a_kod"))
        CariAra(f, "Kodu", "Küçük", "C002")
        Assert.Equal({"C001"}, Kolon(f.DGV1, "a_kod"))
        ' The title carries the row count of the latest search, here 1.
        Assert.Equal("Cari Hesap Listesi     ( Bulunan Kayıt Sayısı : 1 ) ", f.Text)
        CariAra(f, "Kodu", "Benzer", "C", "Alıcı")
        Assert.Equal({"C001", "C003"}, Kolon(f.DGV1, "a_kod"))
        ' Type Alıcı keeps C001 and C003, group Perakende then leaves only C003.
        CariAra(f, "", "", "", "Alıcı", "Perakende")
        Assert.Equal({"C003"}, Kolon(f.DGV1, "a_kod"))
        ' With parameter 041 stored as Evet, only the second row, C002, the one customer with a
        ' risk limit, gets a red code cell.
        Parametre(-1, "041")
        Ekle("!tbl_parametre", "a_firma, a_kod, a_deger", -1, "041", XL_Evet)
        CariAra(f, "Kodu", "Benzer", "C")
        Assert.Equal({False, True, False}, Enumerable.Range(0, 3).Select(Function(i) f.DGV1("a_kod", i).Style.BackColor = Drawing.Color.Red).ToArray())
    End Sub
    <Fact>
    Public Sub CARI_Y_picks_with_the_button_a_double_click_and_Enter()
        Dim f = Ac(Of CARI_Y)()
        CariAra(f, "Kodu", "Benzer", "C")
        ' The pick takes the current cell's row, so row 1 yields C002 with ID 2.
        f.DGV1.CurrentCell = f.DGV1("a_kod", 1)
        Isle(f, "XSEC_Click")
        Assert.Equal({"C002", "Ayşe Kaya", "2"}, {f.KOD, f.ADI, CStr(f.ID)})
        Assert.False(f.Visible)
        ' A pick hides the form, so it is shown again before each further way of picking.
        f.Show() : f.DGV1.CurrentCell = f.DGV1("a_kod", 2)
        Isle(f, "DGV1_DoubleClick")
        Assert.Equal("C003", f.KOD)
        f.Show() : f.DGV1.CurrentCell = f.DGV1("a_kod", 0)
        Dim tus As New KeyEventArgs(Keys.Enter)
        Isle(f, "DGV1_KeyDown", tus)
        ' Enter is marked handled, so the grid does not also move to the next row.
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
        ' Leaving without a pick leaves KOD as Nothing and shows no message.
        Assert.Null(f.KOD)
        Assert.Empty(MesajKutusu.Gosterilenler)
    End Sub

    <Fact>
    Public Sub CARI_Y_saves_the_grid_columns_and_lists_only_them_next_time()
        Dim f = Ac(Of CARI_Y)()
        ' Width and visibility changed here are what Button2 stores for this form, grid and user.
        f.DGV1.Columns("a_adi").Width = 333
        f.DGV1.Columns("a_risklim").Visible = False
        Isle(f, "Button2_Click")
        Assert.Equal("Tablo Kolon Ayarları Kaydedildi", MesajKutusu.SonMetin)
        Dim dt = SQL_TABLO("SELECT a_colname, a_genislik FROM tbl_DGV_COL_SET WHERE a_proje = 'SYS' AND a_form = 'CARI_Y' AND a_dgvname = 'DGV1' AND a_userid = " & Val(KUL.KOD) & " ORDER BY a_sira")
        ' Ten column rows are kept, in display order, the width 333 sitting on the second (a_adi).
        Assert.Equal(10, dt.Rows.Count)
        Assert.Equal({"a_kod", "a_adi", "a_bakiye"}, Enumerable.Range(0, 3).Select(Function(i) NULA(dt, i, "a_colname")).ToArray())
        Assert.Equal(333, NULN(dt, 1, "a_genislik"))
        ' A second form reads the saved rows back: width and hidden column return, and its search
        ' no longer selects a_risklim while a_fgsm still comes through.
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
        ' A failed pick leaves empty code and name and ID 0, unlike leaving via exit where KOD
        ' stays Nothing; the form stays open.
        Assert.Equal({"", "", "0"}, {f.KOD, f.ADI, CStr(f.ID)})
        Assert.True(f.Visible)
    End Sub

    ''' <summary>
    ''' XGrid rows are counted by RowCount, not by a Rows collection as in Kolon.
    ''' </summary>
    Private Shared Function Kodlar(x As eyaz.XGrid) As List(Of String)
        Return Enumerable.Range(0, x.RowCount).Select(Function(i) NULA(x, i, "a_kod")).ToList()
    End Function

    ''' <summary>
    ''' STOK_Y has three criteria rows, each a field combo, a criterion combo and a value box.
    ''' </summary>
    Private Shared Sub Satir(f As STOK_Y, alan As ComboBox, kriter As ComboBox, deger As TextBox, a As String, k As String, d As String)
        alan.Text = a : kriter.Text = k : deger.Text = d
    End Sub

    ''' <summary>
    ''' Blanking all three rows leaves only the status, brand and model filters in force.
    ''' </summary>
    Private Shared Sub Temizle(f As STOK_Y)
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "", "", "")
        Satir(f, f.ComboBox2, f.ComboBox3, f.TextBox2, "", "", "")
        Satir(f, f.ComboBox5, f.ComboBox6, f.TextBox3, "", "", "")
    End Sub

    <Fact>
    Public Sub STOK_Y_searches_with_one_and_three_criteria_status_brand_and_model()
        Dim f = Ac(Of STOK_Y)()
        f.CheckBox1.Checked = True
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "Adı", "Benzer", "suyu")
        Isle(f, "XBUL_Click")
        Assert.Equal({"S001", "S002"}, Kodlar(f.DGV1))
        Assert.Equal("Stok Listesi     ( Bulunan Kayıt Sayısı : 2 ) ", f.Text)
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "Grup1", "Eşit", "Gıda")
        Satir(f, f.ComboBox2, f.ComboBox3, f.TextBox2, "Kodu", "Büyük", "S001")
        Satir(f, f.ComboBox5, f.ComboBox6, f.TextBox3, "Adı", "Benzer", "Portakal")
        ' With RadioButton1 the three rows combine as AND: Gıda, code above S001 and a name
        ' containing Portakal leaves S002 alone.
        f.RadioButton1.Checked = True
        f.STOK_ARA()
        Assert.Equal({"S002"}, Kodlar(f.DGV1))
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "Kodu", "Eşit", "S003")
        Satir(f, f.ComboBox2, f.ComboBox3, f.TextBox2, "Kodu", "Eşit", "S004")
        Satir(f, f.ComboBox5, f.ComboBox6, f.TextBox3, "Adı", "Eşit", "Elma Suyu")
        ' With RadioButton2 they combine as OR: S003, S004 or Elma Suyu gives three stocks.
        f.RadioButton2.Checked = True
        f.STOK_ARA()
        Assert.Equal({"S001", "S003", "S004"}, Kodlar(f.DGV1))
        Temizle(f)
        ' Status Pasif leaves only S003; this status stays in force for the combined-field search
        ' that follows.
        f.ComboBox7.Text = XL_Pasif
        f.STOK_ARA()
        Assert.Equal({"S003"}, Kodlar(f.DGV1))
        ' The combined field (code, name, other name, other code) stays one condition beside the status.
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "Kombine", "Benzer", "S00")
        f.STOK_ARA()
        Assert.Equal({"S003"}, Kodlar(f.DGV1))
        Temizle(f)
        f.ComboBox7.Text = XL_Tumu
        ' Brand Arçelik keeps S003 and S004 and fills the model combo with an empty entry and that
        ' brand's two models.
        f.ComboBox18.Text = "Arçelik"
        f.STOK_ARA()
        Assert.Equal({"S003", "S004"}, Kodlar(f.DGV1))
        Assert.Equal({"", "A100", "A200"}, f.ComboBox19.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
        f.ComboBox19.Text = "A200"
        f.STOK_ARA()
        Assert.Equal({"S004"}, Kodlar(f.DGV1))
    End Sub

    <Fact>
    Public Sub STOK_Y_builds_the_group_tree_and_lists_the_selected_group()
        Dim f = Ac(Of STOK_Y)()
        ' Nodes are keyed by their id path ("1", "1.1", "1.1.1", …) under root "0" and listed by
        ' name, so Beyaz Eşya (id 2) comes before Gıda (id 1).
        Isle(f, "Button1_Click")
        Dim kok = f.TV1.Nodes("0")
        Assert.Equal({"Beyaz Eşya", "Gıda"}, kok.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Assert.Equal("Şişe", kok.Nodes("1").Nodes("1.1").Nodes("1.1.1").Nodes("1.1.1.1").Text)
        ' Setting SelectedNode alone relists the grid: Gıda holds S001 and S002, while Meyve Suyu
        ' at the third level holds only S001.
        f.TV1.SelectedNode = kok.Nodes("1")
        Assert.Equal({"S001", "S002"}, Kodlar(f.DGV1))
        f.TV1.SelectedNode = kok.Nodes("1").Nodes("1.1").Nodes("1.1.1")
        Assert.Equal({"S001"}, Kodlar(f.DGV1))
        Assert.Equal("Stok Listesi  Gıda->İçecek->Meyve Suyu (Kayıt Sayısı : 1) ", f.Text)
    End Sub

    <Fact>
    Public Sub STOK_Y_picks_one_and_several()
        Dim f = Ac(Of STOK_Y)()
        f.STOK_ARA()
        f.DGV1.GridView1.FocusedRowHandle = 1
        Isle(f, "XSEC_Click")
        ' A pick fills code, name, ID, barcode and type as text and sets Tag to "SEC".
        Assert.Equal({"S002", "Portakal Suyu", "2", "8692", "MAMUL", "SEC"}, {f.KOD, f.ADI, f.ID, f.BARKOD, f.TUR, CStr(f.Tag)})
        Assert.False(f.Visible)
        f.Show() : f.DGV1.GridView1.FocusedRowHandle = 2
        Isle(f, "DGV1_XGrid_DoubleClick")
        Assert.Equal("S003", f.KOD)
        f.Show() : f.DGV1.GridView1.FocusedRowHandle = 3
        Isle(f, "DGV1_XGrid_KeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("S004", f.KOD)
        f.Show()
        f.DGV1.GridView1.ClearSelection()
        ' With two rows selected, the pick keeps exactly rows 0 and 2 selected.
        f.DGV1.GridView1.SelectRow(0) : f.DGV1.GridView1.SelectRow(2)
        Isle(f, "XSEC_Click")
        Assert.Equal(2, f.DGV1.SelectedRowsCount)
        Assert.Equal({True, False, True, False}, Enumerable.Range(0, 4).Select(Function(i) f.DGV1.Rows(i).Selected).ToArray())
    End Sub

    <Fact>
    Public Sub STOK_Y_adds_the_selected_stocks_to_the_campaign_list()
        ' Parameter 015 stored as Evet is what makes Button3 visible.
        Parametre(-1, "015")
        Ekle("!tbl_parametre", "a_firma, a_kod, a_deger", -1, "015", XL_Evet)
        ' This existing row (sequence 7, stock 9) for the same user makes new rows number on from
        ' it.
        Ekle("!tbl_fatklm", "a_gc, a_user, a_sira, a_stok_id", "X", Val(KUL.KOD), 7, 9)
        Dim f = Ac(Of STOK_Y)()
        Assert.True(f.Button3.Visible)
        f.STOK_ARA()
        f.DGV1.GridView1.ClearSelection()
        f.DGV1.GridView1.SelectRow(0) : f.DGV1.GridView1.SelectRow(1)
        Isle(f, "Button3_Click")
        Assert.Equal("Seçilen Stoklar Kampanya Duyuru Listesine Aktarıldı", MesajKutusu.SonMetin)
        Dim dt = SQL_TABLO("SELECT a_sira, a_stok_id, a_brmfiy, a_tur, a_isk FROM tbl_fatklm WHERE a_gc = 'X' AND a_stok_id <> 9 ORDER BY a_sira")
        ' The two selected stocks follow as sequences 8 and 9, each with its sale price (12.5 and
        ' 20) as unit price.
        Assert.Equal({"8 1 12.5 0 0", "9 2 20 0 0"}, Enumerable.Range(0, dt.Rows.Count).Select(Function(i) String.Join(" ", {"a_sira", "a_stok_id", "a_brmfiy", "a_tur", "a_isk"}.Select(Function(k) NULA(dt, i, k)))).ToArray())
    End Sub

    <Fact>
    Public Sub STOK_Y_resets_the_saved_columns_on_request()
        Dim f = Ac(Of STOK_Y)()
        Dim izg = f.DGV1.GridView1.Grid
        ' The width change is stored without any save button: 35 column rows exist and a second
        ' form opens with 250.
        izg.Columns("a_adi").Width = 250
        Dim sayi = Function() NULN(SQL_TABLO("SELECT COUNT(*) AS n FROM tbl_DGV_COL_SET WHERE a_proje = 'T-SET' AND a_form = 'STOK_Y' AND a_dgvname = 'DGV1'"), 0, "n")
        Assert.Equal(35L, sayi())
        Dim g = Ac(Of STOK_Y)()
        Assert.Equal(250, g.DGV1.GridView1.Grid.Columns("a_adi").Width)
        ' A Hayir answer keeps the rows; Evet deletes all 35, and a new form falls back to width
        ' 150.
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        Isle(f, "Label1_DoubleClick")
        Assert.Equal(35L, sayi())
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Isle(f, "Label1_DoubleClick")
        Assert.Equal("Arama kolon ayarları sıfırlansın mı ? ", MesajKutusu.SonMetin)
        Assert.Equal(0L, sayi())
        Assert.Equal(150, Ac(Of STOK_Y)().DGV1.GridView1.Grid.Columns("a_adi").Width)
    End Sub

    <Fact>
    Public Sub STOK_Y_warns_when_picking_with_no_row()
        Dim f = Ac(Of STOK_Y)()
        Satir(f, f.ComboBox1, f.ComboBox4, f.TextBox1, "Kodu", "Eşit", "YOK")
        f.STOK_ARA()
        Isle(f, "XSEC_Click")
        Assert.Equal("Seçilmek istenilen kayıt belirtilmemiş.", MesajKutusu.SonMetin)
        ' A failed pick does not set Tag to "SEC", so a caller testing Tag sees no pick.
        Assert.NotEqual("SEC", CStr(f.Tag))
        Assert.True(f.Visible)
    End Sub

    Private Function Fiyat_Formu(kod As String) As STOKFIYAT
        Dim f = Ac(Of STOKFIYAT)()
        ' C_KODU "0" is the customer given with the stock code; DOLDUR fills the price list for
        ' the pair.
        f.S_KODU.Text = kod : f.C_KODU.Text = "0"
        f.DOLDUR()
        Return f
    End Function

    <Fact>
    Public Sub STOKFIYAT_lists_the_26_prices_and_the_list_prices_and_picks_one()
        ' A rate of 30 from three days ago is the one in effect today, so S002's sale price 20 in
        ' currency 1 lists as 600.
        Doviz(1, Today.AddDays(-3), 30)
        Ekle("flisted", "a_fid, a_sid, a_afiyat, a_sfiyat", 1, 2, 7, 0) : Ekle("flisted", "a_fid, a_sid, a_afiyat, a_sfiyat", 2, 2, 0, 9)
        Dim f = Fiyat_Formu("S002")
        Assert.Equal(TTAR.TARIH, f.Label2.Text)
        ' 26 fixed price lines plus two list-price lines, since S002 has a_flkul 1 and list rows 1
        ' (purchase 7) and 2 (sale 9).
        Assert.Equal(28, f.ListBox1.Items.Count)
        Assert.Equal(Yasla("0 Kart Satış fiyatı", 30, "SOL") & " " & Yasla(Format(600, "###,###.0000"), 15, "SAG"), f.ListBox1.Items(0))
        Assert.StartsWith("Fiyat Listesi Alış", f.ListBox1.Items(26))
        Assert.EndsWith(Format(7, "###,###.0000"), f.ListBox1.Items(26))
        Assert.EndsWith(Format(9, "###,###.0000"), f.ListBox1.Items(27))
        f.ListBox1.SelectedIndex = 27
        Isle(f, "Button1_Click")
        Assert.Equal({"Fiyat Listesi Satış", Format(9, "###,###.0000")}, {Trim(f.FIYAT_ADI.Text), f.FIYAT.Text})
        Assert.False(f.Visible)
        Dim g = Fiyat_Formu("S001")
        Assert.Equal(26, g.ListBox1.Items.Count)
        g.ListBox1.SelectedIndex = 16
        Isle(g, "ListBox1_KeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal(Format(13.75, "###,###.0000"), g.FIYAT.Text)
        Assert.False(g.Visible)
    End Sub

    <Fact>
    Public Sub STOKFIYAT_closes_without_a_pick()
        Dim f = Fiyat_Formu("S001")
        f.ListBox1.SelectedIndex = 0
        ' This button closes the form with both price boxes empty, as Escape (27) does.
        Isle(f, "BFis_Kaydet_Click")
        Assert.Equal({"", ""}, {f.FIYAT_ADI.Text, f.FIYAT.Text})
        Assert.False(f.Visible)
        f.Show() : f.ListBox1.SelectedIndex = 1
        Isle(f, "ListBox1_KeyPress", New KeyPressEventArgs(ChrW(27)))
        Assert.Equal("", f.FIYAT.Text)
        Assert.False(f.Visible)
    End Sub

    Private Sub Doviz(id As Integer, tarih As Date, kur As Double)
        doviz_kuru(id, TTAR.TARIH)
        ' The rate date is stored as yyyy-MM-dd text, a form that sorts as text in date order.
        Ekle("!tbl_dovizkur", "a_dovid, a_tarih, a_kur", id, tarih.ToString("yyyy-MM-dd"), kur)
    End Sub

    Private Sub Hareket(tarih As String, stok As Integer, cari As Integer, gc As String, tur As Integer, fiyat As Double, mik As Double, tutar As Double, kdv As Double)
        ' Dates are written as dd.MM.yyyy and turned into stored form by TTAR.TR2UK; the table
        ' takes only the period prefix.
        Ekle("!" & TP & "stkhdet", "a_tarih, a_stok_id, a_cari_id, a_gc, a_tur, a_brmfiy, a_mik, a_tutar, a_kdvtut", TTAR.TR2UK(tarih), stok, cari, gc, tur, fiyat, mik, tutar, kdv)
    End Sub

    <Fact>
    Public Sub FIYAT_BUL_card_prices_convert_at_the_rate_of_the_date()
        ' 640 = 20 × 32: on 15.02.2024 the 01.02 rate 32 applies, on 31.01 only the 01.01 rate 30
        ' (600); before any rate, or with False, the price stays 20.
        Doviz(1, New Date(2024, 1, 1), 30) : Doviz(1, New Date(2024, 2, 1), 32)
        ' Purchase price 10 is thus left unconverted for type 1, while other price 1 (22) stays in
        ' currency 1, so types 8 and 16 give 22 × 32.
        SQL_KOS("UPDATE " & TF & "stok SET a_afkurid = 0, a_ofkurid1 = 1 WHERE a_kod = 'S002'", False)
        Assert.Equal(640.0, genel.FIYAT_BUL("0", "S002", "", "15.02.2024", True))
        Assert.Equal(600.0, genel.FIYAT_BUL("0", "S002", "", "31.01.2024", True))
        Assert.Equal(20.0, genel.FIYAT_BUL("0", "S002", "", "15.02.2024", False))
        Assert.Equal(20.0, genel.FIYAT_BUL("0", "S002", "", "01.01.1900", True))
        Assert.Equal(10.0, genel.FIYAT_BUL("1", "S002", "", "15.02.2024", True))
        Assert.Equal(22.0 * 32, genel.FIYAT_BUL("8", "S002", "", "15.02.2024", False), 6)
        Assert.Equal(11.0, genel.FIYAT_BUL("9", "S002", "", "15.02.2024", True), 6)
        Assert.Equal(22.0 * 32, genel.FIYAT_BUL("16", "S002", "", "15.02.2024", True), 6)
        ' An unknown stock code yields 0.
        Assert.Equal(0.0, genel.FIYAT_BUL("0", "YOK", "", "15.02.2024", True))
    End Sub

    <Fact>
    Public Sub FIYAT_BUL_last_movement_prices()
        ' Stock S001 gets outgoing (C) rows on 01, 05 and 09.03, the last at price 0, and incoming
        ' (G) rows on 07 and 02.03; customers 1 and 2 map to C001 and C002.
        Hareket("01.03.2024", 1, 1, "C", 10, 11, 2, 23.6, 3.6)
        Hareket("05.03.2024", 1, 2, "C", 40, 13, 4, 59, 9)
        Hareket("09.03.2024", 1, 1, "C", 10, 0, 1, 0, 0)
        Hareket("07.03.2024", 1, 1, "G", 17, 8, 5, 47.2, 7.2)
        Hareket("02.03.2024", 1, 2, "G", 54, 9, 1, 9, 0)
        Assert.Equal(13.0, genel.FIYAT_BUL("2", "S001", "", "", True))
        Assert.Equal(8.0, genel.FIYAT_BUL("3", "S001", "", "", True))
        Assert.Equal(0.0, genel.FIYAT_BUL("4", "S001", "C001", "", True))
        Assert.Equal(13.0, genel.FIYAT_BUL("4", "S001", "C002", "", True))
        Assert.Equal(9.0, genel.FIYAT_BUL("5", "S001", "C002", "", True))
        Assert.Equal(14.3, genel.FIYAT_BUL("10", "S001", "", "", True), 6)
        Assert.Equal(12.5, genel.FIYAT_BUL("12", "S001", "", "", True), 6)
        Assert.Equal(8.0, genel.FIYAT_BUL("13", "S001", "", "", True), 6)
        Assert.Equal(12.5, genel.FIYAT_BUL("14", "S001", "C002", "", True), 6)
    End Sub

    <Fact>
    Public Sub FIYAT_BUL_average_prices()
        ' Rows of types 10, 11 and 42 total 20 + 40 + 40 net of VAT over 6 units, which is the
        ' 100/6 asserted; with VAT 105/6; the G row gives 24 / 4 = 6.
        Hareket("01.03.2024", 1, 1, "C", 10, 10, 2, 20, 0)
        Hareket("02.03.2024", 1, 1, "C", 11, 10, 3, 45, 5)
        Hareket("03.03.2024", 1, 1, "C", 42, 40, 1, 40, 0)
        Hareket("04.03.2024", 1, 1, "C", 49, 99, 9, 891, 0)
        Hareket("05.03.2024", 1, 1, "G", 17, 6, 4, 24, 4)
        ' Type 10 (sales invoice, -1) comes with the schema.
        For Each t In {({11, -1}), ({42, -1}), ({49, -1}), ({17, 1})}
            Ekle("!" & TP & "maxid", "a_id, a_deger", t(0), t(1))
        Next
        Assert.Equal(20.0, genel.FIYAT_BUL("6", "S001", "", "", True), 6)
        Assert.Equal(6.0, genel.FIYAT_BUL("7", "S001", "", "", True), 6)
        Assert.Equal(5.0, genel.FIYAT_BUL("22", "S001", "", "", True), 6)
        Assert.Equal(100.0 / 6, genel.FIYAT_BUL("23", "S001", "", "", True), 6)
        Assert.Equal(6.0, genel.FIYAT_BUL("24", "S001", "", "", True), 6)
        Assert.Equal(105.0 / 6, genel.FIYAT_BUL("25", "S001", "", "", True), 6)
        ' S002 has no movements, so its average is 0.
        Assert.Equal(0.0, genel.FIYAT_BUL("22", "S002", "", "", True))
    End Sub
End Class
