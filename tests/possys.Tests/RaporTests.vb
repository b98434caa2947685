' Report jobs (jobs.md 1.2, 1.6-1.11, 1.16-1.18): stored reports and their types, criteria, the viewer,
' the sales report, form properties and record info, run through the forms' own handlers on a fresh
' SQLite database with a report folder of its own.
Imports System.IO
Imports System.Reflection

Public Class RaporTests
    Implements IDisposable

    Private ReadOnly RYOL As String = Path.Combine(Path.GetTempPath(), "possys_rapor_" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        SQL_BAGLAN("Data Source=" & RYOL & "vt.db")
        Baslangic.Sema_Kur()
        For Each dosya As String In IO.Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Raporlar"))
            IO.File.Copy(dosya, RYOL & Path.GetFileName(dosya))
        Next
        SQL_KOS_P("UPDATE tbl_psraserver SET a_rapyol = @p0", False, RYOL)
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        ' Reports open as MDI children of the main window, which must be up for them to load.
        If Not genel.F_ANA.Visible Then genel.F_ANA.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each acik As Form In Application.OpenForms.Cast(Of Form).Concat(genel.F_ANA.MdiChildren).Where(Function(x) x IsNot genel.F_ANA).Distinct().ToList()
            acik.Dispose()
        Next
        MesajKutusu.Sifirla()
    End Sub

    ''' <summary>Runs a form's private event handler as the click/load would.</summary>
    Private Shared Sub Tikla(frm As Object, ad As String)
        frm.GetType().GetMethod(ad, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    Private Shared Function Onizleme(frm As FR_Goster) As List(Of DataTable)
        Return frm.PreviewControl1.Grids.Select(Function(g) CType(g.DataSource, DataTable)).ToList()
    End Function

    ''' <summary>Runs islem on the next modal window once it is up (from the modal loop's idle time).</summary>
    Private Shared Sub Modalda(islem As Action(Of Form))
        Dim h As EventHandler = Nothing
        h = Sub()
                Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
                If f Is Nothing Then Return
                RemoveHandler Application.Idle, h
                islem(f)
            End Sub
        AddHandler Application.Idle, h
    End Sub

    Private Shared Function Sayi(sql As String) As Integer
        Return SQL_TABLO(sql).Rows.Count
    End Function

    ' 1.6 job 2 / 1.18: the stock list report makes VIEW1 (RAPOR_YARAT) and stok.frx reads it through its connection.
    <Fact>
    Public Sub Stock_list_report_shows_the_stock_through_VIEW1()
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (1, 'S1', 'ELMA', 'KG', 5)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (2, 'S2', 'ARMUT', 'KG', 7)", False)
        Dim frm As New FR_Goster With {.R_DOSYA = "stok.frx"}
        frm.Show()
        frm.TextBox1.Text = "EL"
        frm.Button1.PerformClick()
        Assert.Equal(RYOL & "stok.frx", frm.Label1.Text)
        Dim veri = Onizleme(frm).Single()
        Assert.Equal("S1", NULA(veri, 0, "a_kod"))
        Assert.Equal(1, veri.Rows.Count)
        Assert.StartsWith("Data Source=127.0.0.1;", CType(frm.FReport.FindObject("Connection"), Object).ConnectionString)
    End Sub

    ' 1.9: report types: add (empty name, duplicate), search, edit, view, delete (refused, then confirmed).
    <Fact>
    Public Sub Report_types_add_search_edit_view_delete()
        Dim frm As New Fr_tur
        frm.Show()
        Tikla(frm, "B_Ekle_Click")
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Ad boş bırakılamaz.", MesajKutusu.SonMetin)
        frm.Tmetin2.Metin.Text = "Satış"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        Tikla(frm, "B_Ekle_Click")
        frm.Tmetin2.Metin.Text = "Satış"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Bu Kayıt Zaten Var. Lütfen Adı değiştiriniz.", MesajKutusu.SonMetin)
        frm.TextBox1.Text = "Sat"
        Tikla(frm, "B_Bul_Click")
        Assert.Equal("1", frm.LKAYSAY.Text)
        Tikla(frm, "B_Duzelt_Click")
        Assert.Equal("ESKİ KAYIT", frm.L_KKON.Text)
        frm.Tmetin2.Metin.Text = "Satışlar"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP1 WHERE a_adi = 'Satışlar'"))
        Tikla(frm, "B_incele_Click")
        Assert.False(frm.B_Kaydet.Enabled)
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP1"))
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal("Kayıt Silindi", MesajKutusu.SonMetin)
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_GRUP1"))
    End Sub

    ' 1.10: report subtypes belong to a type; the same name is refused under the same type only.
    <Fact>
    Public Sub Report_subtypes_add_search_edit_view_delete()
        SQL_KOS("INSERT INTO TBL_FR_GRUP1 (a_id, a_adi) VALUES (1, 'Satış')", False)
        SQL_KOS("INSERT INTO TBL_FR_GRUP1 (a_id, a_adi) VALUES (2, 'Stok')", False)
        Dim frm As New Fr_Tur2
        frm.Show()
        Tikla(frm, "B_Ekle_Click")
        frm.ComboBox3.SelectedIndex = 0
        frm.Tmetin2.Metin.Text = "Günlük"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        Tikla(frm, "B_Ekle_Click")
        frm.ComboBox3.SelectedIndex = 0
        frm.Tmetin2.Metin.Text = "Günlük"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Günlük kayıt Zaten Var. Lütfen değiştiriniz.", MesajKutusu.SonMetin)
        frm.ComboBox3.SelectedIndex = 1
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        frm.TextBox1.Text = "Gün"
        Tikla(frm, "B_Bul_Click")
        Assert.Equal("2", frm.LKAYSAY.Text)
        Tikla(frm, "B_Duzelt_Click")
        frm.Tmetin2.Metin.Text = "Aylık"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP2 WHERE a_adi = 'Aylık'"))
        Tikla(frm, "B_incele_Click")
        Assert.False(frm.B_Kaydet.Enabled)
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal("Kayıt Silindi", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP2"))
    End Sub

    Private Shared Sub Turler()
        SQL_KOS("INSERT INTO TBL_FR_GRUP1 (a_id, a_adi) VALUES (1, 'Satış')", False)
        SQL_KOS("INSERT INTO TBL_FR_GRUP2 (a_id, a_adi, a_a_id) VALUES (1, 'Günlük', 1)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_grup6) VALUES (1, 'S1', 'ELMA', 'MEYVE')", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_grup6) VALUES (2, 'S2', 'ARMUT', 'MEYVE')", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_grup6) VALUES (3, 'S3', 'SU', 'İÇECEK')", False)
    End Sub

    ''' <summary>A report saved through Fr_Rapor (class 1, type 1, subtype 1) with the given SQL; its id.</summary>
    Private Shared Function Rapor_Kaydet(frm As Fr_Rapor, ad As String, sql As String) As Long
        Tikla(frm, "B_Ekle_Click")
        frm.Tmetin1.Metin.Text = ad
        frm.Tmetin2.Metin.Text = "stok.frx"
        frm.TextBox2.Text = sql
        Tikla(frm, "B_Kaydet_Click")
        Return Val(frm.L_KKON.Tag)
    End Function

    ''' <summary>The layout text kept in TBL_FR_RAPOR.a_file (hex of the gzipped .frx).</summary>
    Private Shared Function Sablon(id As Long) As String
        Dim hex = NULA(SQL_TABLO("SELECT a_file FROM TBL_FR_RAPOR WHERE a_id = " & id), 0, "a_file")
        Dim b = Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        Using z As New IO.Compression.GZipStream(New MemoryStream(b), IO.Compression.CompressionMode.Decompress), r As New StreamReader(z)
            Return r.ReadToEnd()
        End Using
    End Function

    ' 1.8 jobs 1-4, 6, 10: add (checks), SQL placeholders both ways, search, edit, copy with its criteria, delete.
    <Fact>
    Public Sub Stored_reports_add_convert_search_edit_copy_delete()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        Assert.Equal(0, Rapor_Kaydet(frm, "", "x"))
        Assert.Equal("Rapor Adı boş bırakılamaz.", MesajKutusu.SonMetin)
        Rapor_Kaydet(frm, "Stok Listesi", "")
        Assert.Equal("Rapor SQL Cümlesi boş bırakılamaz.", MesajKutusu.SonMetin)
        frm.TextBox2.Text = "SELECT a_kod FROM " & KUL.tfrm & "stok, " & KUL.tper & "stkcmas"
        Tikla(frm, "Button7_Click")
        Assert.Equal("SELECT a_kod FROM @tfrm@stok, @tper@stkcmas", frm.TextBox2.Text)
        Tikla(frm, "Button8_Click")
        Assert.Equal("SELECT a_kod FROM " & KUL.tfrm & "stok, " & KUL.tper & "stkcmas", frm.TextBox2.Text)
        Assert.Equal(1, Rapor_Kaydet(frm, "Stok Listesi", "SELECT a_kod FROM @tfrm@stok"))
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        Assert.Contains("<Report", Sablon(1))
        Rapor_Kaydet(frm, "Stok Listesi", "SELECT 1")
        Assert.Equal("Stok Listesi kaydı zaten var. Lütfen değiştiriniz.", MesajKutusu.SonMetin)

        Tikla(frm, "B_Cik2_Click")
        frm.TextBox1.Text = "Stok"
        Tikla(frm, "B_Bul_Click")
        Assert.Equal("1", frm.LKAYSAY.Text)
        Assert.Equal("Günlük", NULA(frm.DGV1, 0, "G2_ADI"))
        Tikla(frm, "B_Duzelt_Click")
        Assert.Equal("SELECT a_kod FROM @tfrm@stok", frm.TextBox2.Text)
        frm.Tmetin1.Metin.Text = "Stoklar"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)

        SQL_KOS("INSERT INTO TBL_FR_RAPKR (a_id, a_sira, a_adi, a_kos, a_deg1) VALUES (1, 1, 'a_kod', '=', 'S1')", False)
        frm.TextBox1.Text = ""
        Tikla(frm, "B_Cik2_Click")
        Tikla(frm, "Button5_Click")
        Assert.Equal("Rapor Kopyalandı", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPOR WHERE a_id = 2 AND a_adi = 'Kopya Stoklar'"))
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 2 AND a_deg1 = 'S1'"))

        frm.DGV1.CurrentCell = frm.DGV1.Rows(Enumerable.Range(0, 2).First(Function(i) NULN(frm.DGV1, i, "a_id") = 2)).Cells("a_adi")
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal("Kayıt Silindi", MesajKutusu.SonMetin)
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_RAPOR WHERE a_id = 2"))
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 2"))
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 1"))
    End Sub

    ' 1.8 job 7: the criteria of a saved report (Fr_Kriter) are kept in TBL_FR_RAPKR and put into its SQL:
    ' one through its @2@ place, one (with no place in the SQL) on the rows.
    <Fact>
    Public Sub Stored_report_criteria_filter_its_rows()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        Tikla(frm, "B_Ekle_Click")
        Tikla(frm, "Button3_Click")
        Assert.Equal("Henüz kaydedilmemiş rapora filtre oluşturulamaz.", MesajKutusu.SonMetin)
        Dim id = Rapor_Kaydet(frm, "Gruba Göre", "SELECT a_kod, a_grup6 FROM @tfrm@stok WHERE @2@ ORDER BY a_kod")
        Modalda(Sub(f)
                    Dim k = CType(f, Fr_Kriter)
                    Tikla(k, "B_Ekle_Click")
                    Tikla(k, "B_Kaydet_Click")
                    Assert.Equal("Kriter Alanı boş bırakılamaz.", MesajKutusu.SonMetin)
                    Tikla(k, "B_Ekle_Click")
                    k.KRITER.Rows(0)("a_adi") = "a_grup6"
                    k.KRITER.Rows(0)("a_deg1") = "MEYVE"
                    k.KRITER.Rows(1)("a_adi") = "a_kod"
                    k.KRITER.Rows(1)("a_kos") = "BETWEEN"
                    k.KRITER.Rows(1)("a_deg1") = "S2"
                    k.KRITER.Rows(1)("a_deg2") = "S9"
                    Tikla(k, "B_Kaydet_Click")
                    k.Close()
                End Sub)
        Tikla(frm, "Button3_Click")
        Assert.Equal("Kriterler Kaydedildi", MesajKutusu.SonMetin)
        Assert.Equal(2, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = " & id))
        Dim satirlar = SQL_TABLO(SQL_Donusum(Kosul_Uret(id, 0)))
        Assert.Equal({"S2"}, satirlar.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("a_kod"))))
    End Sub

    ' 1.8 job 5 / 1.6 jobs 1, 3, 4: the stored layout is written out as .frx and shown with the report's
    ' rows; its design is saved back into TBL_FR_RAPOR; closing removes the written file.
    <Fact>
    Public Sub Stored_report_is_shown_designed_and_saved_back()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        Dim id = Rapor_Kaydet(frm, "Stoklar", "SELECT a_kod, a_adi FROM @tfrm@stok ORDER BY a_kod")
        Tikla(frm, "Button4_Click")
        Dim gos = genel.F_ANA.MdiChildren.OfType(Of FR_Goster).Single()
        Dim dosya = gos.Label1.Text
        Assert.True(IO.File.Exists(dosya))
        Assert.Equal({"VERI", "VERI1"}, Onizleme(gos).Select(Function(t) t.TableName))
        Assert.Equal("S3", NULA(Onizleme(gos)(0), 2, "a_kod"))
        Modalda(Sub(f)
                    Dim d = f.Controls.OfType(Of FastReport.Design.StandardDesigner.DesignerControl).Single()
                    d.Agac.SelectedNode = d.Agac.Nodes(0)
                    d.OzellikYaz("ReportInfo.Name", "Tasarlanan Rapor")
                    d.KaydetDugmesi.PerformClick()
                    f.Close()
                End Sub)
        Tikla(gos, "Button3_Click")
        Assert.Equal("Tasarlanan Rapor", gos.PreviewControl1.Report.ReportName)
        Tikla(gos, "Button5_Click")
        Assert.Equal("Rapor Veri Tabanına Kaydedildi.", MesajKutusu.SonMetin)
        Assert.Contains("ReportInfo.Name=""Tasarlanan Rapor""", Sablon(id))
        Tikla(gos, "Button2_Click")
        Assert.False(IO.File.Exists(dosya))
    End Sub
End Class
