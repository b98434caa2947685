Imports System.Windows.Forms
Imports System.Drawing
Imports FastReport
Imports Microsoft.VisualBasic.FileIO
Imports eyaz

''' <summary>
''' Cash-register movement screen built on four grids. Button4 fills DGV1 with devices that match
''' the filter combos, and Button5 and Button7 add and remove devices in DGV2. Button1 turns DGV2
''' into per-device sums in DGV3 over the date range. Moving the current cell in DGV3 loads that
''' device's grouped item movements into DGV4. Button2 deletes the chosen devices' records in the
''' range and then recomputes. The grids pass data only through the column names set up in Load.
''' </summary>
Public Class Kasa_Hareket
    ''' <summary>
    ''' Runs once when the form loads. It prepares the two date boxes, defines the columns of all
    ''' four grids, and then fills the five filter combos. The column definitions must exist before
    ''' any button copies cells by name. Every combo ends on "Tümü", so a first Button4 click
    ''' without changes applies only the fixed a_id &lt;&gt; 0 and non-'Terazi' conditions.
    ''' </summary>
    Private Sub Kasa_Hareket_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As String = ""

        Dim TBL, TBL1, TBL2, TBL3, TBL4, TBL5 As DataTable
        TBL = New DataTable
        TBL1 = New DataTable
        TBL2 = New DataTable
        TBL3 = New DataTable
        TBL4 = New DataTable
        TBL5 = New DataTable

        ' Both date boxes get identical colours, the same numeric argument 10 and TTAR.TARIH, and
        ' each is handed the form itself through Me.
        TbTarih1.Yukle("TbTarih1", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih2.Yukle("TbTarih2", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)

        ' The two boxes name each other in both ENT_GIT and YUK_GIT, so following either link from
        ' one box always leads to the other.
        TbTarih1.ENT_GIT = TbTarih2
        TbTarih1.YUK_GIT = TbTarih2
        TbTarih2.ENT_GIT = TbTarih1
        TbTarih2.YUK_GIT = TbTarih1

        ' DGV1 columns are defined by index 0 to 13. The name passed with each one is what Button5
        ' reads when copying a selected device. The four id columns (a_id, a_chztur, a_magaza,
        ' a_depo) get width 0 but still carry their values.
        Dim IZGDUZEN As New EYAZ.IZGARA2
        Dim IZGDUZEN_FONT As New Font("Arial", 9, FontStyle.Regular)
        ' Button5 and Button1 read and write cells by the names given here. They must stay the
        ' same as the SELECT aliases in Button4 and the names used in the Item calls.
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 4, "Cihaz Türü", "cturad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 6, "Şube Adı", "mazad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 8, "Depo Adı", "depoad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 9, "Port Nosu", "a_port", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 10, "Port Hızı", "a_hiz", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 11, "Fiş/Fatura Limit", "a_limtut", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 12, "Komut Dosyası", "a_cklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)
        IZGDUZEN.Kolon_Ekle(DGV1, "T", 13, "Veri  Dosya Klasörü", "a_vklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN_FONT)

        ' DGV2 repeats DGV1's fourteen names and indexes exactly, because Button5 copies each cell
        ' across by name. A name present in DGV1 but missing here would make that copy fail.
        Dim IZGDUZEN1 As New EYAZ.IZGARA2
        Dim IZGDUZEN1_FONT As New Font("Arial", 9, FontStyle.Regular)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 4, "Cihaz Türü", "cturad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 6, "Şube Adı", "mazad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 8, "Depo Adı", "depoad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 9, "Port Nosu", "a_port", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 10, "Port Hızı", "a_hiz", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 11, "Fiş/Fatura Limit", "a_limtut", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 12, "Komut Dosyası", "a_cklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)
        IZGDUZEN1.Kolon_Ekle(DGV2, "T", 13, "Veri  Dosya Klasörü", "a_vklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN1_FONT)

        ' DGV3 reuses the first nine names of DGV2, a_id through depoad, because Button1 copies
        ' those by name. Port, speed, limit and folder columns are not carried into DGV3; ten
        ' amount columns take their place.
        Dim IZGDUZEN3 As New EYAZ.IZGARA2
        Dim IZGDUZEN3_FONT As New Font("Arial", 9, FontStyle.Regular)
        ' DGV3 columns are NotSortable so the user cannot move the totals row away from the last
        ' position that Button1 writes to.
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 4, "Cihaz Türü", "cturad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 6, "Şube Adı", "mazad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 8, "Depo Adı", "depoad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        ' SAT through IADE are filled by Button1, not from any bound table.
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 9, "Satış Tutar", "SAT", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 10, "Satış İptal", "IPT", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 11, "Gider Pusulası", "GAL", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 12, "Nakit Tutar", "NAK", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 13, "Kredi(1) Tutar", "KRD1", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 14, "Kredi(2) Tutar", "KRD2", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 15, "Kredi(3) Tutar", "KRD3", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 16, "Kredi(4) Tutar", "KRD4", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 17, "Kredi(5) Tutar", "KRD5", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)
        IZGDUZEN3.Kolon_Ekle(DGV3, "T", 18, "Satış İade Tutar", "IADE", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, IZGDUZEN3_FONT)

        ' DGV4 is only ever filled by binding a query result in DGV3_CurrentCellChanged, never row
        ' by row, so these eight names decide which query columns show and in what order.
        Dim IZGDUZEN4 As New EYAZ.IZGARA2
        Dim IZGDUZEN4_FONT As New Font("Arial", 9, FontStyle.Regular)
        ' The names here must match the aliases in the DGV3_CurrentCellChanged query, which is
        ' bound directly to DGV4.
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 0, "Cihaz Id", "a_cihaz", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 1, "Stok Barkodu", "a_sbar", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 2, "Miktar Toplamı", "Miktar", 150, "", "##,###.###", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 3, "Tutar Toplamı", "Tutar", 150, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 4, "Stok Id", "a_id", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 5, "Stok Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 6, "Stok Adı", "a_adi", 250, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)
        IZGDUZEN4.Kolon_Ekle(DGV4, "T", 7, "Tür", "a_tur", 50, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, IZGDUZEN4_FONT)

        ' ComboBox1 lists device type groups: "Tümü" first, then each distinct a_tur from
        ' tbl_sys_cihaztur in whatever order the query returns them, since no ORDER BY is given.
        SQL = ""
        SQL = "Select a_tur"
        SQL = SQL & " FROM tbl_sys_cihaztur"
        ' GROUP BY yields one entry per distinct type group, which Button4 compares against
        ' tbl_sys_cihaztur.a_tur.
        SQL = SQL & " GROUP BY a_tur"
        TBL = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Tümü")
        ' An empty result leaves "Tümü" as the only entry, and Button4 then always takes its
        ' non-'Terazi' branch.
        For dongu As Integer = 0 To TBL.Rows.Count - 1
            ComboBox1.Items.Add(EYAZ.NULA(TBL, dongu, "a_tur"))
        Next
        ' Index 0 is "Tümü", which Button4 treats as no group filter apart from excluding
        ' 'Terazi'.
        ComboBox1.SelectedIndex = 0

        ' ComboBox2 lists individual device types ordered by a_id. It shows a_adi and hands a_id
        ' back through SelectedValue, which Button4 passes through Val.
        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM tbl_sys_cihaztur "
        SQL = SQL & " ORDER BY a_id"
        TBL2 = EYAZ.SQL_TABLO(SQL, "chz", False, False, False)
        ' The "Tümü" row with id 0 is added after the query, so it sits last in the list. Setting
        ' Text selects it.
        TBL2.Rows.Add(New Object() {0, "Tümü"})
        ComboBox2.Items.Clear()
        ' Items.Clear runs before DataSource is set, because a ComboBox bound to a data source
        ' does not allow its Items to be changed. ValueMember and DisplayMember are also set
        ' before binding.
        ComboBox2.ValueMember = "a_id"
        ComboBox2.DisplayMember = "a_adi"
        ComboBox2.DataSource = TBL2
        ComboBox2.Text = "Tümü"

        ' Branch and warehouse tables are named by prefixing KUL.tfrm, while the type table is
        ' always the literal tbl_sys_cihaztur. Button4's joins follow the same split, so both
        ' places must agree on which tables take the prefix.
        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "sube"
        ' Ordered by name, so the appended "Tümü" row ends up after every branch name rather than
        ' in alphabetical position.
        SQL = SQL & " ORDER BY a_adi"
        TBL3 = EYAZ.SQL_TABLO(SQL, "sube", False, False, False)
        ' The same "Tümü" and id 0 row is appended for branches. Button4 checks the Text, not this
        ' id.
        TBL3.Rows.Add(New Object() {0, "Tümü"})
        ComboBox3.Items.Clear()
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.DataSource = TBL3
        ComboBox3.Text = "Tümü"

        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "ambar"
        SQL = SQL & " ORDER BY a_adi"
        ' Warehouses fill ComboBox4 exactly as branches fill ComboBox3, including the appended
        ' "Tümü" row with id 0, which Button4 again ignores in favour of the Text check.
        TBL4 = EYAZ.SQL_TABLO(SQL, "sube", False, False, False)
        TBL4.Rows.Add(New Object() {0, "Tümü"})
        ComboBox4.Items.Clear()
        ComboBox4.ValueMember = "a_id"
        ComboBox4.DisplayMember = "a_adi"
        ComboBox4.DataSource = TBL4
        ComboBox4.Text = "Tümü"

        ' These fixed texts must match the Case labels in DGV3_CurrentCellChanged character for
        ' character, Turkish letters included. A text other than "Tümü" that matches no Case adds
        ' no record-type filter at all.
        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("Tümü")
        ComboBox5.Items.Add("Satış")
        ComboBox5.Items.Add("İptal")
        ComboBox5.Items.Add("İade")
        ComboBox5.Items.Add("Gider Pusulası")
        ComboBox5.SelectedIndex = 0

        ' Both boxes start on TTAR.TARIH, so the default range covers that single day.
        TbTarih1.TextBox1.Text = TTAR.TARIH
        TbTarih2.TextBox1.Text = TTAR.TARIH

    End Sub
    ''' <summary>
    ''' Disposing the form closes it and discards everything in the four grids. Nothing is saved on
    ''' the way out.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        MyBase.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds DGV1 from the database on each click. The query joins devices to their type, branch
    ''' and warehouse names, then appends one AND condition for each combo not set to "Tümü". Only
    ''' ComboBox1's text enters the SQL as a quoted string, with any single quote doubled first.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SQL As String = ""
        Dim TBL As New DataTable
        Dim OK As Integer = 0

        SQL = ""
        SQL = "SELECT "
        ' The aliases cturad, mazad and depoad are needed because the type, branch and warehouse
        ' tables each have a column called a_adi. The aliases give the three names the distinct
        ' column names DGV1 and DGV2 expect.
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_id, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_kod, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_adi, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_chztur, "
        SQL &= " tbl_sys_cihaztur.a_adi AS cturad, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_magaza, "
        SQL &= " " & KUL.tfrm & "sube.a_adi AS mazad, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_depo, "
        SQL &= " " & KUL.tfrm & "ambar.a_adi AS depoad, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_port, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_hiz, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_limtut, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_cklas, "
        SQL &= " " & KUL.tfrm & "sys_cihaz.a_vklas "
        SQL &= " FROM " & KUL.tfrm & "sys_cihaz INNER JOIN"
        SQL &= " tbl_sys_cihaztur ON " & KUL.tfrm & "sys_cihaz.a_chztur = tbl_sys_cihaztur.a_id INNER JOIN"
        SQL &= " " & KUL.tfrm & "sube ON " & KUL.tfrm & "sys_cihaz.a_magaza = " & KUL.tfrm & "sube.a_id INNER JOIN"
        SQL &= " " & KUL.tfrm & "ambar ON " & KUL.tfrm & "sys_cihaz.a_depo = " & KUL.tfrm & "ambar.a_id"
        ' Opening the WHERE clause with this condition lets every optional filter below be
        ' appended with a leading AND, whichever of them apply.
        SQL &= " WHERE (" & KUL.tfrm & "sys_cihaz.a_id <> 0 ) "
        ' With "Tümü" the type filter still drops devices whose type group is 'Terazi'. The INNER
        ' JOINs also drop devices with no matching type, branch or warehouse row.
        If ComboBox1.Text <> "Tümü" Then SQL &= " AND (tbl_sys_cihaztur.a_tur = '" & Replace(ComboBox1.Text, "'", "''") & "' ) " Else SQL &= " AND (tbl_sys_cihaztur.a_tur <> 'Terazi' ) "
        ' Filters are skipped by comparing the displayed Text with "Tümü", not by the id 0 row
        ' that Load appends.
        If ComboBox2.Text <> "Tümü" Then SQL &= " AND (tbl_sys_cihaztur.a_id = " & Val(ComboBox2.SelectedValue) & " ) "
        ' When Text is not "Tümü", SelectedValue is the chosen row's a_id, and Val turns it into a
        ' number written straight into the SQL. For example, branch id 7 adds "AND
        ' (…sys_cihaz.a_magaza = 7 )".
        If ComboBox3.Text <> "Tümü" Then SQL &= " AND (" & KUL.tfrm & "sys_cihaz.a_magaza = " & Val(ComboBox3.SelectedValue) & " ) "
        If ComboBox4.Text <> "Tümü" Then SQL &= " AND (" & KUL.tfrm & "sys_cihaz.a_depo = " & Val(ComboBox4.SelectedValue) & " ) "
        TBL = EYAZ.SQL_TABLO(SQL, "VERI", False, False, False)
        ' Assigning a new table replaces DGV1's rows. DGV2 is not touched here, so re-filtering
        ' keeps the devices already chosen.
        DGV1.DataSource = TBL

    End Sub
    ''' <summary>
    ''' Appends every selected DGV1 row to DGV2 unless a row with the same a_id is already there.
    ''' For example, if DGV2 holds ids 3 and 5 and DGV1 rows with ids 3, 4 and 5 are selected, only
    ''' id 4 is added.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim LNG1, LNG2 As Integer
        LNG1 = 0
        LNG2 = 0
        Dim LNGT As Integer = 0
        Dim OK As Boolean = False

        ' Rows are scanned in grid order and tested for Selected, rather than walking
        ' SelectedRows, so devices are added in DGV1's display order.
        For LNG1 = 0 To DGV1.Rows.Count - 1
            If DGV1.Rows(LNG1).Selected = True Then
                ' OK is reset for each selected row, so a duplicate found for one device does not
                ' stop the next device from being added.
                OK = False
                For LNG2 = 0 To DGV2.Rows.Count - 1
                    ' Devices are matched by a_id, so adding the same device twice leaves only one
                    ' row in DGV2.
                    If DGV2.Item("a_id", LNG2).Value = DGV1.Item("a_id", LNG1).Value Then
                        OK = True
                        Exit For
                    End If
                Next
                If OK = False Then
                    ' The new row is the last one, so Rows.Count - 1 addresses it for every column
                    ' copied below.
                    DGV2.Rows.Add()
                    DGV2.Item("a_id", DGV2.Rows.Count - 1).Value = DGV1.Item("a_id", LNG1).Value
                    DGV2.Item("a_kod", DGV2.Rows.Count - 1).Value = DGV1.Item("a_kod", LNG1).Value
                    DGV2.Item("a_adi", DGV2.Rows.Count - 1).Value = DGV1.Item("a_adi", LNG1).Value
                    DGV2.Item("a_chztur", DGV2.Rows.Count - 1).Value = DGV1.Item("a_chztur", LNG1).Value
                    DGV2.Item("cturad", DGV2.Rows.Count - 1).Value = DGV1.Item("cturad", LNG1).Value
                    DGV2.Item("a_magaza", DGV2.Rows.Count - 1).Value = DGV1.Item("a_magaza", LNG1).Value
                    DGV2.Item("mazad", DGV2.Rows.Count - 1).Value = DGV1.Item("mazad", LNG1).Value
                    DGV2.Item("a_depo", DGV2.Rows.Count - 1).Value = DGV1.Item("a_depo", LNG1).Value
                    DGV2.Item("depoad", DGV2.Rows.Count - 1).Value = DGV1.Item("depoad", LNG1).Value
                    DGV2.Item("a_port", DGV2.Rows.Count - 1).Value = DGV1.Item("a_port", LNG1).Value
                    DGV2.Item("a_hiz", DGV2.Rows.Count - 1).Value = DGV1.Item("a_hiz", LNG1).Value
                    DGV2.Item("a_limtut", DGV2.Rows.Count - 1).Value = DGV1.Item("a_limtut", LNG1).Value
                    DGV2.Item("a_cklas", DGV2.Rows.Count - 1).Value = DGV1.Item("a_cklas", LNG1).Value
                    DGV2.Item("a_vklas", DGV2.Rows.Count - 1).Value = DGV1.Item("a_vklas", LNG1).Value
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Removes every highlighted row from DGV2. DGV3 is left as it was, so removed devices keep
    ''' their sums there until Button1 runs again.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim LNG1, SECSAY As Integer
        LNG1 = 0
        ' With no rows selected the count is 0 and the loop body never runs.
        SECSAY = DGV2.SelectedRows.Count
        ' The selection count is taken once up front. Each Remove shrinks SelectedRows, so index 0
        ' is always the next selected row.
        Do Until SECSAY = 0
            Dim SEC As System.Windows.Forms.DataGridViewRow
            SEC = DGV2.SelectedRows(0)
            DGV2.Rows.Remove(SEC)
            SECSAY -= 1
        Loop

    End Sub

    ''' <summary>
    ''' Builds the per-device summary in DGV3. It copies DGV2's devices, appends a totals row, and
    ''' runs ten SUM queries per device over the date range. Each result goes into the device's row
    ''' and into a running variable, and those variables are finally written into the totals row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL As String
        SQL = ""
        Dim TBLA As New DataTable
        ' There is one running sum per amount column. ISAT is the one that feeds the IADE column.
        Dim SAT As Double = 0
        Dim IPT As Double = 0
        Dim NAK As Double = 0
        Dim GAL As Double = 0
        Dim KRD1 As Double = 0
        Dim KRD2 As Double = 0
        Dim KRD3 As Double = 0
        Dim KRD4 As Double = 0
        Dim KRD5 As Double = 0
        Dim ISAT As Double = 0
        Dim LNG1, LNG2, OK As Integer
        LNG1 = 0
        LNG2 = 0
        OK = 0
        Dim ARAMALI As Boolean = False

        ' DGV3 is rebuilt from DGV2 on every run, in the same row order. With DGV2 empty, only the
        ' totals row is added and every sum stays 0.
        DGV3.Rows.Clear()
        For LNG1 = 0 To DGV2.Rows.Count - 1
            DGV3.Rows.Add()
            DGV3.Item("a_id", DGV3.Rows.Count - 1).Value = DGV2.Item("a_id", LNG1).Value
            DGV3.Item("a_kod", DGV3.Rows.Count - 1).Value = DGV2.Item("a_kod", LNG1).Value
            DGV3.Item("a_adi", DGV3.Rows.Count - 1).Value = DGV2.Item("a_adi", LNG1).Value
            DGV3.Item("a_chztur", DGV3.Rows.Count - 1).Value = DGV2.Item("a_chztur", LNG1).Value
            DGV3.Item("cturad", DGV3.Rows.Count - 1).Value = DGV2.Item("cturad", LNG1).Value
            DGV3.Item("a_magaza", DGV3.Rows.Count - 1).Value = DGV2.Item("a_magaza", LNG1).Value
            DGV3.Item("mazad", DGV3.Rows.Count - 1).Value = DGV2.Item("mazad", LNG1).Value
            DGV3.Item("a_depo", DGV3.Rows.Count - 1).Value = DGV2.Item("a_depo", LNG1).Value
            DGV3.Item("depoad", DGV3.Rows.Count - 1).Value = DGV2.Item("depoad", LNG1).Value
            ' Every amount cell starts at 0 and is overwritten by the queries in the next loop.
            DGV3.Item("SAT", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("GAL", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("IPT", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("NAK", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("KRD1", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("KRD2", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("KRD3", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("KRD4", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("KRD5", DGV3.Rows.Count - 1).Value = 0
            DGV3.Item("IADE", DGV3.Rows.Count - 1).Value = 0
        Next

        ' The totals row has to be added after every device row and stay last. The loop bound
        ' above and the writes after the loop both find it by that position. Its a_id is an empty
        ' string, not a number.
        DGV3.Rows.Add()
        DGV3.Item("a_id", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("a_kod", DGV3.Rows.Count - 1).Value = "Toplamlar"
        DGV3.Item("a_adi", DGV3.Rows.Count - 1).Value = "=========="
        DGV3.Item("a_chztur", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("cturad", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("a_magaza", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("mazad", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("a_depo", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("depoad", DGV3.Rows.Count - 1).Value = ""
        DGV3.Item("SAT", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("GAL", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("IPT", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("NAK", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("KRD1", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("KRD2", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("KRD3", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("KRD4", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("KRD5", DGV3.Rows.Count - 1).Value = 0
        DGV3.Item("IADE", DGV3.Rows.Count - 1).Value = 0

        ' Stops at Rows.Count - 2 so the totals row, always the last row, is never queried and
        ' keeps only the sums written after the loop.
        For LNG1 = 0 To DGV3.Rows.Count - 2

            ' Each block below follows the same pattern: build a query for this row's device id
            ' and the date range, read TOPLAM from row 0, write it to the cell and add it to the
            ' matching running sum.
            SQL = ""
            ' Sales come from sys_hrmas and skip fiş type 'IADE FAT'. Returns are summed
            ' separately from sys_hrsdet with a_tur 'ISAT' into the IADE column.
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrmas"
            SQL &= " WHERE "
            ' Each device costs ten queries, one per column, all with the same device and date
            ' filter.
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            ' Between includes both end dates. If TbTarih1 is later than TbTarih2, no row can
            ' match and every query for this device sums nothing.
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_fistur <> 'IADE FAT')"
            ' SUM over no matching rows still returns one row with TOPLAM NULL, so row 0 always
            ' exists in TBLA.
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            ' NULD is called twice on the same TBLA, once for the cell and once for SAT, so a
            ' device's cell and its share of the total come from the same value.
            DGV3.Item("SAT", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            SAT += EYAZ.NULD(TBLA, 0, "TOPLAM")

            ' Cancellations are read from the line-detail table sys_hrsdet with a_tur 'IPT', not
            ' from sys_hrmas. SAT is not reduced by them; the two are shown side by side.
            SQL = ""
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrsdet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur = 'IPT')"
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("IPT", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            IPT += EYAZ.NULD(TBLA, 0, "TOPLAM")

            ' Expense slips use the same table and filters as cancellations, with a_tur 'GAL'
            ' instead.
            SQL = ""
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrsdet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur = 'GAL')"
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("GAL", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            GAL += EYAZ.NULD(TBLA, 0, "TOPLAM")

            ' This result goes into the IADE cell but is added to ISAT. The totals row later
            ' writes ISAT under IADE.
            SQL = ""
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrsdet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur = 'ISAT')"
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("IADE", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            ISAT += EYAZ.NULD(TBLA, 0, "TOPLAM")

            '=====================================================================================================
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur = 'NAK')"
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("NAK", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            NAK += EYAZ.NULD(TBLA, 0, "TOPLAM")

            ' For example, a device with KRD rows of 50 under a_nkod '1' and 30 under a_nkod '3'
            ' in the range gets 50 in KRD1 and 30 in KRD3 from these queries.
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            ' Card payments are split by a_nkod compared as text, '1' to '5'. Rows with any other
            ' a_nkod, or a_tur other than NAK or KRD, appear in no column.
            SQL &= " (a_tur  = 'KRD') AND "
            SQL &= " (a_nkod = '1') "
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("KRD1", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            KRD1 += EYAZ.NULD(TBLA, 0, "TOPLAM")

            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur  = 'KRD') AND "
            SQL &= " (a_nkod = '2') "
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("KRD2", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            KRD2 += EYAZ.NULD(TBLA, 0, "TOPLAM")

            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur  = 'KRD') AND "
            SQL &= " (a_nkod = '3') "
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("KRD3", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            KRD3 += EYAZ.NULD(TBLA, 0, "TOPLAM")

            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur  = 'KRD') AND "
            SQL &= " (a_nkod = '4') "
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("KRD4", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            KRD4 += EYAZ.NULD(TBLA, 0, "TOPLAM")

            ' This fifth card query finishes the device's row. The running sums carry over
            ' unchanged to the next device in the loop.
            SQL = "SELECT SUM(a_tutar) AS TOPLAM"
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet"
            SQL &= " WHERE "
            SQL &= " (a_cihaz = " & EYAZ.NULN(DGV3, LNG1, "a_id") & ") AND "
            SQL &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            SQL &= " (a_tur  = 'KRD') AND "
            SQL &= " (a_nkod = '5') "
            TBLA = EYAZ.SQL_TABLO(SQL, "T", False, False, False)
            DGV3.Item("KRD5", LNG1).Value = EYAZ.NULD(TBLA, 0, "TOPLAM")
            KRD5 += EYAZ.NULD(TBLA, 0, "TOPLAM")

        Next
        ' Each total is the running sum of the per-device values. Example: devices with SAT 100,
        ' 250 and 0 give 350 here.
        DGV3.Item("SAT", DGV3.Rows.Count - 1).Value = SAT
        DGV3.Item("IPT", DGV3.Rows.Count - 1).Value = IPT
        DGV3.Item("GAL", DGV3.Rows.Count - 1).Value = GAL

        ' The payment totals are written into the same last row as the sales group above, found
        ' again by Rows.Count - 1.
        DGV3.Item("NAK", DGV3.Rows.Count - 1).Value = NAK
        DGV3.Item("KRD1", DGV3.Rows.Count - 1).Value = KRD1
        DGV3.Item("KRD2", DGV3.Rows.Count - 1).Value = KRD2
        DGV3.Item("KRD3", DGV3.Rows.Count - 1).Value = KRD3
        DGV3.Item("KRD4", DGV3.Rows.Count - 1).Value = KRD4
        DGV3.Item("KRD5", DGV3.Rows.Count - 1).Value = KRD5

        ' The totals row's IADE cell takes ISAT, the sum of every device's 'ISAT' return amounts.
        DGV3.Item("IADE", DGV3.Rows.Count - 1).Value = ISAT

    End Sub
    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        ' With FullRowSelect the double-clicked row is selected, so Button5 adds it along with any
        ' other selected rows.
        Button5.PerformClick()
    End Sub
    Private Sub DGV3_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV3.CellContentClick

    End Sub
    ''' <summary>
    ''' Fires whenever DGV3's current cell moves. It binds DGV4 to the current row's device
    ''' movements in sys_hrsdet within the date range, grouped by barcode, stock item and record
    ''' type. With the current-cell check in place, the detail always follows the row the user is
    ''' on.
    ''' </summary>
    Private Sub DGV3_CurrentCellChanged(sender As Object, e As EventArgs) Handles DGV3.CurrentCellChanged
        Dim SQL As String = ""
        Dim TBL3 As New DataTable

        ' CurrentCell is Nothing while DGV3 is cleared or empty, so reading RowIndex throws. The
        ' Catch then clears DGV4.
        Try
            SQL = ""
            ' H is the line-detail table and S the stock table. Miktar and Tutar are the summed
            ' quantity and amount that DGV4's columns of those names bind to.
            SQL = "SELECT "
            SQL &= " H.a_cihaz, "
            SQL &= " H.a_sbar, "
            SQL &= " SUM(H.a_miktar) AS Miktar, "
            SQL &= " SUM(H.a_tutar) AS Tutar, "
            SQL &= " S.a_id, "
            SQL &= " S.a_kod, "
            SQL &= " S.a_adi, "
            SQL &= " H.a_tur "
            ' The LEFT join keeps movements whose barcode matches no stock row; those rows show
            ' empty stock columns. If two stock rows share a barcode, each movement joins twice
            ' and Miktar and Tutar come out doubled.
            SQL &= " FROM " & KUL.tfrm & "sys_hrsdet AS H LEFT OUTER JOIN"
            SQL &= " " & KUL.tfrm & "stok AS S ON H.a_sbar = S.a_barkod"
            ' The dates come from the same TarihUk values as Button1. DGV4 picks up changed dates
            ' on the next cell move, while DGV3 keeps its old sums until Button1 runs again.
            SQL &= " WHERE(H.a_tarih Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "')"
            ' Grouping on H.a_tur as well splits one item by record type. For example, a barcode
            ' sold three times and cancelled once by the device gives two DGV4 rows, one 'SAT' and
            ' one 'IPT', each with its own sums.
            SQL &= " GROUP BY H.a_cihaz, H.a_sbar, S.a_id, S.a_kod, S.a_adi, H.a_tur"
            ' The HAVING filter works because a_cihaz is one of the GROUP BY columns. On the
            ' totals row a_id is "", so Val gives 0. That asks for device 0, which Button4 never
            ' lists because it filters on a_id <> 0.
            SQL &= " HAVING(H.a_cihaz = " & Val(DGV3.Item("a_id", DGV3.CurrentCell.RowIndex).Value) & ")"
            ' ComboBox5 is read only here. A new record-type choice takes effect on the next
            ' current-cell change in DGV3. "Tümü" adds no a_tur filter.
            If ComboBox5.Text <> "Tümü" Then
                ' Each Case appends one more condition to the HAVING clause. This is valid because
                ' H.a_tur is also one of the grouped columns.
                Select Case ComboBox5.Text
                    Case "Satış"
                        SQL &= " AND (H.a_tur = 'SAT')"

                    Case "İptal"
                        SQL &= " AND (H.a_tur = 'IPT')"

                    Case "İade"
                        SQL &= " AND (H.a_tur = 'ISAT')"

                    Case "Gider Pusulası"
                        SQL &= " AND (H.a_tur = 'GAL')"

                End Select
            End If

            TBL3 = EYAZ.SQL_TABLO(SQL, "T", False, False, False)

            ' Binding the new table replaces whatever DGV4 showed for the previous row.
            DGV4.DataSource = TBL3
        Catch ex As Exception
            ' Clearing DGV4 when the query fails keeps it from still showing the previous device's
            ' rows.
            DGV4.DataSource = Nothing
            ' The message appears only when a current cell exists. The case with no current cell
            ' is the expected one during clearing and stays silent.
            If DGV3.CurrentCell IsNot Nothing Then EYAZ.MKUTU(ex.Message, "T", "Uyarı")

        End Try

    End Sub
    ''' <summary>
    ''' After one confirmation for the whole batch, removes the rows of every device in DGV2 from
    ''' sys_hrmas, sys_hrsdet and sys_hrndet dated within the range, then recomputes DGV3.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim SQL = "", SAY, CDS As Integer
        SAY = 0
        CDS = 0

        ' Only EYAZ.XL_Hayir cancels. Any other answer goes on to delete. With DGV2 empty the
        ' prompt still shows, but nothing is deleted.
        If (EYAZ.MKUTU("Seçilen Cihazların verilen Tarih arasındaki tüm kayıtları silinecektir.", "HE", "Uyarı")) = EYAZ.XL_Hayir Then
            ' Focus returns to the first date box, so the range can be corrected before trying
            ' again.
            TbTarih1.Focus()
            Exit Sub
        End If

        ' Deletes for every device listed in DGV2, whether or not its row is highlighted. For each
        ' device it removes rows from three tables within the inclusive date range.
        For SAY = 0 To DGV2.Rows.Count - 1
            ' CDS holds the device id as a number and is written straight into each of the three
            ' WHERE clauses below.
            CDS = EYAZ.NULN(DGV2, SAY, "a_id")
            '============================================================
            SQL = "DELETE "
            SQL &= " FROM " & KUL.tfrm & "sys_hrmas "
            SQL &= " WHERE "
            SQL &= " a_cihaz = " & CDS & " AND "
            SQL &= " a_tarih Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "'"
            EYAZ.SQL_KOS(SQL, False)
            '=========================================================
            SQL = "DELETE "
            SQL &= " FROM " & KUL.tfrm & "sys_hrsdet "
            SQL &= " WHERE "
            SQL &= " a_cihaz = " & CDS & " AND "
            SQL &= " a_tarih Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "'"
            EYAZ.SQL_KOS(SQL, False)
            '=========================================================
            SQL = "DELETE "
            SQL &= " FROM " & KUL.tfrm & "sys_hrndet "
            SQL &= " WHERE "
            SQL &= " a_cihaz = " & CDS & " AND "
            SQL &= " a_tarih Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "'"
            EYAZ.SQL_KOS(SQL, False)
            '=========================================================

        Next

        ' Rebuilds DGV3 from DGV2 with the same dates, so the totals reflect the deleted records.
        Button1.PerformClick()

    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged

    End Sub
End Class
