' Prepares a device-maintenance form that lists devices in a grid and edits them on a second tab.
' The Load handler defines the grid columns and fills the filter and edit combo boxes from the
' device-type, branch, warehouse, cash-box and bank tables, plus several fixed lists. It then
' loads the grid and makes the "bos" cell of its first row current. The button handlers switch
' between the list tab (index 0) and the edit tab (index 1), setting TabControl1.Tag to "1" only
' while the code changes the tab itself. Pressing Enter moves focus from ComboBox1 to ComboBox4
' and then to Button1, which Button8 also clicks from code.
Imports eyaz.eyazdll4
Partial Public Class Cihaz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to it; it is the last stop of the
    ''' Enter-key chain and is clicked from code by Button8.
    ''' </summary>
    Friend WithEvents Button1 As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' Load fires only before the form is first shown, so everything filled here is built once per
    ''' form instance, and hiding the form with Button6 keeps it.
    ''' </summary>
    Private Sub Cihaz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String = ""

        Dim TCIHTUR As New DataTable
        Dim TSUBE As New DataTable
        Dim TAMBAR As New DataTable
        Dim TCIHTUR1 As New DataTable
        Dim TSUBE1 As New DataTable
        Dim TAMBAR1 As New DataTable
        Dim TCIHTURLER As New DataTable
        Dim TSUBELER As New DataTable
        Dim TAMBARLAR As New DataTable
        Dim TKASA As New DataTable
        Dim TBANKA00 As New DataTable
        Dim TBANKA01 As New DataTable
        Dim TBANKA02 As New DataTable
        Dim TBANKA03 As New DataTable
        Dim TBANKA04 As New DataTable
        Dim TBANKA05 As New DataTable
        Dim TBANKA06 As New DataTable
        Dim TBANKA07 As New DataTable
        Dim TBANKA08 As New DataTable
        Dim TBANKA09 As New DataTable
        Dim TBANKA10 As New DataTable
        Dim TBANKA11 As New DataTable
        Dim TBANKA12 As New DataTable
        Dim TBANKA13 As New DataTable
        Dim TBANKA14 As New DataTable
        Dim TBANKA15 As New DataTable
        Dim TBANKA16 As New DataTable
        Dim TBANKA17 As New DataTable
        Dim TBANKA18 As New DataTable
        Dim TBANKA19 As New DataTable

        ' CH only defines columns on DGV1 here; the data rows come from Grid1_Yukle at the end of
        ' this method.
        Dim CH As New eyaz.eyazdll4.IZGARA2
        Dim FNT As New Font("Arial", 10, FontStyle.Bold)

        ' The sixth argument is 0 for every id column (a_id, a_chztur, a_magaza, a_depo) and 100
        ' or 200 for the text columns; the data property names must match the column names the
        ' grid's data source returns.
        CH.Kolon_Ekle(DGV1, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 4, "Cihaz Türü", "cturad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 6, "Şube Adı", "mazad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 8, "Depo Adı", "depoad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 9, "Port Nosu", "a_port", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 10, "Port Hızı", "a_hiz", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 11, "Fiş/Fatura Limit", "a_limtut", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 12, "Komut Dosya Klasörü", "a_cklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 13, "Veri  Dosya Klasörü", "a_vklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 14, "Barkod Ön Ek Gramaj", "a_oe_klo", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)
        CH.Kolon_Ekle(DGV1, "T", 15, "Barkod Ön Ek Miktar", "a_oe_mik", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FNT)

        ' "0" is the resting value of the tab flag; Button2 and Button8 set it to "1" only around
        ' their own SelectedIndex changes.
        TabControl1.Tag = "0"

        '***************************CIHAZ TURLERI***************************

        SQL = ""
        ' GROUP BY returns each a_tur value once, so the type filter shows no duplicates even when
        ' several device-type rows share a value.
        SQL = "Select a_tur"
        SQL &= " FROM tbl_sys_cihaztur"
        SQL &= " GROUP BY a_tur"
        TCIHTUR = SQL_TABLO(SQL, "T", False, False, False)

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Tümü")

        ' Rows are added after "Tümü", so "Tümü" stays at index 0 and SelectedIndex = 0 picks it;
        ' with no rows the list holds only "Tümü".
        For D As Integer = 0 To TCIHTUR.Rows.Count - 1
            ComboBox1.Items.Add(NULA(TCIHTUR, D, "a_tur"))
        Next
        ComboBox1.SelectedIndex = 0

        SQL = "SELECT a_id, a_adi"
        SQL &= " FROM tbl_sys_cihaztur "
        SQL &= " ORDER BY a_id"
        TCIHTUR1 = SQL_TABLO(SQL, "chz", False, False, False)

        ' Rows.Add fills columns by position, so the query must return exactly a_id then a_adi;
        ' the added row goes to the end of the table, after the rows sorted by a_id.
        TCIHTUR1.Rows.Add(0, "Tümü")
        ComboBox2.Items.Clear()
        ComboBox2.ValueMember = "a_id"
        ComboBox2.DisplayMember = "a_adi"
        ComboBox2.DataSource = TCIHTUR1
        ' Setting Text to a display value selects the matching item, here the added id-0 row, so
        ' the filter starts on "Tümü".
        ComboBox2.Text = "Tümü"

        SQL = "SELECT a_id, a_adi"
        SQL &= " FROM tbl_sys_cihaztur "
        SQL &= " ORDER BY a_id"
        ' The same query runs again into a separate table without the "Tümü" row. Combo boxes
        ' bound to one DataTable share a single position in the form's BindingContext, so a shared
        ' table would make picking in one box move the other.
        TCIHTURLER = SQL_TABLO(SQL, "chz", False, False, False)

        ComboBox5.Items.Clear()
        ComboBox5.ValueMember = "a_id"
        ComboBox5.DisplayMember = "a_adi"
        ComboBox5.DataSource = TCIHTURLER

        '***************************SUBE****************************************

        SQL = "SELECT a_id, a_adi"
        ' The table name is KUL.tfrm followed by "sube", so the prefix in KUL.tfrm decides which
        ' physical table is read.
        SQL &= " FROM " & KUL.tfrm & "sube"
        SQL &= " ORDER BY a_adi"
        TSUBE1 = SQL_TABLO(SQL, "sube", False, False, False)

        ' As with device types, the id-0 "Tümü" row is appended after the rows sorted by a_adi,
        ' and Text = "Tümü" below selects it.
        TSUBE1.Rows.Add(0, "Tümü")
        ComboBox3.Items.Clear()
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.DataSource = TSUBE1
        ComboBox3.Text = "Tümü"

        SQL = "SELECT a_id, a_adi"
        SQL &= " FROM " & KUL.tfrm & "sube"
        SQL &= " ORDER BY a_adi"
        ' ComboBox6 gets its own copy with no "Tümü" row, for the same binding-position reason as
        ' ComboBox5.
        TSUBELER = SQL_TABLO(SQL, "sube", False, False, False)

        ComboBox6.Items.Clear()
        ComboBox6.ValueMember = "a_id"
        ComboBox6.DisplayMember = "a_adi"
        ComboBox6.DataSource = TSUBELER

        '***************************AMBARLAR*************************************

        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "ambar"
        SQL = SQL & " ORDER BY a_adi"
        ' The warehouse lists follow the branch pattern: ComboBox4 gets a table with an appended
        ' "Tümü" row, and ComboBox7 gets a separate table without it.
        TAMBAR1 = SQL_TABLO(SQL, "sube", False, False, False)

        TAMBAR1.Rows.Add(0, "Tümü")
        ComboBox4.Items.Clear()
        ComboBox4.ValueMember = "a_id"
        ComboBox4.DisplayMember = "a_adi"
        ComboBox4.DataSource = TAMBAR1
        ComboBox4.Text = "Tümü"

        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "ambar"
        SQL = SQL & " ORDER BY a_adi"
        TAMBARLAR = SQL_TABLO(SQL, "sube", False, False, False)

        ComboBox7.Items.Clear()
        ComboBox7.ValueMember = "a_id"
        ComboBox7.DisplayMember = "a_adi"
        ComboBox7.DataSource = TAMBARLAR

        '***************************KASALAR**************************************

        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "kasa"
        SQL = SQL & " ORDER BY a_adi"
        ' The cash-box list has no "Tümü" row, so the first cash box by a_adi is selected once the
        ' DataSource is set.
        TKASA = SQL_TABLO(SQL, "kasa", False, False, False)

        ComboBox9.Items.Clear()
        ComboBox9.ValueMember = "a_id"
        ComboBox9.DisplayMember = "a_adi"
        ComboBox9.DataSource = TKASA

        '***************************BANKALAR*************************************

        SQL = "SELECT a_id, a_kod + ' - ' + a_adi + '     ' + a_skod + ' - ' + a_sadi AS a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "banka"

        ' The query runs twenty times so that each bank combo box gets its own DataTable and keeps
        ' its own selection; each table gets an id-0 row with blank text to stand for no bank.
        TBANKA00 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA00.Rows.Add(0, "")
        TBANKA01 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA01.Rows.Add(0, "")
        TBANKA02 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA02.Rows.Add(0, "")
        TBANKA03 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA03.Rows.Add(0, "")
        TBANKA04 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA04.Rows.Add(0, "")
        TBANKA05 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA05.Rows.Add(0, "")
        TBANKA06 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA06.Rows.Add(0, "")
        TBANKA07 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA07.Rows.Add(0, "")
        TBANKA08 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA08.Rows.Add(0, "")
        TBANKA09 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA09.Rows.Add(0, "")
        TBANKA10 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA10.Rows.Add(0, "")
        TBANKA11 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA11.Rows.Add(0, "")
        TBANKA12 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA12.Rows.Add(0, "")
        TBANKA13 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA13.Rows.Add(0, "")
        TBANKA14 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA14.Rows.Add(0, "")
        TBANKA15 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA15.Rows.Add(0, "")
        TBANKA16 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA16.Rows.Add(0, "")
        TBANKA17 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA17.Rows.Add(0, "")
        TBANKA18 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA18.Rows.Add(0, "")
        TBANKA19 = SQL_TABLO(SQL, "banka", False, False, False)
        TBANKA19.Rows.Add(0, "")

        ' Bank boxes ComboBox10 to ComboBox19 use TBANKA00 to TBANKA09, and setting Text to ""
        ' selects the blank id-0 row, so no bank is preselected.
        ComboBox10.Items.Clear()
        ComboBox10.ValueMember = "a_id"
        ComboBox10.DisplayMember = "a_adi"
        ComboBox10.DataSource = TBANKA00
        ComboBox10.Text = ""
        ComboBox11.Items.Clear()
        ComboBox11.ValueMember = "a_id"
        ComboBox11.DisplayMember = "a_adi"
        ComboBox11.DataSource = TBANKA01
        ComboBox11.Text = ""
        ComboBox12.Items.Clear()
        ComboBox12.ValueMember = "a_id"
        ComboBox12.DisplayMember = "a_adi"
        ComboBox12.DataSource = TBANKA02
        ComboBox12.Text = ""
        ComboBox13.Items.Clear()
        ComboBox13.ValueMember = "a_id"
        ComboBox13.DisplayMember = "a_adi"
        ComboBox13.DataSource = TBANKA03
        ComboBox13.Text = ""
        ComboBox14.Items.Clear()
        ComboBox14.ValueMember = "a_id"
        ComboBox14.DisplayMember = "a_adi"
        ComboBox14.DataSource = TBANKA04
        ComboBox14.Text = ""
        ComboBox15.Items.Clear()
        ComboBox15.ValueMember = "a_id"
        ComboBox15.DisplayMember = "a_adi"
        ComboBox15.DataSource = TBANKA05
        ComboBox15.Text = ""
        ComboBox16.Items.Clear()
        ComboBox16.ValueMember = "a_id"
        ComboBox16.DisplayMember = "a_adi"
        ComboBox16.DataSource = TBANKA06
        ComboBox16.Text = ""
        ComboBox17.Items.Clear()
        ComboBox17.ValueMember = "a_id"
        ComboBox17.DisplayMember = "a_adi"
        ComboBox17.DataSource = TBANKA07
        ComboBox17.Text = ""
        ComboBox18.Items.Clear()
        ComboBox18.ValueMember = "a_id"
        ComboBox18.DisplayMember = "a_adi"
        ComboBox18.DataSource = TBANKA08
        ComboBox18.Text = ""
        ComboBox19.Items.Clear()
        ComboBox19.ValueMember = "a_id"
        ComboBox19.DisplayMember = "a_adi"
        ComboBox19.DataSource = TBANKA09
        ComboBox19.Text = ""

        ' Numbering skips ComboBox20 and ComboBox21, which hold fixed lists; ComboBox22 to
        ' ComboBox31 use TBANKA10 to TBANKA19 in the same way.
        ComboBox22.Items.Clear()
        ComboBox22.ValueMember = "a_id"
        ComboBox22.DisplayMember = "a_adi"
        ComboBox22.DataSource = TBANKA10
        ComboBox22.Text = ""
        ComboBox23.Items.Clear()
        ComboBox23.ValueMember = "a_id"
        ComboBox23.DisplayMember = "a_adi"
        ComboBox23.DataSource = TBANKA11
        ComboBox23.Text = ""
        ComboBox24.Items.Clear()
        ComboBox24.ValueMember = "a_id"
        ComboBox24.DisplayMember = "a_adi"
        ComboBox24.DataSource = TBANKA12
        ComboBox24.Text = ""
        ComboBox25.Items.Clear()
        ComboBox25.ValueMember = "a_id"
        ComboBox25.DisplayMember = "a_adi"
        ComboBox25.DataSource = TBANKA13
        ComboBox25.Text = ""
        ComboBox26.Items.Clear()
        ComboBox26.ValueMember = "a_id"
        ComboBox26.DisplayMember = "a_adi"
        ComboBox26.DataSource = TBANKA14
        ComboBox26.Text = ""
        ComboBox27.Items.Clear()
        ComboBox27.ValueMember = "a_id"
        ComboBox27.DisplayMember = "a_adi"
        ComboBox27.DataSource = TBANKA15
        ComboBox27.Text = ""
        ComboBox28.Items.Clear()
        ComboBox28.ValueMember = "a_id"
        ComboBox28.DisplayMember = "a_adi"
        ComboBox28.DataSource = TBANKA16
        ComboBox28.Text = ""
        ComboBox29.Items.Clear()
        ComboBox29.ValueMember = "a_id"
        ComboBox29.DisplayMember = "a_adi"
        ComboBox29.DataSource = TBANKA17
        ComboBox29.Text = ""
        ComboBox30.Items.Clear()
        ComboBox30.ValueMember = "a_id"
        ComboBox30.DisplayMember = "a_adi"
        ComboBox30.DataSource = TBANKA18
        ComboBox30.Text = ""
        ComboBox31.Items.Clear()
        ComboBox31.ValueMember = "a_id"
        ComboBox31.DisplayMember = "a_adi"
        ComboBox31.DataSource = TBANKA19
        ComboBox31.Text = ""


        ' Twenty-six port names, COM0 to COM25, are listed whether or not such ports exist on the
        ' machine; index 0 selects "COM0".
        ComboBox8.Items.Clear()
        ComboBox8.Items.Add("COM0")
        ComboBox8.Items.Add("COM1")
        ComboBox8.Items.Add("COM2")
        ComboBox8.Items.Add("COM3")
        ComboBox8.Items.Add("COM4")
        ComboBox8.Items.Add("COM5")
        ComboBox8.Items.Add("COM6")
        ComboBox8.Items.Add("COM7")
        ComboBox8.Items.Add("COM8")
        ComboBox8.Items.Add("COM9")
        ComboBox8.Items.Add("COM10")
        ComboBox8.Items.Add("COM11")
        ComboBox8.Items.Add("COM12")
        ComboBox8.Items.Add("COM13")
        ComboBox8.Items.Add("COM14")
        ComboBox8.Items.Add("COM15")
        ComboBox8.Items.Add("COM16")
        ComboBox8.Items.Add("COM17")
        ComboBox8.Items.Add("COM18")
        ComboBox8.Items.Add("COM19")
        ComboBox8.Items.Add("COM20")
        ComboBox8.Items.Add("COM21")
        ComboBox8.Items.Add("COM22")
        ComboBox8.Items.Add("COM23")
        ComboBox8.Items.Add("COM24")
        ComboBox8.Items.Add("COM25")
        ComboBox8.SelectedIndex = 0

        ' The leading number is part of each item's text, so any code that reads the choice gets
        ' the whole string; index 0 selects the first entry.
        ComboBox20.Items.Add("0  Kart Satış fiyatı")
        ComboBox20.Items.Add("16 Özel Fiyat 1")
        ComboBox20.Items.Add("17 Özel Fiyat 2")
        ComboBox20.Items.Add("18 Özel Fiyat 3")
        ComboBox20.Items.Add("19 Özel Fiyat 4")
        ComboBox20.Items.Add("20 Özel Fiyat 5")
        ComboBox20.Items.Add("21 Özel Fiyat 6")
        ComboBox20.SelectedIndex = 0

        ' Index 0 makes "HAYIR" the default of this two-way choice.
        ComboBox21.Items.Add("HAYIR")
        ComboBox21.Items.Add("EVET")
        ComboBox21.SelectedIndex = 0

        ComboBox1.Focus()
        ' Grid1_Yukle must run before the next line: Item("bos", 0) needs the grid to have a "bos"
        ' column and at least one row, and otherwise throws.
        Grid1_Yukle()
        ' The cell is kept in H_Hucre as well as made current, so the form holds a reference to
        ' the grid's first-row "bos" cell.
        H_Hucre = TGrid1.DGV.Item("bos", 0)
        TGrid1.DGV.CurrentCell = H_Hucre

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The form is hidden, not closed, so it stays alive with its loaded lists and can be shown
        ' again without Load running a second time.
        Me.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' L_KKON carries the record mode: Tag "0" with green "YENİ KAYIT" marks a new record, as
        ' opposed to editing an existing one.
        L_KKON.Tag = "0"
        L_KKON.Text = "YENİ KAYIT"
        L_KKON.ForeColor = Color.Green
        ' The flag is "1" only during the switch to the edit tab and is set back to "0" at once.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"
        ' TEMIZLE runs after the tab switch, and Button9 is then enabled for the new record before
        ' focus moves to the first text box.
        TEMIZLE()
        Button9.Enabled = True
        TextBox1.Focus()

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Enter is matched as a typed character, carriage return, and marking it handled stops the
        ' combo box's default processing of the key.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            ComboBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The second step of the Enter chain: from the warehouse filter, focus moves to Button1.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            Button1.Focus()
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' The switch back to the list tab uses the same Tag "1" to "0" bracket as Button2.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"
        ' PerformClick raises Button1's Click handlers as a user click would, and runs only after
        ' the tab is back on index 0; focus then returns to the first filter box.
        Button1.PerformClick()
        ComboBox1.Focus()
    End Sub

End Class
