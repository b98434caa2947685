' Jobs of the price-list screen FListe and its customer-group picker CARIHG, run through
' the forms' own handlers on a fresh SQLite database: two branches, four stocks and two lists of two
' lines each (list 1 "L1" active for Merkez, list 2 "L2" passive for Şube 2).
Imports System.IO
Imports System.Reflection
Imports pos_sys

''' <summary>
''' Drives the price-list form through its private event handlers, called by reflection, and checks
''' what the form shows and the rows it leaves in the flistem header and flisted line tables. Each
''' test gets a new instance, so the constructor builds a separate temporary working directory and
''' database and opens a fresh form, and Dispose closes every form the test left open. A modal
''' picker is answered by queuing an action with Diyalogda before the handler that opens it.
''' Question boxes are answered by queuing replies in MesajKutusu.Cevaplar, and the last text shown
''' is read back from MesajKutusu.SonMetin.
''' </summary>
Public Class FListeTests
    Implements IDisposable

    ''' <summary>
    ''' Table name prefix, put before every bare table name in the SQL built here; Tablo substitutes
    ''' it for {tfrm}.
    ''' </summary>
    Private ReadOnly TF As String = KUL.tfrm
    ''' <summary>
    ''' Unique per instance, so two runs never share vt.db, yaz.bat, out.txt or the other files
    ''' written here.
    ''' </summary>
    Private ReadOnly Dizin As String = Path.Combine(Path.GetTempPath(), "possys_fliste_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Saved before the constructor changes the working directory, so Dispose can restore it.
    ''' </summary>
    Private ReadOnly EskiDizin As String = Directory.GetCurrentDirectory()
    Private ReadOnly F As FListe
    ''' <summary>
    ''' Seed dates are built from the current year, so the date-range searches hold whenever the
    ''' tests run.
    ''' </summary>
    Private ReadOnly Yil As Integer = Now.Year
    ''' <summary>
    ''' Set only by the test that shows the shared main form, so Dispose hides it only then.
    ''' </summary>
    Private AnaAcik As Boolean

    Public Sub New()
        Directory.CreateDirectory(Dizin)
        ' Made current because the label test writes and reads relative paths here: etiket.LDF,
        ' out.txt, labelprinter.out and barkod.yol.
        Directory.SetCurrentDirectory(Dizin)
        SQL_BAGLAN("Data Source=" & Path.Combine(Dizin, "vt.db"))
        ' Message state is reset before any form code runs; in test mode the tests read each shown
        ' text from SonMetin and feed answers through Cevaplar.
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        ModalUyum.Kur()
        ' The schema must exist before the inserts below, which need its tables.
        Baslangic.Sema_Kur()
        Ekle("sube", "a_id, a_adi", 1, "Merkez")
        Ekle("sube", "a_id, a_adi", 2, "Şube 2")
        Ekle("carihg", "a_adi", "Toptan")
        Ekle("carihg", "a_adi", "Perakende")
        ' Stock i gets sale price i*10.5 and buy price i*5, so stock 4 has 42 and 20; its barcode
        ' is "869000000000" followed by i, e.g. 8690000000001.
        For i = 1 To 4
            Ekle("stok", "a_id, a_kod, a_adi, a_birim, a_barkod, a_sfiyat, a_afiyat, a_son, a_grup1",
                 i, "S00" & i, {"Elma", "Armut", "Çay", "Şeker"}(i - 1), "ADET", "869000000000" & i, i * 10.5, i * 5, 0, "Gıda")
        Next
        ' L1 holds stocks 1 and 2 for Merkez; L2 holds stocks 3 and 4 and runs from this July to
        ' next January, which the date-mode searches rely on.
        Liste(1, "L1", "Merkez Fiyatları", 1, "A", Yil & "-02-01 08:00:00", Yil & "-06-30 20:00:00", {1, 2})
        Liste(2, "L2", "Şube Fiyatları", 2, "P", Yil & "-07-01 00:00:00", (Yil + 1) & "-01-31 20:00:00", {3, 4})
        F = New FListe
        ' The form is shown and messages are pumped once so its load handlers fill the combos
        ' before a test sets their text.
        F.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Collects the open forms plus the main form's MDI children, with Distinct dropping a form
        ' found in both, and skips the two shared forms in genel that later tests still use;
        ' ToList takes a snapshot because disposing changes OpenForms.
        For Each acik As Form In Application.OpenForms.Cast(Of Form).Concat(genel.F_ANA.MdiChildren).Where(Function(x) x IsNot genel.F_ANA AndAlso x IsNot genel.F_STOK).Distinct().ToList()
            acik.Dispose()
        Next
        ' F_STOK stays alive but hidden, so the next test starts without it on screen.
        genel.F_STOK.Visible = False
        If AnaAcik Then genel.F_ANA.Hide()
        MesajKutusu.Sifirla()
        Directory.SetCurrentDirectory(EskiDizin)
    End Sub

    Private Sub Ekle(tablo As String, kolonlar As String, ParamArray d() As Object)
        ' One numbered parameter per value, matched to d by position; e.g. three values give "@p0,
        ' @p1, @p2".
        Dim p = String.Join(", ", Enumerable.Range(0, d.Length).Select(Function(i) "@p" & i))
        ' The table name is the assert message, so a failed seed names its table.
        Assert.True(SQL_KOS_P("INSERT INTO " & TF & tablo & " (" & kolonlar & ") VALUES (" & p & ")", False, d), tablo)
    End Sub

    ''' <summary>A list as FListe's save writes it: header, and one line per stock id at 1.5 times its card price.</summary>
    Private Sub Liste(id As Integer, kod As String, adi As String, sube As Integer, durum As String, bas As String, bit As String, stoklar As Integer())
        ' The dates go in twice: a_btarih and a_bastar take the start, a_starih and a_bittar the
        ' end; a_aktif is "E" for status "A" and "H" otherwise, the same pair the save test reads
        ' back.
        Ekle("flistem", "a_id, a_kod, a_adi, a_not, a_subeid, a_durum, a_aktif, a_btarih, a_starih, a_bastar, a_bittar, a_hgrp",
             id, kod, adi, "not " & kod, sube, durum, If(durum = "A", "E", "H"), bas, bit, bas, bit, "")
        For Each s In stoklar
            ' The line price is s*15.75, 1.5 times the card's s*10.5; for stock 3 that is 47.25,
            ' the value the edit test sees.
            Ekle("flisted", "a_fid, a_id, a_sid, a_fiyat, a_sfiyat, a_afiyat", id, id, s, s * 15.75, s * 15.75, s * 5)
        Next
    End Sub

    Private Shared Sub Isle(frm As Object, yontem As String, Optional e As EventArgs = Nothing)
        ' Finds the handler by name, non-public ones included, and calls it with the form as
        ' sender; a missing e becomes EventArgs.Empty. A misspelt name finds no method, and Invoke
        ' on Nothing then throws a NullReferenceException.
        frm.GetType().GetMethod(yontem, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(frm, {frm, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Runs islem on the first visible form of type T once a modal dialog shows it, at an idle
    ''' moment as a user's click comes (after ModalUyum has seen the dialog, so hiding it enables its caller).</summary>
    Private Shared Sub Diyalogda(Of T As Form)(islem As Action(Of T))
        ' Declared before it is assigned so the lambda can remove itself.
        Dim bak As EventHandler = Nothing
        bak = Sub()
                  ' Idle also fires before the dialog is up and while other forms are idle; only a
                  ' visible modal form of type T ends the wait.
                  Dim d = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                  If d Is Nothing Then Exit Sub
                  ' Removed before islem runs, so it fires once even if islem pumps messages.
                  RemoveHandler Application.Idle, bak
                  islem(d)
              End Sub
        ' Must be registered before the call that opens the dialog, because ShowDialog blocks
        ' until the dialog closes and the dialog's message loop is what raises Idle meanwhile.
        AddHandler Application.Idle, bak
    End Sub

    Private Function Tablo(sql As String) As DataTable
        Return SQL_TABLO(sql.Replace("{tfrm}", TF))
    End Function

    Private Function Kolon(g As eyaz.XGrid, alan As String) As List(Of String)
        ' Gives one entry per grid row, read through the grid's X_NULA; a blank cell comes back as
        ' an empty string, as the tests expect.
        Return Enumerable.Range(0, g.RowCount).Select(Function(i) g.X_NULA(i, alan)).ToList()
    End Function

    Private Sub Ara(durum As String, sube As String, tarihModu As Integer, Optional bas As String = "", Optional bit As String = "")
        F.ComboBox1.Text = durum
        F.ComboBox3.Text = sube
        F.ComboBox2.SelectedIndex = tarihModu
        ' A date is overwritten only when given, so a call without dates keeps whatever the
        ' previous search typed; the date mode decides whether the dates count.
        If bas <> "" Then F.TbTarih1.TextBox1.Text = bas
        If bit <> "" Then F.TbTarih2.TextBox1.Text = bit
        Isle(F, "Button1_Click")
    End Sub

    Private Sub Sec(kod As String)
        ' Finds the row by list code so a test does not depend on the grid's order; the focused
        ' row is the one the edit, view and delete buttons act on.
        Dim i = Kolon(F.DGV1, "a_kod").IndexOf(kod)
        F.DGV1.GridView1.FocusedRowHandle = i
    End Sub

    ''' <summary>Types a stock code into a line's code cell, as the user does.</summary>
    Private Sub KodYaz(satir As Integer, kod As String)
        ' Setting the cell value triggers the grid's cell-change handling, which looks the code up
        ' as it does for a typed entry.
        F.XGrid1.GridView1.SetRowCellValue(satir, "a_kod", kod)
    End Sub

    <Fact>
    Public Sub Search_filters_by_status_branch_and_date_mode()
        ' Mode 0 ignores dates; Label48 shows the row count and Sube_Adi each list's branch name.
        Ara("Tümü", "Tümü", 0)
        Assert.Equal({"L1", "L2"}, Kolon(F.DGV1, "a_kod"))
        Assert.Equal("2", F.Label48.Text)
        Assert.Equal({"Merkez", "Şube 2"}, Kolon(F.DGV1, "Sube_Adi"))
        Ara("Aktif", "Tümü", 0)
        Assert.Equal({"L1"}, Kolon(F.DGV1, "a_kod"))
        Ara("Pasif", "Tümü", 0)
        Assert.Equal({"L2"}, Kolon(F.DGV1, "a_kod"))
        Ara("Tümü", "Şube 2", 0)
        Assert.Equal({"L2"}, Kolon(F.DGV1, "a_kod"))
        ' L2 ends next year: inside the start-end range of this year only by its start.
        Ara("Tümü", "Tümü", 1, "01.01." & Yil, "31.12." & Yil)
        Assert.Equal({"L1"}, Kolon(F.DGV1, "a_kod"))
        ' Mode 2 looks at the start only: L2 starts on 1 July, while L1 starts on 1 February and
        ' drops out even though its 30 June end is in range.
        Ara("Tümü", "Tümü", 2, "01.06." & Yil, "31.12." & Yil)
        Assert.Equal({"L2"}, Kolon(F.DGV1, "a_kod"))
        ' Mode 3 looks at the end only, stored in a_starih: L2 ends on 31 January next year.
        Ara("Tümü", "Tümü", 3, "01.01." & (Yil + 1), "31.01." & (Yil + 1))
        Assert.Equal({"L2"}, Kolon(F.DGV1, "a_kod"))
        Assert.Contains("a_starih Between", F.V_SQL.Text)
    End Sub

    <Fact>
    Public Sub New_list_opens_a_clear_edit_tab()
        ' L1 is loaded for editing and Button8 is pressed first, so the new-list state has to
        ' clear what the edit filled in.
        Ara("Tümü", "Tümü", 0) : Sec("L1") : Isle(F, "Button3_Click")
        Isle(F, "Button8_Click")
        Isle(F, "Button2_Click")
        Assert.Equal(1, F.TabControl1.SelectedIndex)
        Assert.Equal(X_YENI_KAYIT, F.L_KKON.Text)
        Assert.Equal({"", "", ""}, {F.TextBox1.Text, F.TextBox4.Text, F.TextBox5.Text})
        ' A new list defaults to today at 12:00:00 and one empty line ready for a code.
        Assert.Equal(TTAR.TARIH, F.TbTarih3.TextBox1.Text)
        Assert.Equal("12:00:00", F.TbSaat1.TextBox1.Text)
        Assert.Equal(1, F.XGrid1.RowCount)
        Assert.Equal("", F.XGrid1.X_NULA(0, "a_kod"))
        ' Button9 saves; it is enabled here and in edit, and disabled in view.
        Assert.True(F.Button9.Enabled)
    End Sub

    <Fact>
    Public Sub Edit_opens_the_selected_list_with_its_lines()
        Isle(F, "Button3_Click")
        ' Nothing is focused yet, so edit refuses before touching the database.
        Assert.Equal("Düzeltilecek kayıt seçilmemiş.", MesajKutusu.SonMetin)
        Ara("Tümü", "Tümü", 0) : Sec("L2")
        Isle(F, "Button3_Click")
        Assert.Equal(1, F.TabControl1.SelectedIndex)
        Assert.Equal({"L2", "Şube Fiyatları", "not L2", "Şube 2", XL_Pasif}, {F.TextBox4.Text, F.TextBox1.Text, F.TextBox2.Text, F.ComboBox6.Text, F.ComboBox4.Text})
        Assert.Equal({"00:00:00", "20:00:00"}, {F.TbSaat1.TextBox1.Text, F.TbSaat2.TextBox1.Text})
        Assert.Equal({"S003", "S004"}, Kolon(F.XGrid1, "a_kod"))
        ' Lines show the list price, not the card price: 3*15.75 = 47.25 and 4*15.75 = 63.
        Assert.Equal({"47.25", "63"}, Kolon(F.XGrid1, "a_sfiyat"))
        Assert.Equal(X_ESKI_KAYIT, F.L_KKON.Text)
        Assert.True(F.Button9.Enabled)
        ' Removes L1's header behind the form's back; the grid still lists it, so editing it has
        ' to report the record as gone.
        SQL_KOS("DELETE FROM " & TF & "flistem WHERE a_id = 1")
        Sec("L1")
        Isle(F, "Button3_Click")
        Assert.Equal("Düzeltilecek kayıt bulunamadı. Başka bir kullanıcı tarafından silinmiş olabilir.", MesajKutusu.SonMetin)
    End Sub

    <Fact>
    Public Sub View_opens_the_list_read_only()
        Ara("Tümü", "Tümü", 0) : Sec("L1")
        Isle(F, "Button7_Click")
        Assert.Equal({"S001", "S002"}, Kolon(F.XGrid1, "a_kod"))
        Assert.Equal({"Elma", "Armut"}, Kolon(F.XGrid1, "a_adi"))
        Assert.Equal("Merkez", F.ComboBox6.Text)
        Assert.Equal("08:00:00", F.TbSaat1.TextBox1.Text)
        ' Loads the same way as edit, but with save disabled.
        Assert.False(F.Button9.Enabled)
    End Sub

    <Fact>
    Public Sub Save_writes_a_new_list_with_the_lines_typed_and_picked()
        ' Starts a new list, so the first save below inserts.
        Isle(F, "Button2_Click")
        F.TextBox4.Text = "L3" : F.TextBox1.Text = "Yeni Liste" : F.TextBox2.Text = "kış"
        F.ComboBox6.Text = "Şube 2" : F.ComboBox4.Text = XL_Aktif
        F.TbTarih3.TextBox1.Text = "01.03." & Yil : F.TbSaat1.TextBox1.Text = "09:00:00"
        F.TbTarih4.TextBox1.Text = "31.03." & Yil : F.TbSaat2.TextBox1.Text = "18:30:00"
        F.TextBox5.Text = "Toptan"
        ' a code typed into the line fills it from the card (sale price through FIYAT_BUL)
        KodYaz(0, "S001")
        ' The prices come from the stock card: stock 1 gives sale price 10.5 and buy price 5.
        Assert.Equal({"1", "Elma", "ADET", "10.5", "5"}, {"a_id", "a_adi", "a_birim", "a_sfiyat", "a_afiyat"}.Select(Function(a) F.XGrid1.X_NULA(0, a)).ToArray())
        ' an unknown code typed over it, with no new card opened, gives the line its code back
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        KodYaz(0, "YOK")
        Assert.Equal("S001", F.XGrid1.X_NULA(0, "a_kod"))
        ' an unknown code is asked about and cleared
        F.XGrid1.GridView1.AddNewRow()
        KodYaz(1, "YOK")
        Assert.Equal("Stok kaydı bulunamadı. Yeni bir tane açılsın mı ?", MesajKutusu.SonMetin)
        Assert.Equal("", F.XGrid1.X_NULA(1, "a_kod"))
        ' F3 in the code cell: the stock picker; the code picked fills the line
        F.XGrid1.GridView1.FocusedRowHandle = 1
        F.XGrid1.GridView1.FocusedColumn = F.XGrid1.GridView1.Columns("a_kod")
        ' Queued before the F3 below: search for code equal to S004 with the other filters at
        ' index 0, then sec hands back the stock found.
        Diyalogda(Of STOK_Y)(Sub(s)
                                 s.ComboBox1.Text = "Kodu" : s.ComboBox4.Text = "Eşit" : s.TextBox1.Text = "S004"
                                 For Each k In {s.ComboBox2, s.ComboBox3, s.ComboBox5, s.ComboBox6}
                                     k.SelectedIndex = 0
                                 Next
                                 Isle(s, "XBUL_Click")
                                 s.sec()
                             End Sub)
        ' The handler is called directly with an F3 key; the focused row and column decide which
        ' picker opens.
        Isle(F, "XGrid1_XGrid_KeyDown", New KeyEventArgs(Keys.F3))
        Assert.Equal({"S001", "S004"}, Kolon(F.XGrid1, "a_kod"))
        Assert.Equal("Şeker", F.XGrid1.X_NULA(1, "a_adi"))
        ' F3 in the sale price cell: the stock-price picker; price 16 "Özel Fiyat 1" is not set, 1 "Kart Alış" is 20
        F.XGrid1.GridView1.FocusedColumn = F.XGrid1.GridView1.Columns("a_sfiyat")
        Diyalogda(Of STOKFIYAT)(Sub(s)
                                    s.ListBox1.SelectedIndex = 1
                                    Isle(s, "Button1_Click")
                                End Sub)
        Isle(F, "XGrid1_XGrid_KeyDown", New KeyEventArgs(Keys.F3))
        ' The picked price replaces the sale price the S004 line got from its card.
        Assert.Equal(20.0, NULD(F.XGrid1, 1, "a_sfiyat"))
        Isle(F, "Button9_Click")
        Assert.Equal("Kayıt Eklendi", MesajKutusu.SonMetin)
        ' The new id is 3, one past the two seeded lists.
        Dim m = Tablo("SELECT a_id, a_kod, a_adi, a_not, a_subeid, a_durum, a_aktif, a_btarih, a_starih, a_bastar, a_bittar, a_hgrp FROM {tfrm}flistem WHERE a_kod = 'L3'")
        ' Each date box is joined with its time box as "yyyy-MM-dd HH:mm:ss" and written to both
        ' date pairs; the active status gives "E".
        Assert.Equal({"3", "L3", "Yeni Liste", "kış", "2", "A", "E", Yil & "-03-01 09:00:00", Yil & "-03-31 18:30:00", Yil & "-03-01 09:00:00", Yil & "-03-31 18:30:00", "Toptan"},
                     m.Columns.Cast(Of DataColumn).Select(Function(c) NULA(m, 0, c.ColumnName)).ToArray())
        Dim d = Tablo("SELECT a_fid, a_id, a_sid, a_fiyat, a_sfiyat, a_afiyat FROM {tfrm}flisted WHERE a_fid = 3 ORDER BY a_sid")
        ' Row values are a_fid a_id a_sid a_fiyat a_sfiyat a_afiyat; both price columns take the
        ' line's sale price, so S004 reads 20 20 20 after the picker.
        Assert.Equal({"3 3 1 10.5 10.5 5", "3 3 4 20 20 20"}, d.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Metin(v)))).ToArray())
        ' the second save of the same screen updates it
        F.TextBox1.Text = "Yeni Liste 2"
        ' Dropping S001 and saving must leave only S004's row for list 3, so the update replaces
        ' the lines rather than adding to them.
        F.XGrid1.GridView1.DeleteRow(0)
        Isle(F, "Button9_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)
        Assert.Equal("Yeni Liste 2", NULA(Tablo("SELECT a_adi FROM {tfrm}flistem WHERE a_id = 3"), 0, "a_adi"))
        Assert.Equal(1, Tablo("SELECT a_sid FROM {tfrm}flisted WHERE a_fid = 3").Rows.Count)
    End Sub

    Private Shared Function Metin(v As Object) As String
        ' Doubles are formatted invariantly, so 10.5 never becomes "10,5" under a Turkish culture;
        ' other values go through CStr.
        Return If(TypeOf v Is Double, CDbl(v).ToString(Globalization.CultureInfo.InvariantCulture), CStr(v))
    End Function

    <Fact>
    Public Sub Keys_on_the_lines_grid_add_a_line_and_open_the_stock_picker()
        Isle(F, "Button2_Click")
        KodYaz(0, "S001")
        Dim g = F.XGrid1.GridView1.Grid
        ' Calls the grid's protected OnKeyDown, so each key takes the grid's own key path rather
        ' than a named handler.
        Dim tus = Sub(k As Keys) g.GetType().GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(k)})
        ' Insert appends a blank line.
        tus(Keys.Insert)
        Assert.Equal(2, F.XGrid1.RowCount)
        Diyalogda(Of STOK_Y)(Sub(s)
                                 s.ComboBox1.Text = "Kodu" : s.ComboBox4.Text = "Eşit" : s.TextBox1.Text = "S003"
                                 Isle(s, "XBUL_Click")
                                 s.sec()
                             End Sub)
        tus(Keys.F3)
        Assert.Equal({"S001", "S003"}, Kolon(F.XGrid1, "a_kod"))
        ' The code cell's "..." with its editor open (typed in and erased): two stocks picked at once
        ' append two whole lines.
        tus(Keys.Insert)
        ' The third row, the blank one just inserted, gets an open editor.
        g.CurrentCell = g.Rows(2).Cells("a_kod")
        g.BeginEdit(True)
        ' Typing and then erasing leaves the editor open but empty, the state the button handler
        ' must cope with.
        g.EditingControl.Text = "S" : g.EditingControl.Text = ""
        Diyalogda(Of STOK_Y)(Sub(s)
                                 ' An empty search lists all four stocks in code order, so rows 1
                                 ' and 3 are S002 and S004.
                                 s.TextBox1.Text = "" : s.STOK_ARA()
                                 s.DGV1.GridView1.ClearSelection()
                                 s.DGV1.GridView1.SelectRow(1) : s.DGV1.GridView1.SelectRow(3)
                                 Isle(s, "XSEC_Click")
                             End Sub)
        Isle(F, "XGrid1_XGrid_But_Click", New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs())
        ' The two picked stocks are added after the blank row rather than filling it.
        Assert.Equal({"S001", "S003", "", "S002", "S004"}, Kolon(F.XGrid1, "a_kod"))
        Assert.Equal({"Elma", "Çay", "", "Armut", "Şeker"}, Kolon(F.XGrid1, "a_adi"))
        ' F3 again, two stocks selected and the picker closed without a choice: nothing is added.
        F.XGrid1.GridView1.FocusedColumn = F.XGrid1.GridView1.Columns("a_kod")
        Diyalogda(Of STOK_Y)(Sub(s)
                                 s.DGV1.GridView1.SelectRow(1) : s.DGV1.GridView1.SelectRow(3)
                                 ' XCIK closes the picker without using its selection.
                                 Isle(s, "XCIK_Click")
                             End Sub)
        tus(Keys.F3)
        Assert.Equal(5, F.XGrid1.RowCount)
    End Sub

    <Fact>
    Public Sub Save_refuses_empty_code_and_name_a_second_active_list_and_a_repeated_stock()
        ' Editing L2 makes every save below an update, so each refusal must leave the stored row
        ' as it was.
        Ara("Tümü", "Tümü", 0) : Sec("L2")
        Isle(F, "Button3_Click")
        F.TextBox4.Text = ""
        Isle(F, "Button9_Click")
        Assert.Equal("Fiyat Listesi Kodu Boş Olamaz.", MesajKutusu.SonMetin)
        F.TextBox4.Text = "L2" : F.TextBox1.Text = ""
        Isle(F, "Button9_Click")
        Assert.Equal("Fiyat Listesi Adı Boş Olamaz.", MesajKutusu.SonMetin)
        F.TextBox1.Text = "Şube Fiyatları"
        ' Merkez has the active L1 already; L2 may be active for Şube 2, where it is the only one
        F.ComboBox6.Text = "Merkez" : F.ComboBox4.Text = XL_Aktif
        Isle(F, "Button9_Click")
        Assert.Equal("Seçilen şubenin aktif bir fiyat listesi zaten var", MesajKutusu.SonMetin)
        F.ComboBox6.Text = "Şube 2"
        F.XGrid1.GridView1.AddNewRow()
        ' Row 2 repeats S003, which is already on row 0.
        KodYaz(2, "S003")
        Isle(F, "Button9_Click")
        ' The message counts the repeats and names the stock.
        Assert.Equal("Tekrarlayan 1 Adtet ürün var." & vbNewLine & "Kod : S003" & vbNewLine & "Adı : Çay" & vbNewLine & "Veriler kaydedilemez. ", MesajKutusu.SonMetin)
        ' Still passive: none of the refused saves wrote the header.
        Assert.Equal("P", NULA(Tablo("SELECT a_durum FROM {tfrm}flistem WHERE a_id = 2"), 0, "a_durum"))
        F.XGrid1.GridView1.DeleteRow(2)
        Isle(F, "Button9_Click")
        Assert.Equal("Kayıt Güncellendi", MesajKutusu.SonMetin)
        ' With the repeat gone the save goes through, and L2 becomes the active list for Şube 2.
        Assert.Equal("A", NULA(Tablo("SELECT a_durum FROM {tfrm}flistem WHERE a_id = 2"), 0, "a_durum"))
    End Sub

    <Fact>
    Public Sub Delete_removes_the_list_and_its_lines_after_the_question()
        Isle(F, "Button4_Click")
        ' Delete with nothing focused refuses before asking.
        Assert.Equal("Silinecek kayıt seçilmemiş.", MesajKutusu.SonMetin)
        Ara("Tümü", "Tümü", 0) : Sec("L1")
        MesajKutusu.Cevaplar.Enqueue(XL_Hayir)
        Isle(F, "Button4_Click")
        Assert.Equal("Kaydı Silmek İstiyormusunuz ?", MesajKutusu.SonMetin)
        ' Answering no leaves L1's two lines in place.
        Assert.Equal(2, Tablo("SELECT * FROM {tfrm}flisted WHERE a_fid = 1").Rows.Count)
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        Isle(F, "Button4_Click")
        Assert.Equal("Kayıt başarı ile silindi", MesajKutusu.SonMetin)
        Assert.Equal(0, Tablo("SELECT * FROM {tfrm}flistem WHERE a_id = 1").Rows.Count)
        ' The header and its lines are removed together, and the grid reloads without L1.
        Assert.Equal(0, Tablo("SELECT * FROM {tfrm}flisted WHERE a_fid = 1").Rows.Count)
        Assert.Equal({"L2"}, Kolon(F.DGV1, "a_kod"))
        ' L2's two lines are untouched.
        Assert.Equal(2, Tablo("SELECT * FROM {tfrm}flisted").Rows.Count)
    End Sub

    <Fact>
    Public Sub Remove_selected_lines_keeps_the_others_and_one_blank_row()
        Ara("Tümü", "Tümü", 0) : Sec("L1")
        Isle(F, "Button3_Click")
        F.XGrid1.GridView1.ClearSelection()
        F.XGrid1.GridView1.SelectRow(0)
        ' Button10 drops the selected lines.
        Isle(F, "Button10_Click")
        Assert.Equal({"S002"}, Kolon(F.XGrid1, "a_kod"))
        F.XGrid1.GridView1.SelectRow(0)
        Isle(F, "Button10_Click")
        ' Removing the last line still leaves one blank row where a code can be typed.
        Assert.Equal({""}, Kolon(F.XGrid1, "a_kod"))
    End Sub

    <Fact>
    Public Sub F5_F6_F7_fill_the_list_code()
        Isle(F, "Button2_Click")
        ' F5 gives the next id, 3.
        Isle(F, "TextBox4_KeyDown", New KeyEventArgs(Keys.F5))
        Assert.Equal("3", F.TextBox4.Text)
        Isle(F, "TextBox4_KeyDown", New KeyEventArgs(Keys.F6))
        ' F6 gives a 13-digit code that starts with 2.
        Assert.Matches("^2\d{12}$", F.TextBox4.Text)
        F.TextBox4.Text = "L1"
        Isle(F, "TextBox4_KeyDown", New KeyEventArgs(Keys.F7))
        ' F7 moves on from the typed code; L2 is taken, so L1 becomes L3.
        Assert.Equal("L3", F.TextBox4.Text)
    End Sub

    <Fact>
    Public Sub Customer_group_is_picked_from_CARIHG()
        Isle(F, "Button2_Click")
        Dim gruplar As String() = Nothing
        ' Reads the group names the picker lists, then double-clicks its second row.
        Diyalogda(Of CARIHG)(Sub(c)
                                 gruplar = Enumerable.Range(0, c.DGV1.Rows.Count).Select(Function(i) NULA(c.DGV1, i, "a_adi")).ToArray()
                                 c.DGV1.CurrentCell = c.DGV1(0, 1)
                                 Isle(c, "DGV1_DoubleClick")
                             End Sub)
        Isle(F, "SimpleButton1_Click")
        ' The groups are listed by name, Perakende before Toptan, although Toptan was inserted
        ' first.
        Assert.Equal({"Perakende", "Toptan"}, gruplar)
        Assert.Equal("Toptan", F.TextBox5.Text)
        ' Closing the picker without a choice keeps the earlier group.
        Diyalogda(Of CARIHG)(Sub(c) Isle(c, "B_Cik_Click"))
        Isle(F, "SimpleButton1_Click")
        Assert.Equal("Toptan", F.TextBox5.Text)
    End Sub

    <Fact>
    Public Sub Text_labels_fill_the_design_into_out_txt_and_run_yaz_bat()
        ' yaz.bat is copied from the build output into the working directory, where Button11 finds
        ' it.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "yaz.bat"), "yaz.bat")
        Ara("Tümü", "Tümü", 0) : Sec("L1")
        Isle(F, "Button3_Click")
        F.XGrid1.GridView1.ClearSelection()
        Isle(F, "Button11_Click")
        ' With no lines selected, nothing is printed.
        Assert.Equal("Barkod basılacak ürünler seçilmemiş.", MesajKutusu.SonMetin)
        F.XGrid1.GridView1.SelectRow(0) : F.XGrid1.GridView1.SelectRow(1)
        ' For a missing design file, only the fixed start of the message is checked.
        F.TextBox42.Text = Path.Combine(Dizin, "yok.LDF")
        Isle(F, "Button11_Click")
        Assert.StartsWith("barkod tasarım dosyası açılamadı", MesajKutusu.SonMetin)
        ' Each @ field takes a value of the line, and TARİH takes today's date.
        File.WriteAllText("etiket.LDF", "@a_kod|@a_adi|@a_ytl|@a_tl|@a_barkod|@a_grup1|@TARİH" & vbCrLf)
        F.TextBox42.Text = Path.Combine(Dizin, "etiket.LDF")
        Isle(F, "Button11_Click")
        Assert.Equal("Barkodlar yazdırılıyor. ", MesajKutusu.SonMetin)
        ' Each selected line gives the design line filled in plus a blank line; a_ytl shows the
        ' price with two decimals.
        Dim beklenen = "S001|Elma|10.50|10 500 000|8690000000001|Gida|" & TTAR.TARIH & vbCrLf & vbCrLf &
                       "S002|Armut|21.00|21 000 000|8690000000002|Gida|" & TTAR.TARIH & vbCrLf & vbCrLf
        Assert.Equal(beklenen, File.ReadAllText("out.txt"))
        ' yaz.bat runs separately from the test, so its output is awaited for up to 10 seconds,
        ' then 200 ms more for the write to finish.
        Dim sinir = Now.AddSeconds(10)
        While Not File.Exists("labelprinter.out") AndAlso Now < sinir
            Threading.Thread.Sleep(50)
        End While
        Threading.Thread.Sleep(200)
        Assert.Equal(beklenen, File.ReadAllText("labelprinter.out"))
        ' The first line of barkod.yol holds the design path.
        Assert.Equal(F.TextBox42.Text, File.ReadAllLines("barkod.yol")(0))
    End Sub

    <Fact>
    Public Sub Graphic_labels_open_r_gbarkod_with_the_list_lines()
        ' The report files are copied into the working directory and a_rapyol is pointed there,
        ' with a trailing slash, so r_gbarkod.frx loads from it.
        For Each d In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Raporlar"))
            File.Copy(d, Path.Combine(Dizin, Path.GetFileName(d)))
        Next
        SQL_KOS_P("UPDATE tbl_psraserver SET a_rapyol = @p0", False, Dizin & "/")
        Ara("Tümü", "Tümü", 0) : Sec("L2")
        Isle(F, "Button3_Click")
        ' The report viewer opens as an MDI child of the main form, so the main form has to be
        ' shown; AnaAcik lets Dispose hide it.
        genel.F_ANA.Show() : AnaAcik = True
        Isle(F, "Button12_Click_1")
        Dim g = genel.F_ANA.MdiChildren.OfType(Of FR_Goster)().Single()
        Assert.Equal(Path.Combine(Dizin, "r_gbarkod.frx"), g.Label1.Text)
        Dim veri = g.FReport.GetRegisteredData("VERI")
        Assert.Equal({"S003", "S004"}, veri.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("a_kod"))).ToArray())
        ' VERI carries the list prices, not the card prices: 47.25 and 63.
        Assert.Equal({3.0 * 15.75, 4.0 * 15.75}, veri.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("a_fiyat"))).ToArray())
        Assert.Equal("8690000000003", NULA(veri, 0, "a_barkod"))
        ' VERI1 also holds two rows.
        Assert.Equal(2, g.FReport.GetRegisteredData("VERI1").Rows.Count)
    End Sub
End Class
