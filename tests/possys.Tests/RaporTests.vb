' Report jobs: stored reports and their types, criteria, the viewer,
' the sales report, form properties and record info, run through the forms' own handlers on a fresh
' SQLite database with a report folder of its own.
Imports System.IO
Imports System.Reflection

''' <summary>
''' xUnit builds a new instance for each Fact, so the constructor gives every test its own database
''' and report folder and Dispose tears them down. The main window is shared and stays open between
''' tests.
''' </summary>
Public Class RaporTests
    Implements IDisposable

    ''' <summary>
    ''' A folder name made unique by a GUID in "N" form, which has no hyphens. It ends with "/" so
    ''' file names can be added by plain concatenation, as in RYOL &amp; "vt.db".
    ''' </summary>
    Private ReadOnly RYOL As String = Path.Combine(Path.GetTempPath(), "possys_rapor_" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        SQL_BAGLAN("Data Source=" & RYOL & "vt.db")
        ' The schema has to exist before any test inserts rows. At this point the database file is
        ' still empty.
        Baslangic.Sema_Kur()
        ' Copies the shipped report files, top level only, into the private folder. Tests that
        ' design, overwrite or delete .frx files then work on copies. File.Copy does not
        ' overwrite, which is safe here because the folder name is new each time.
        For Each dosya As String In IO.Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Raporlar"))
            IO.File.Copy(dosya, RYOL & Path.GetFileName(dosya))
        Next
        ' Points the stored report path at the private folder. Forms resolve R_DOSYA against it,
        ' so the stock list's Label1 later reads RYOL & "stok.frx".
        SQL_KOS_P("UPDATE tbl_psraserver SET a_rapyol = @p0", False, RYOL)
        MesajKutusu.Sifirla()
        ' In test mode a message is recorded in SonMetin instead of blocking. Yes/No answers are
        ' taken from the Cevaplar queue, which is why tests enqueue XL_Evet or XL_Hayir before a
        ' delete.
        MesajKutusu.TestModu = True
        ' Reports open as MDI children of the main window, which must be up for them to load.
        If Not genel.F_ANA.Visible Then genel.F_ANA.Show()
        ' The start's Mono glue: a dialog disposed while shown (A_INFO) leaves Ana enabled.
        ModalUyum.Kur()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' An MDI child appears both in OpenForms and in MdiChildren, so Distinct disposes it only
        ' once. ToList takes a snapshot, because disposing a form changes OpenForms while it is
        ' being enumerated. The main window is left out so later tests can reuse it.
        For Each acik As Form In Application.OpenForms.Cast(Of Form).Concat(genel.F_ANA.MdiChildren).Where(Function(x) x IsNot genel.F_ANA).Distinct().ToList()
            acik.Dispose()
        Next
        MesajKutusu.Sifirla()
        ' Errors from a file still held open are swallowed, so cleaning up cannot fail a test that
        ' has already passed.
        Try
            IO.Directory.Delete(RYOL, True)
        Catch
        End Try
    End Sub

    ''' <summary>Runs a form's private event handler as the click/load would.</summary>
    Private Shared Sub Tikla(frm As Object, ad As String)
        ' The form itself is passed as the sender, with EventArgs.Empty. If the name is wrong,
        ' GetMethod returns Nothing and the call throws NullReferenceException. An exception
        ' inside the handler arrives wrapped in TargetInvocationException.
        frm.GetType().GetMethod(ad, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    Private Shared Function Onizleme(frm As FR_Goster) As List(Of DataTable)
        ' Returns one table per preview grid, in grid order. Index 0 is VERI and index 1 is VERI1
        ' wherever the tests check the names.
        Return frm.PreviewControl1.Grids.Select(Function(g) CType(g.DataSource, DataTable)).ToList()
    End Function

    ''' <summary>Runs islem on the next modal window once it is up (from the modal loop's idle time).</summary>
    Private Shared Sub Modalda(islem As Action(Of Form))
        ' The handler is declared first and assigned afterwards so the lambda can refer to itself
        ' when it unsubscribes.
        Dim h As EventHandler = Nothing
        ' Idle keeps firing while a modal loop pumps messages. The first time a modal form is
        ' found, the handler unsubscribes before running islem, so message pumping inside islem
        ' cannot run it a second time. Modalda must therefore be called before the call that shows
        ' the dialog, because ShowDialog does not return until the dialog closes.
        h = Sub()
                Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
                If f Is Nothing Then Return
                RemoveHandler Application.Idle, h
                islem(f)
            End Sub
        AddHandler Application.Idle, h
    End Sub

    Private Shared Function Sayi(sql As String) As Integer
        ' Counts rows instead of reading a scalar, so any SELECT * can be used as an existence
        ' check.
        Return SQL_TABLO(sql).Rows.Count
    End Function

    ' The stock list report makes VIEW1 (RAPOR_YARAT) and stok.frx reads it through its connection.
    <Fact>
    Public Sub Stock_list_report_shows_the_stock_through_VIEW1()
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (1, 'S1', 'ELMA', 'KG', 5)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (2, 'S2', 'ARMUT', 'KG', 7)", False)
        Dim frm As New FR_Goster With {.R_DOSYA = "stok.frx"}
        frm.Show()
        Assert.StartsWith("Data Source=127.0.0.1;", frm.FReport.FindObject("Connection").ConnectionString)
        ' "EL" matches ELMA but not ARMUT, so the preview should hold just the S1 row.
        frm.TextBox1.Text = "EL"
        frm.Button1.PerformClick()
        Assert.Equal(RYOL & "stok.frx", frm.Label1.Text)
        Dim veri = Onizleme(frm).Single()
        Assert.Equal("S1", NULA(veri, 0, "a_kod"))
        Assert.Equal(1, veri.Rows.Count)
        ' The report's connection string is checked again after the search, showing that running
        ' the report leaves its connection as it was.
        Assert.StartsWith("Data Source=127.0.0.1;", frm.FReport.FindObject("Connection").ConnectionString)
    End Sub

    ' Report types: add (empty name, duplicate), search, edit, view, delete (refused, then confirmed).
    <Fact>
    Public Sub Report_types_add_search_edit_view_delete()
        Dim frm As New Fr_tur
        frm.Show()
        Tikla(frm, "B_Ekle_Click")
        ' Saving straight after Add, with the name still empty, must be refused before anything is
        ' written.
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Ad boş bırakılamaz.", MesajKutusu.SonMetin)
        frm.Tmetin2.Metin.Text = "Satış"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        Tikla(frm, "B_Ekle_Click")
        frm.Tmetin2.Metin.Text = "Satış"
        ' The same name a second time is rejected as a duplicate. Only the first "Satış" row
        ' exists at this point.
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Bu Kayıt Zaten Var. Lütfen Adı değiştiriniz.", MesajKutusu.SonMetin)
        frm.TextBox1.Text = "Sat"
        Tikla(frm, "B_Bul_Click")
        Assert.Equal("1", frm.LKAYSAY.Text)
        Tikla(frm, "B_Duzelt_Click")
        ' L_KKON showing "ESKİ KAYIT" marks the form as editing an existing record, so the next
        ' save updates instead of inserting.
        Assert.Equal("ESKİ KAYIT", frm.L_KKON.Text)
        frm.Tmetin2.Metin.Text = "Satışlar"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP1 WHERE a_adi = 'Satışlar'"))
        ' View mode disables saving.
        Tikla(frm, "B_incele_Click")
        Assert.False(frm.B_Kaydet.Enabled)
        ' The first delete is answered No and must leave the single row in place. The Yes that
        ' follows deletes it.
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP1"))
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal("Kayıt Silindi", MesajKutusu.SonMetin)
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_GRUP1"))
    End Sub

    ' Report subtypes belong to a type; the same name is refused under the same type only.
    <Fact>
    Public Sub Report_subtypes_add_search_edit_view_delete()
        SQL_KOS("INSERT INTO TBL_FR_GRUP1 (a_id, a_adi) VALUES (1, 'Satış')", False)
        ' Two types are needed so that ComboBox3 indexes 0 and 1 select different parents for the
        ' duplicate-name check.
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
        ' The same name "Günlük" under the second type is accepted, so uniqueness is checked per
        ' type and not across the whole table.
        frm.ComboBox3.SelectedIndex = 1
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        frm.TextBox1.Text = "Gün"
        Tikla(frm, "B_Bul_Click")
        ' Both "Günlük" rows match "Gün", one under each type.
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
        ' Of the two subtypes, only the one that was deleted is gone.
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_GRUP2"))
    End Sub

    ''' <summary>
    ''' Seeds type 1 with subtype 1 under it, which Rapor_Kaydet relies on, and three stock items.
    ''' Two of them, S1 and S2, are in group MEYVE and S3 is not. Later filters on group 6 pick out
    ''' S1 and S2.
    ''' </summary>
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
        ' The new report's id is kept in L_KKON.Tag. When the save is refused, Val gives 0, which
        ' the first check of the stored-reports test relies on.
        Return Val(frm.L_KKON.Tag)
    End Function

    ''' <summary>The layout text kept in TBL_FR_RAPOR.a_file (hex of the gzipped .frx).</summary>
    Private Shared Function Sablon(id As Long) As String
        ' a_file holds the gzipped layout as hex text, two characters per byte.
        Dim hex = NULA(SQL_TABLO("SELECT a_file FROM TBL_FR_RAPOR WHERE a_id = " & id), 0, "a_file")
        ' Converts each pair of hex digits to a byte; "ab01" gives 171 and 1. Integer division
        ' drops a trailing odd character.
        Dim b = Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        ' Both streams are disposed by the Using block. The StreamReader decodes the decompressed
        ' bytes as text.
        Using z As New IO.Compression.GZipStream(New MemoryStream(b), IO.Compression.CompressionMode.Decompress), r As New StreamReader(z)
            Return r.ReadToEnd()
        End Using
    End Function

    ' Stored reports (Fr_Rapor): add (checks), SQL placeholders both ways, search, edit, copy with its criteria, delete.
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
        ' Button7 swaps the real table prefixes KUL.tfrm and KUL.tper for the @tfrm@ and @tper@
        ' placeholders, and Button8 swaps them back. Stored SQL therefore does not depend on the
        ' current prefixes.
        Tikla(frm, "Button7_Click")
        Assert.Equal("SELECT a_kod FROM @tfrm@stok, @tper@stkcmas", frm.TextBox2.Text)
        Tikla(frm, "Button8_Click")
        Assert.Equal("SELECT a_kod FROM " & KUL.tfrm & "stok, " & KUL.tper & "stkcmas", frm.TextBox2.Text)
        ' This is the first report saved, so its id is 1. The SQL is stored with the placeholder
        ' still in it.
        Assert.Equal(1, Rapor_Kaydet(frm, "Stok Listesi", "SELECT a_kod FROM @tfrm@stok"))
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        ' The layout kept in the table is taken from stok.frx, the file named in Tmetin2.
        Assert.Contains("<Report", Sablon(1))
        ' The name is checked on its own: different SQL does not stop "Stok Listesi" from being
        ' refused.
        Rapor_Kaydet(frm, "Stok Listesi", "SELECT 1")
        Assert.Equal("Stok Listesi kaydı zaten var. Lütfen değiştiriniz.", MesajKutusu.SonMetin)

        Tikla(frm, "B_Cik2_Click")
        frm.TextBox1.Text = "Stok"
        Tikla(frm, "B_Bul_Click")
        Assert.Equal("1", frm.LKAYSAY.Text)
        ' The list shows the subtype's name through G2_ADI, so the search joins TBL_FR_GRUP2.
        Assert.Equal("Günlük", NULA(frm.DGV1, 0, "G2_ADI"))
        Tikla(frm, "B_Duzelt_Click")
        ' Editing loads the SQL exactly as stored, with the placeholder kept.
        Assert.Equal("SELECT a_kod FROM @tfrm@stok", frm.TextBox2.Text)
        frm.Tmetin1.Metin.Text = "Stoklar"
        Tikla(frm, "B_Kaydet_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)

        ' A criterion for report 1, so the copy can be checked to carry its criteria along.
        SQL_KOS("INSERT INTO TBL_FR_RAPKR (a_id, a_sira, a_adi, a_kos, a_deg1) VALUES (1, 1, 'a_kod', '=', 'S1')", False)
        frm.TextBox1.Text = ""
        Tikla(frm, "B_Cik2_Click")
        ' Copies the current report (id 1, now named "Stoklar") to id 2, prefixing "Kopya " to its
        ' name and duplicating its TBL_FR_RAPKR rows.
        Tikla(frm, "Button5_Click")
        Assert.Equal("Rapor Kopyalandı", MesajKutusu.SonMetin)
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPOR WHERE a_id = 2 AND a_adi = 'Kopya Stoklar'"))
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 2 AND a_deg1 = 'S1'"))

        ' After the copy the grid holds two rows whose order is not assumed. The row with a_id 2
        ' is located and made current so the delete targets the copy; First throws if that row is
        ' missing.
        frm.DGV1.CurrentCell = frm.DGV1.Rows(Enumerable.Range(0, 2).First(Function(i) NULN(frm.DGV1, i, "a_id") = 2)).Cells("a_adi")
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Tikla(frm, "B_Sil_Click")
        Assert.Equal("Kayıt Silindi", MesajKutusu.SonMetin)
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_RAPOR WHERE a_id = 2"))
        ' Deleting a report also deletes its own criteria, while the criteria of report 1 stay.
        Assert.Equal(0, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 2"))
        Assert.Equal(1, Sayi("SELECT * FROM TBL_FR_RAPKR WHERE a_id = 1"))
    End Sub

    ' The criteria of a saved report (Fr_Kriter) are kept in TBL_FR_RAPKR and put into its SQL:
    ' one through its @2@ place, one (with no place in the SQL) on the rows.
    <Fact>
    Public Sub Stored_report_criteria_filter_its_rows()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        Tikla(frm, "B_Ekle_Click")
        ' Button3 opens the criteria editor. Before the first save there is no report id to attach
        ' criteria to.
        Tikla(frm, "Button3_Click")
        Assert.Equal("Henüz kaydedilmemiş rapora filtre oluşturulamaz.", MesajKutusu.SonMetin)
        ' @2@ marks where the criterion conditions are to be inserted into the SQL.
        Dim id = Rapor_Kaydet(frm, "Gruba Göre", "SELECT a_kod, a_grup6 FROM @tfrm@stok WHERE @2@ ORDER BY a_kod")
        ' Registered before Button3 because Button3 shows Fr_Kriter modally and blocks until it
        ' closes.
        Modalda(Sub(f)
                    Dim k = CType(f, Fr_Kriter)
                    Tikla(k, "B_Ekle_Click")
                    Tikla(k, "B_Kaydet_Click")
                    Assert.Equal("Kriter Alanı boş bırakılamaz.", MesajKutusu.SonMetin)
                    ' The first Add left an empty row, and this second Add gives a second one. Row
                    ' 0 keeps its default operator and row 1 uses BETWEEN with two bounds.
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
        ' Kosul_Uret builds the report's SQL with its criteria, and SQL_Donusum resolves the
        ' placeholders. Group MEYVE keeps S1 and S2, and BETWEEN S2 and S9 keeps S2 and S3, so
        ' only S2 satisfies both.
        Dim satirlar = SQL_TABLO(SQL_Donusum(Kosul_Uret(id, 0)))
        Assert.Equal({"S2"}, satirlar.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("a_kod"))))
    End Sub

    ' The stored layout is written out as .frx and shown with the report's
    ' rows; its design is saved back into TBL_FR_RAPOR; closing removes the written file.
    <Fact>
    Public Sub Stored_report_is_shown_designed_and_saved_back()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        Dim id = Rapor_Kaydet(frm, "Stoklar", "SELECT a_kod, a_adi FROM @tfrm@stok ORDER BY a_kod")
        ' Button4 writes the stored layout to a file, named in Label1, and opens it in a viewer as
        ' an MDI child.
        Tikla(frm, "Button4_Click")
        Dim gos = genel.F_ANA.MdiChildren.OfType(Of FR_Goster).Single()
        Dim dosya = gos.Label1.Text
        Assert.True(IO.File.Exists(dosya))
        Assert.Equal({"VERI", "VERI1"}, Onizleme(gos).Select(Function(t) t.TableName))
        ' Rows are ordered by a_kod, so S1, S2 and S3 sit at rows 0, 1 and 2.
        Assert.Equal("S3", NULA(Onizleme(gos)(0), 2, "a_kod"))
        ' Button3 of the viewer opens the designer modally. The root node is selected so the
        ' property is written on the report itself, and the designer's own save button writes it
        ' back before the window closes.
        Modalda(Sub(f)
                    Dim d = f.Controls.OfType(Of FastReport.Design.StandardDesigner.DesignerControl).Single()
                    d.Agac.SelectedNode = d.Agac.Nodes(0)
                    d.OzellikYaz("ReportInfo.Name", "Tasarlanan Rapor")
                    d.KaydetDugmesi.PerformClick()
                    f.Close()
                End Sub)
        Tikla(gos, "Button3_Click")
        Assert.Equal("Tasarlanan Rapor", gos.PreviewControl1.Report.ReportName)
        ' Button5 stores the designed layout back into TBL_FR_RAPOR, where Sablon reads it.
        Tikla(gos, "Button5_Click")
        Assert.Equal("Rapor Veri Tabanına Kaydedildi.", MesajKutusu.SonMetin)
        Assert.Contains("ReportInfo.Name=""Tasarlanan Rapor""", Sablon(id))
        ' The stock list shown on top of it doesn't make closing delete the shared stok.frx.
        gos.Button1.PerformClick()
        ' Button2 closes the viewer. Only the file written for this report is deleted, and the
        ' shared stok.frx survives.
        Tikla(gos, "Button2_Click")
        Assert.False(IO.File.Exists(dosya))
        Assert.True(IO.File.Exists(RYOL & "stok.frx"))
    End Sub

    ' The reports of class X_SINIF are listed; the one picked is shown for record X_Id, which goes
    ' into its first criterion; the viewer cannot design, save or filter it.
    <Fact>
    Public Sub Report_of_a_class_is_printed_for_a_record()
        Turler()
        Dim frm As New Fr_Rapor
        frm.Show()
        ' @1-1@ is the place the record id fills in.
        Dim id = Rapor_Kaydet(frm, "Stok Kartı", "SELECT a_kod FROM @tfrm@stok WHERE a_id = @1-1@")
        ' This report stays in class 1, so listing class 2 must leave it out.
        Rapor_Kaydet(frm, "Başka Sınıf", "SELECT 1")
        SQL_KOS("UPDATE TBL_FR_RAPOR SET a_sinif = 2 WHERE a_id = " & id, False)
        ' The first criterion (a_sira 1) on a_id has no value. The record id typed in later is
        ' meant to become its value.
        SQL_KOS("INSERT INTO TBL_FR_RAPKR (a_id, a_sira, a_tur, a_sanal, a_adi, a_kos) VALUES (" & id & ", 1, 1, 1, 'a_id', '=')", False)
        ' Raporlar → Kayda Göre Rapor Seçimi asks for the class and the record in two input boxes, then
        ' opens the list as a child of the main window (a modal window that is not an input box is closed).
        Dim cevap As EventHandler = Nothing
        ' Answers each new modal window once; Tag marks it as handled so it is not answered again
        ' while it closes. A window with one TextBox gets "2", which serves as both the class and
        ' the record id, and is accepted. Any other modal window is closed. SingleOrDefault throws
        ' if a dialog has more than one TextBox.
        cevap = Sub()
                    Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Tag Is Nothing)
                    If f Is Nothing Then Return
                    f.Tag = "cevaplandı"
                    Dim kutu = f.Controls.OfType(Of TextBox).SingleOrDefault()
                    If kutu Is Nothing Then f.Close() : Return
                    kutu.Text = "2"
                    f.AcceptButton.PerformClick()
                End Sub
        AddHandler Application.Idle, cevap
        genel.F_ANA.MnRapor.DropDownItems.Cast(Of ToolStripItem).Single(Function(m) m.Text = "Kayda Göre Rapor Seçimi").PerformClick()
        ' By the time PerformClick returns, both input boxes have closed, so the handler is
        ' removed to keep it from affecting later windows.
        RemoveHandler Application.Idle, cevap
        Dim sec = genel.F_ANA.MdiChildren.OfType(Of Fr_rapor_Sec).Single()
        Assert.Equal({"Stok Kartı"}, Enumerable.Range(0, sec.DGV1.Rows.Count).Select(Function(i) NULA(sec.DGV1, i, "a_adi")))
        ' Button23 shows the picked report for the record and closes the list.
        Tikla(sec, "Button23_Click")
        Assert.True(sec.IsDisposed)
        Dim gos = genel.F_ANA.MdiChildren.OfType(Of FR_Goster).Single()
        Assert.False(gos.Button3.Enabled Or gos.Button5.Enabled Or gos.Button6.Enabled)
        ' Record 2 is ARMUT, so the criterion narrows the report to the single row S2.
        Assert.Equal("S2", NULA(Onizleme(gos)(0), 0, "a_kod"))
        Assert.Equal(1, Onizleme(gos)(0).Rows.Count)
    End Sub

    ' The viewer shows the tables it is given and refreshes them; with "Orjinal Raporu
    ' Koru" on, the design edits a copy under kultanrap, which later refreshes load.
    <Fact>
    Public Sub Viewer_shows_refreshes_and_designs_a_protected_copy()
        Dim veri As New DataTable
        veri.Columns.Add("a_kod")
        veri.Rows.Add("S1")
        Dim banka As New DataTable
        banka.Columns.Add("a_adi")
        ' With R_TUR "DATA1" the viewer is fed the given tables instead of running SQL. VERI1 is
        ' an empty bank table.
        Dim gos As New FR_Goster With {.R_TUR = "DATA1", .R_DOSYA = "r_pos_sat.frx", .R_VERI = veri, .R_VERI1 = banka, .MdiParent = genel.F_ANA}
        gos.Show()
        Assert.True(gos.CheckBox1.Checked)
        Assert.Equal({"VERI", "VERI1"}, Onizleme(gos).Select(Function(t) t.TableName))
        ' A row is added after the viewer has been shown, and the refresh through Button4 must
        ' then show both rows.
        veri.Rows.Add("S2")
        gos.Button4.PerformClick()
        Assert.Equal(2, Onizleme(gos)(0).Rows.Count)
        Modalda(Sub(f)
                    Dim d = f.Controls.OfType(Of FastReport.Design.StandardDesigner.DesignerControl).Single()
                    d.Agac.SelectedNode = d.Agac.Nodes(0)
                    d.OzellikYaz("ReportInfo.Name", "Kullanıcı Kopyası")
                    d.KaydetDugmesi.PerformClick()
                    f.Close()
                End Sub)
        gos.Button3.PerformClick()
        ' With protection on, the design is saved under kultanrap in the report folder, and the
        ' original file is left untouched.
        Assert.Contains("Kullanıcı Kopyası", IO.File.ReadAllText(RYOL & "kultanrap/r_pos_sat.frx"))
        Assert.DoesNotContain("Kullanıcı Kopyası", IO.File.ReadAllText(RYOL & "r_pos_sat.frx"))
        ' A refresh now loads the user's copy in place of the original.
        gos.Button4.PerformClick()
        Assert.Equal("Kullanıcı Kopyası", gos.PreviewControl1.Report.ReportName)
    End Sub

    ' Sales and their payments per product for a device and dates, shared out by line; with stock
    ' group 6 picked (STOK_GRUP6) only that group's products.
    <Fact>
    Public Sub Sales_report_for_a_device_and_dates_with_and_without_group_6()
        Turler()
        ' SQLite's || builds the barcodes 861, 862 and 863 from the ids, which the sale lines
        ' reference through a_sbar.
        SQL_KOS("UPDATE " & KUL.tfrm & "stok SET a_barkod = '86' || a_id", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "banka (a_id, a_kod, a_adi) VALUES (10, 'B1', 'ZİRAAT')", False)
        ' The device's first bank slot is bank 10, which the report shows as Ban1_id and lists in
        ' its second table.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_cihaz (a_id, a_kod, a_adi, a_bank1) VALUES (1, 'K1', 'KASA 1', 10)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_tutar) VALUES (1, '2024-03-05', '10:00', 100)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_sbar, a_miktar, a_tutar) VALUES (1, '2024-03-05', '10:00', 1, 'SAT', '861', 2, 60)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_sbar, a_miktar, a_tutar) VALUES (1, '2024-03-05', '10:00', 2, 'SAT', '863', 1, 40)", False)
        ' This sale line lies outside the chosen date range and must not be counted.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_sbar, a_miktar, a_tutar) VALUES (1, '2024-04-05', '10:00', 1, 'SAT', '861', 9, 900)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_tutar) VALUES (1, '2024-03-05', '10:00', 1, 'NAK', '', 50)", False)
        ' The receipt total of 100 is paid 50 in cash and 50 by card, and the card payment goes to
        ' the device's bank slot 1.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_tutar) VALUES (1, '2024-03-05', '10:00', 2, 'KRD', '1', 50)", False)
        Dim frm As New Rapor_Satis With {.MdiParent = genel.F_ANA}
        frm.Show()
        ' Dates are typed in dd.MM.yyyy form.
        frm.TbTarih1.TextBox1.Text = "01.03.2024"
        frm.TbTarih2.TextBox1.Text = "31.03.2024"
        frm.Button1.PerformClick()
        Dim veri = Onizleme(genel.F_ANA.MdiChildren.OfType(Of FR_Goster).Single())
        Dim elma = veri(0).Select("a_kod = 'S1'")(0)
        ' Payments are shared out by each line's share of the total. S1's 60 of 100 takes 30 of
        ' the cash and 30 of the card payment, and S3's 40 takes 20 of the cash.
        Assert.Equal({60.0, 30.0, 30.0}, {CDbl(elma("Sat_Tut")), CDbl(elma("Nak_Tah")), CDbl(elma("Ban1_Tah"))})
        Assert.Equal(10L, CLng(elma("Ban1_id")))
        Assert.Equal(20.0, CDbl(veri(0).Select("a_kod = 'S3'")(0)("Nak_Tah")))
        Assert.Equal("ZİRAAT", NULA(veri(1), 0, "a_adi"))

        ' Button6 opens STOK_GRUP6 modally. "ME" matches MEYVE but not İÇECEK, leaving one row to
        ' pick.
        Modalda(Sub(f)
                    Dim g = CType(f, STOK_GRUP6)
                    g.TextBox1.Text = "ME"
                    Assert.Equal(1, g.DGV1.Rows.Count)
                    g.B_Sec.PerformClick()
                End Sub)
        frm.Button6.PerformClick()
        Assert.Equal("MEYVE", frm.TextBox9.Text)
        frm.Button1.PerformClick()
        ' The second run opens another viewer next to the first, so the newest one is taken.
        veri = Onizleme(genel.F_ANA.MdiChildren.OfType(Of FR_Goster).Last())
        ' With group MEYVE picked, S2 appears even though it has no sale line, and S3 is left out.
        ' The codes are sorted first because the report's row order is not part of the check.
        Assert.Equal({"S1", "S2"}, veri(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("a_kod"))).OrderBy(Function(k) k))
    End Sub

    ' A control changed in Ozellik (the session's user may, by the schema) is shown at once and saved for the user; Ana applies it when it
    ' opens the form again; "İlk Değerlere Dön" removes it.
    <Fact>
    Public Sub Form_properties_change_save_apply_on_open_and_reset()
        Dim hedef As New Fr_tur
        ' Opening through Ac is the path that applies saved properties, which the second and third
        ' forms below depend on.
        genel.F_ANA.Ac(hedef)
        Dim oz As New Ozellik With {.F = hedef}
        oz.Show()
        ' Picking a control by name puts an oz1 wrapper for it into PropertyGrid1.
        oz.ComboBox1.SelectedItem = "B_Bul"
        CType(oz.PropertyGrid1.SelectedObject, oz1).Yazi = "Ara"
        CType(oz.PropertyGrid1.SelectedObject, oz1).YaziFontu = New Drawing.Font(hedef.B_Bul.Font.FontFamily, 11.25F, Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline)
        ' Setting properties from code does not raise PropertyValueChanged, so the handler is
        ' invoked directly, with Nothing as its event arguments.
        oz.GetType().GetMethod("PropertyGrid1_PropertyValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oz, {oz, Nothing})
        Assert.Equal("Ara", hedef.B_Bul.Text)
        Tikla(oz, "Button1_Click")
        Assert.Equal("Kayıt Tamamlandı", MesajKutusu.SonMetin)
        ' Properties are saved per form name and control name.
        Assert.Equal(1, Sayi("SELECT * FROM tbl_ozellikler WHERE a_fadi = 'Fr_tur' AND a_Name = 'B_Bul' AND a_Text = 'Ara'"))
        Dim ikinci As New Fr_tur
        genel.F_ANA.Ac(ikinci)
        ' A fresh instance opened through Ac picks up both the saved text and the saved font.
        Assert.Equal("Ara", ikinci.B_Bul.Text)
        Assert.Equal({11.25F, Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline}, {ikinci.B_Bul.Font.Size, ikinci.B_Bul.Font.Style})
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        ' After Yes is confirmed, the saved properties are removed, and the next form opened shows
        ' the designer's original "&Bul".
        Tikla(oz, "Button3_Click")
        Assert.Equal("Formu ilk haline alındı. Kapatıp Tekrar Açınız.", MesajKutusu.SonMetin)
        Dim ucuncu As New Fr_tur
        genel.F_ANA.Ac(ucuncu)
        Assert.Equal("&Bul", ucuncu.B_Bul.Text)
    End Sub

    ' Record info (genel.INFO_GORSER) shows who created and who last changed a card.
    <Fact>
    Public Sub Record_info_shows_creator_and_last_changer()
        ' The creator, user 1, is expected to show as ADMIN, which the check below takes for
        ' granted.
        SQL_KOS("INSERT INTO tbl_user (a_id, a_kod, a_adi) VALUES (2, 'U2', 'Veli')", False)
        ' The card has a creator (user 1) and a last changer (user 2), each with its own date and
        ' time.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime) VALUES (5, 'S5', 1, '2024-03-05', '2024-03-05 10:15:00', 2, '2024-03-06', '2024-03-06 11:20:00')", False)
        Dim gorulen As String = ""
        ' Registered before INFO_GORSER, which shows A_INFO modally. The shown fields are captured
        ' and then the window is closed with its own button.
        Modalda(Sub(f)
                    Dim a = CType(f, A_INFO)
                    gorulen = String.Join("|", a.CKOD.Text, a.CAD.Text, a.CTAR.Text, a.CSAAT.Text, a.MAD.Text, a.MTAR.Text, a.MSAAT.Text)
                    Tikla(a, "Button2_Click")
                End Sub)
        genel.INFO_GORSER(KUL.tfrm & "stok", "K", 0, 5)
        ' Dates are shown in dd.MM.yyyy form, and times are the time part of the stored value with
        ' a leading space.
        Assert.Equal("ADMIN|Yönetici|05.03.2024| 10:15:00|Veli|06.03.2024| 11:20:00", gorulen)
    End Sub
End Class
