' Drives a form that lists devices, reports their amount totals and item movements over a date
' range, and runs a per-day sequence of Entegre_Et_ routines for them. On load the filter combo
' boxes are filled from lookup tables. Button4 queries devices into DGV1, and Button5 or a
' double-click copies the selected rows into DGV2, which is the working device list for everything
' after. Button1 turns DGV2 into DGV3 rows of per-device totals with a closing totals row. Moving
' the current cell in DGV3 shows that device's grouped movements in DGV4. Button2 walks every day
' and every DGV2 device, gathering the text each run leaves in Bilinmeyen into TextBox1.
Imports eyaz.eyazdll4

''' <summary>
''' The form keeps no fields of its own; state lives in its controls. DGV2 carries the chosen
''' devices between the listing, totals and Entegre steps, and the two date boxes bound every
''' date-filtered query.
''' </summary>
Public Class Kasa_Entegre
    ''' <summary>
    ''' Sets up the date boxes, the columns of the four grids and the five filter combo boxes; none
    ''' of the report or Entegre buttons loads any data until the user acts.
    ''' </summary>
    Private Sub Kasa_Entegre_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sql As String = ""
        Dim tablo As New DataTable
        Dim tablo2 As New DataTable
        Dim tablo_cihaz_model As DataTable = New DataTable
        Dim tablo_cihaz_sube As DataTable = New DataTable
        Dim tablo_cihaz_depo As DataTable = New DataTable

        ' Both date boxes get the same colours, size and initial value, so the range starts as a
        ' single day.
        TbTarih1.Yukle("TbTarih1", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih2.Yukle("TbTarih2", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)

        ' Each date box's ENT_GIT and YUK_GIT point at the other box, so the two are linked in
        ' both directions.
        TbTarih1.ENT_GIT = TbTarih2
        TbTarih1.YUK_GIT = TbTarih2
        TbTarih2.ENT_GIT = TbTarih1
        TbTarih2.YUK_GIT = TbTarih1

        ' DGV1 columns are named after the aliases the Button4 query returns (cturad, mazad,
        ' depoad and the sys_cihaz fields), and Button5 later reads cells by these same names.
        Dim DGVX As New IZGARA2
        Dim FONT1 As New Font("Arial", 9, FontStyle.Regular)
        DGVX.Kolon_Ekle(DGV1, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 4, "Cihaz Türü", "cturad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 6, "Şube Adı", "mazad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 8, "Depo Adı", "depoad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 9, "Port Nosu", "a_port", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 10, "Port Hızı", "a_hiz", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 11, "Fiş/Fatura Limit", "a_limtut", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 12, "Komut Dosyası", "a_cklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)
        DGVX.Kolon_Ekle(DGV1, "T", 13, "Veri  Dosya Klasörü", "a_vklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT1)

        ' DGV2 repeats DGV1's fourteen column names exactly, because Button5 copies values cell by
        ' cell by name and Button1 reads the first nine of them back.
        Dim DGVX1 As New IZGARA2
        Dim FONT2 As New Font("Arial", 9, FontStyle.Regular)
        DGVX1.Kolon_Ekle(DGV2, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 4, "Cihaz Türü", "cturad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 6, "Şube Adı", "mazad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 8, "Depo Adı", "depoad", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 9, "Port Nosu", "a_port", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 10, "Port Hızı", "a_hiz", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 11, "Fiş/Fatura Limit", "a_limtut", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 12, "Komut Dosyası", "a_cklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)
        DGVX1.Kolon_Ekle(DGV2, "T", 13, "Veri  Dosya Klasörü", "a_vklas", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT2)

        ' DGV3's first nine columns share their names with DGV2 so Button1 can copy by name.
        ' Sorting is off on every column, so the totals row Button1 appends stays last.
        Dim DGVX2 As New IZGARA2
        Dim FONT3 As New Font("Arial", 9, FontStyle.Regular)
        DGVX2.Kolon_Ekle(DGV3, "T", 0, "Cihaz Id", "a_id", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 1, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 2, "Cihaz Adı", "a_adi", 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 3, "Cihaz TürId", "a_chztur", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 4, "Cihaz Türü", "cturad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 5, "Şube Id", "a_magaza", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 6, "Şube Adı", "mazad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 7, "Depo Id", "a_depo", 0, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 8, "Depo Adı", "depoad", 10, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        ' The ten amount columns that follow are filled only by Button1's SUM queries; the names
        ' SAT, IPT, GAL, NAK, KRD1 to KRD5 and IADE are what it writes to.
        DGVX2.Kolon_Ekle(DGV3, "T", 9, "Satış Tutar", "SAT", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 10, "Satış İptal", "IPT", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 11, "Gider Pusulası", "GAL", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 12, "Nakit Tutar", "NAK", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 13, "Kredi(1) Tutar", "KRD1", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 14, "Kredi(2) Tutar", "KRD2", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 15, "Kredi(3) Tutar", "KRD3", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 16, "Kredi(4) Tutar", "KRD4", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 17, "Kredi(5) Tutar", "KRD5", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)
        DGVX2.Kolon_Ekle(DGV3, "T", 18, "Satış İade Tutar", "IADE", 90, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.NotSortable, FONT3)


        ' DGV4 column names match the aliases of the movement query in DGV3_CurrentCellChanged
        ' (a_cihaz, a_sbar, Miktar, Tutar, Indirim, Nettut and the stock fields), since that
        ' query's table becomes its DataSource.
        Dim DGVX3 As New IZGARA2
        Dim FONT4 As New Font("Arial", 9, FontStyle.Regular)
        DGVX3.Kolon_Ekle(DGV4, "T", 0, "Cihaz Id", "a_cihaz", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 1, "Stok Barkodu", "a_sbar", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 2, "Miktar Toplamı", "Miktar", 150, "", "##,###.###", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 3, "Tutar Toplamı", "Tutar", 150, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 4, "Stok Id", "a_id", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 5, "Stok Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 6, "Stok Adı", "a_adi", 250, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 7, "Tür", "a_tur", 50, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 8, "İndirim Toplamı", "Indirim", 150, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)
        DGVX3.Kolon_Ekle(DGV4, "T", 9, "Net Toplamı", "Nettut", 150, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT4)


        sql = ""


        ' GROUP BY on a_tur alone yields one row per distinct device type, so each type appears
        ' once in ComboBox1.
        sql = "Select a_tur"
        sql &= " FROM tbl_sys_cihaztur"
        sql &= " GROUP BY a_tur"

        tablo = SQL_TABLO(sql, "T", False, False, False)

        ComboBox1.Items.Clear()
        ' "Tümü" is added first and selected, so the unfiltered choice is the default. Button4
        ' compares against this exact text.
        ComboBox1.Items.Add("Tümü")

        For I = 0 To tablo.Rows.Count - 1
            ComboBox1.Items.Add(NULA(tablo, I, "a_tur"))
        Next

        ComboBox1.SelectedIndex = 0


        ' ComboBox2 is bound to a table rather than filled item by item, so SelectedValue returns
        ' the a_id that Button4 puts into its filter.
        sql = "SELECT a_id, a_adi"
        sql &= " FROM tbl_sys_cihaztur "
        sql &= " ORDER BY a_id"

        tablo_cihaz_model = SQL_TABLO(sql, "chz", False, False, False)
        ' The "Tümü" row with id 0 is appended after the ordered query result, so it is listed
        ' last. Setting Text then selects it. Button4 tests the text, not the id, so the 0 never
        ' reaches a filter.
        tablo_cihaz_model.Rows.Add(0, "Tümü")
        ComboBox2.Items.Clear()
        ComboBox2.ValueMember = "a_id"
        ComboBox2.DisplayMember = "a_adi"
        ComboBox2.DataSource = tablo_cihaz_model
        ComboBox2.Text = "Tümü"

        sql = "SELECT a_id, a_adi"
        ' The table name is built by putting the KUL.tfrm prefix in front of "sube", the same way
        ' Button4 names this table in its join.
        sql &= " FROM " & KUL.tfrm & "sube"
        sql &= " ORDER BY a_adi"

        tablo_cihaz_sube = SQL_TABLO(sql, "sube", False, False, False)
        tablo_cihaz_sube.Rows.Add(0, "Tümü")
        ComboBox3.Items.Clear()
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.DataSource = tablo_cihaz_sube
        ComboBox3.Text = "Tümü"

        sql = "SELECT a_id, a_adi"
        sql &= " FROM " & KUL.tfrm & "ambar"
        sql &= " ORDER BY a_adi"

        ' The depot list is built the same way as the branch list, from the prefixed "ambar"
        ' table, with its own "Tümü" row appended last.
        tablo_cihaz_depo = SQL_TABLO(sql, "sube", False, False, False)
        tablo_cihaz_depo.Rows.Add(0, "Tümü")
        ComboBox4.Items.Clear()
        ComboBox4.ValueMember = "a_id"
        ComboBox4.DisplayMember = "a_adi"
        ComboBox4.DataSource = tablo_cihaz_depo
        ComboBox4.Text = "Tümü"


        ' These four texts must stay identical to the Case labels in DGV3_CurrentCellChanged,
        ' which map them to the a_tur codes SAT, IPT, ISAT and GAL; any other text adds no type
        ' filter.
        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("Tümü")
        ComboBox5.Items.Add("Satış")
        ComboBox5.Items.Add("İptal")
        ComboBox5.Items.Add("İade")
        ComboBox5.Items.Add("Gider Pusulası")
        ComboBox5.SelectedIndex = 0

        ' Both boxes receive the same value, so by default every query covers a single day.
        TbTarih1.TextBox1.Text = TTAR.TARIH
        TbTarih2.TextBox1.Text = TTAR.TARIH

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Disposing the form closes it and releases its controls.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Lists devices with their type, branch and depot names into DGV1, narrowed by whichever of
    ''' ComboBox1 to ComboBox4 is not on "Tümü".
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim sql As String = ""
        Dim tablo As New DataTable
        Dim sayi As Integer = 0

        sql = ""
        sql = "SELECT "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_id, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_kod, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_adi, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_chztur, "
        sql &= " tbl_sys_cihaztur.a_adi AS cturad, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_magaza, "
        sql &= " " & KUL.tfrm & "sube.a_adi AS mazad, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_depo, "
        sql &= " " & KUL.tfrm & "ambar.a_adi AS depoad, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_port, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_hiz, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_limtut, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_cklas, "
        sql &= " " & KUL.tfrm & "sys_cihaz.a_vklas "
        ' All three joins are INNER, so a device whose type, branch or depot id has no matching
        ' row is left out of the list.
        sql &= " FROM " & KUL.tfrm & "sys_cihaz INNER JOIN"
        sql &= " tbl_sys_cihaztur ON " & KUL.tfrm & "sys_cihaz.a_chztur = tbl_sys_cihaztur.a_id INNER JOIN"
        sql &= " " & KUL.tfrm & "sube ON " & KUL.tfrm & "sys_cihaz.a_magaza = " & KUL.tfrm & "sube.a_id INNER JOIN"
        sql &= " " & KUL.tfrm & "ambar ON " & KUL.tfrm & "sys_cihaz.a_depo = " & KUL.tfrm & "ambar.a_id"
        sql &= " WHERE (" & KUL.tfrm & "sys_cihaz.a_id <> 0 ) " 'Her kriter için bu şart olacak! Selecet içinde sadece where ile çağrılacak
        ' When a type is chosen only that type is shown; with "Tümü" every type except 'Terazi' is
        ' shown, so the unfiltered list is never the full table.
        If ComboBox1.Text <> "Tümü" Then
            ' Single quotes in the combo text are doubled so the value stays inside its SQL string
            ' literal.
            sql &= " AND (tbl_sys_cihaztur.a_tur = '" & Replace(ComboBox1.Text, "'", "''") & "' ) "
        Else
            sql &= " AND (tbl_sys_cihaztur.a_tur <> 'Terazi' ) "

        End If

        ' Val turns the bound SelectedValue into a number for the id comparison. These three
        ' filters apply only when the visible text differs from "Tümü".
        If ComboBox2.Text <> "Tümü" Then
            sql &= " AND (tbl_sys_cihaztur.a_id = " & Val(ComboBox2.SelectedValue) & " ) "
        End If
        If ComboBox3.Text <> "Tümü" Then
            sql &= " AND (" & KUL.tfrm & "sys_cihaz.a_magaza = " & Val(ComboBox3.SelectedValue) & " ) "
        End If
        If ComboBox4.Text <> "Tümü" Then
            sql &= " AND (" & KUL.tfrm & "sys_cihaz.a_depo = " & Val(ComboBox4.SelectedValue) & " ) "
        End If

        tablo = SQL_TABLO(sql, "VERI", False, False, False)

        ' DGV1 is rebound to the new result on each click, replacing the previous list.
        DGV1.DataSource = tablo

    End Sub

    ''' <summary>
    ''' Copies every selected DGV1 row into DGV2 unless DGV2 already has a row with the same a_id,
    ''' so clicking repeatedly never duplicates a device. Rows are added one at a time, so DGV2 is
    ''' filled directly rather than through a DataSource.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0

        Dim kayit_var As Boolean = False


        For I = 0 To DGV1.Rows.Count - 1
            If DGV1.Rows(I).Selected = True Then
                kayit_var = False
                For J = 0 To DGV2.Rows.Count - 1
                    ' Linear search over DGV2 for each selected row. For example, with devices 3
                    ' and 5 already listed and 5 and 7 selected, only 7 is added.
                    If DGV2.Item("a_id", J).Value = DGV1.Item("a_id", I).Value Then
                        kayit_var = True
                        Exit For
                    End If
                Next
                ' The new row is always the last one, so every value is written at index
                ' Rows.Count - 1 right after Rows.Add.
                If kayit_var = False Then
                    DGV2.Rows.Add()
                    DGV2.Item("a_id", DGV2.Rows.Count - 1).Value = DGV1.Item("a_id", I).Value
                    DGV2.Item("a_kod", DGV2.Rows.Count - 1).Value = DGV1.Item("a_kod", I).Value
                    DGV2.Item("a_adi", DGV2.Rows.Count - 1).Value = DGV1.Item("a_adi", I).Value
                    DGV2.Item("a_chztur", DGV2.Rows.Count - 1).Value = DGV1.Item("a_chztur", I).Value
                    DGV2.Item("cturad", DGV2.Rows.Count - 1).Value = DGV1.Item("cturad", I).Value
                    DGV2.Item("a_magaza", DGV2.Rows.Count - 1).Value = DGV1.Item("a_magaza", I).Value
                    DGV2.Item("mazad", DGV2.Rows.Count - 1).Value = DGV1.Item("mazad", I).Value
                    DGV2.Item("a_depo", DGV2.Rows.Count - 1).Value = DGV1.Item("a_depo", I).Value


                    DGV2.Item("depoad", DGV2.Rows.Count - 1).Value = DGV1.Item("depoad", I).Value
                    DGV2.Item("a_port", DGV2.Rows.Count - 1).Value = DGV1.Item("a_port", I).Value
                    DGV2.Item("a_hiz", DGV2.Rows.Count - 1).Value = DGV1.Item("a_hiz", I).Value
                    DGV2.Item("a_limtut", DGV2.Rows.Count - 1).Value = DGV1.Item("a_limtut", I).Value
                    DGV2.Item("a_cklas", DGV2.Rows.Count - 1).Value = DGV1.Item("a_cklas", I).Value
                    DGV2.Item("a_vklas", DGV2.Rows.Count - 1).Value = DGV1.Item("a_vklas", I).Value
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes every selected row from DGV2, so the device drops out of later Button1 and Button2
    ''' runs.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim I As Integer = 0

        Dim Selection_Count As Integer = 0

        Selection_Count = DGV2.SelectedRows.Count
        ' The count is taken once before the loop. Each removal shrinks SelectedRows, so item 0 is
        ' always the next selected row. For example, three selected rows take three passes.
        While Selection_Count <> 0
            Dim row As DataGridViewRow = DGV2.SelectedRows.Item(0)
            DGV2.Rows.Remove(row)
            Selection_Count = Selection_Count - 1
        End While

    End Sub


    ''' <summary>
    ''' Rebuilds DGV3 from DGV2 with zeroed amounts plus a totals row, then fills each device's
    ''' amounts with one SUM query per column and accumulates the same values into the totals row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sql As String = ""
        Dim tablo As New DataTable

        Dim toptut As Double = 0
        Dim topiptut As Double = 0
        Dim topnaktut As Double = 0
        Dim topgaltut As Double = 0
        Dim topkrd1tut As Double = 0
        Dim topkrd2tut As Double = 0
        Dim topkrd3tut As Double = 0
        Dim topkrd4tut As Double = 0
        Dim topkrd5tut As Double = 0
        Dim topiadetut As Double = 0

        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim IE As Integer = 0
        Dim kayit_var As Boolean


        ' The masked empty text "__.__.____" and an empty string both count as no date; either
        ' stops the report before DGV3 is cleared.
        If TbTarih1.TextBox1.Text = "__.__.____" Or TbTarih1.TextBox1.Text = "" Then
            MKUTU("Geçerli bir başlangıç tarihi belirtiniz.", "T", "Uyarı")
            TbTarih1.Focus()
            Exit Sub
        End If

        If TbTarih2.TextBox1.Text = "__.__.____" Or TbTarih2.TextBox1.Text = "" Then
            MKUTU("Geçerli bir bitiş tarihi belirtiniz.", "T", "Uyarı")
            TbTarih2.Focus()
            Exit Sub
        End If


        ' DGV3 is cleared and rebuilt on every click, so amounts from an earlier range never
        ' linger.
        DGV3.Rows.Clear()

        For I = 0 To DGV2.Rows.Count - 1
            DGV3.Rows.Add()
            DGV3.Item("a_id", DGV3.Rows.Count - 1).Value = DGV2.Item("a_id", I).Value
            DGV3.Item("a_kod", DGV3.Rows.Count - 1).Value = DGV2.Item("a_kod", I).Value
            DGV3.Item("a_adi", DGV3.Rows.Count - 1).Value = DGV2.Item("a_adi", I).Value
            DGV3.Item("a_chztur", DGV3.Rows.Count - 1).Value = DGV2.Item("a_chztur", I).Value
            DGV3.Item("cturad", DGV3.Rows.Count - 1).Value = DGV2.Item("cturad", I).Value
            DGV3.Item("a_magaza", DGV3.Rows.Count - 1).Value = DGV2.Item("a_magaza", I).Value
            DGV3.Item("mazad", DGV3.Rows.Count - 1).Value = DGV2.Item("mazad", I).Value
            DGV3.Item("a_depo", DGV3.Rows.Count - 1).Value = DGV2.Item("a_depo", I).Value
            DGV3.Item("depoad", DGV3.Rows.Count - 1).Value = DGV2.Item("depoad", I).Value
            ' Each amount starts at 0 so the row has a value even before its query runs.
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

        ' The totals row is added after all device rows, with "Toplamlar" in the code column and
        ' an empty id. The query loop below stops one row short of it.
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


        ' Rows.Count - 2 skips the totals row. For example, with 3 devices DGV3 has 4 rows, the
        ' loop covers rows 0 to 2 and row 3 gets the totals. With no devices the loop does not run
        ' and all totals stay 0.
        For I = 0 To DGV3.Rows.Count - 2
            sql = ""
            ' The sales amount comes from sys_hrmas, excluding rows whose a_fistur is 'IADE FAT'.
            ' The other columns come from the two detail tables.
            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrmas"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "')"
            sql &= " AND (a_fistur <> 'IADE FAT')"
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("SAT", I).Value = NULD(tablo, 0, "TOPLAM")
            toptut = toptut + NULD(tablo, 0, "TOPLAM")

            '####  Satış İptal Toplamı-Start ####
            sql = ""
            ' Cancellations, GAL and ISAT amounts all come from sys_hrsdet with the same device
            ' and date conditions, told apart only by a_tur.
            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrsdet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur = 'IPT')"
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("IPT", I).Value = NULD(tablo, 0, "TOPLAM")
            topiptut = topiptut + NULD(tablo, 0, "TOPLAM")
            '####  Satış İptal Toplamı-End ####

            '####  Gider Pusulası Toplamı-Start ####
            sql = ""
            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrsdet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur = 'GAL')"
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("GAL", I).Value = NULD(tablo, 0, "TOPLAM")
            topgaltut = topgaltut + NULD(tablo, 0, "TOPLAM")
            '####  Gider Pusulası Toplamı-End ####

            '####  İade Faturası Toplamı-Start ####
            sql = ""
            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrsdet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur = 'ISAT')"
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("IADE", I).Value = NULD(tablo, 0, "TOPLAM")
            topiadetut = topiadetut + NULD(tablo, 0, "TOPLAM")
            '####  İade Faturası Toplamı-End ####

            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            ' Cash is summed from sys_hrndet for a_tur 'NAK'; the five queries after it use the
            ' same table with a_tur 'KRD'.
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur = 'NAK')"
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("NAK", I).Value = NULD(tablo, 0, "TOPLAM")
            topnaktut = topnaktut + NULD(tablo, 0, "TOPLAM")

            ' KRD1 to KRD5 differ only in the a_nkod value '1' to '5', compared as a string. A KRD
            ' row with any other a_nkod is in none of the columns.
            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur  = 'KRD') AND "
            sql &= " (a_nkod = '1') "
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("KRD1", I).Value = NULD(tablo, 0, "TOPLAM")
            topkrd1tut = topkrd1tut + NULD(tablo, 0, "TOPLAM")

            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur  = 'KRD') AND "
            sql &= " (a_nkod = '2') "
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("KRD2", I).Value = NULD(tablo, 0, "TOPLAM")
            topkrd2tut = topkrd2tut + NULD(tablo, 0, "TOPLAM")

            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur  = 'KRD') AND "
            sql &= " (a_nkod = '3') "
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("KRD3", I).Value = NULD(tablo, 0, "TOPLAM")
            topkrd3tut = topkrd3tut + NULD(tablo, 0, "TOPLAM")

            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur  = 'KRD') AND "
            sql &= " (a_nkod = '4') "
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("KRD4", I).Value = NULD(tablo, 0, "TOPLAM")
            topkrd4tut = topkrd4tut + NULD(tablo, 0, "TOPLAM")

            sql = "SELECT SUM(a_tutar) AS TOPLAM"
            sql &= " FROM " & KUL.tfrm & "sys_hrndet"
            sql &= " WHERE "
            sql &= " (a_cihaz = " & NULN(Me.DGV3, I, "a_id") & ") AND "
            sql &= " (a_tarih Between '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') AND "
            sql &= " (a_tur  = 'KRD') AND "
            sql &= " (a_nkod = '5') "
            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV3.Item("KRD5", I).Value = NULD(tablo, 0, "TOPLAM")
            topkrd5tut = topkrd5tut + NULD(tablo, 0, "TOPLAM")

        Next
        ' The totals row receives the running sums, which add exactly the values written into the
        ' device rows above.
        DGV3.Item("SAT", DGV3.Rows.Count - 1).Value = toptut
        DGV3.Item("IPT", DGV3.Rows.Count - 1).Value = topiptut
        DGV3.Item("GAL", DGV3.Rows.Count - 1).Value = topgaltut
        DGV3.Item("NAK", DGV3.Rows.Count - 1).Value = topnaktut
        DGV3.Item("KRD1", DGV3.Rows.Count - 1).Value = topkrd1tut
        DGV3.Item("KRD2", DGV3.Rows.Count - 1).Value = topkrd2tut
        DGV3.Item("KRD3", DGV3.Rows.Count - 1).Value = topkrd3tut
        DGV3.Item("KRD4", DGV3.Rows.Count - 1).Value = topkrd4tut
        DGV3.Item("KRD5", DGV3.Rows.Count - 1).Value = topkrd5tut
        DGV3.Item("IADE", DGV3.Rows.Count - 1).Value = topiadetut

    End Sub
    ''' <summary>
    ''' A double-click on DGV1 runs the same copy into DGV2 as Button5.
    ''' </summary>
    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        Button5.PerformClick()
    End Sub

    Private Sub DGV3_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV3.CellContentClick

    End Sub


    ''' <summary>
    ''' DGV3 da seçili satis sırasındaki cihaz ile hareket miktarları gösterilir.
    ''' </summary>
    Private Sub DGV3_CurrentCellChanged(sender As Object, e As EventArgs) Handles DGV3.CurrentCellChanged
        ' Builds the movement list for the device in DGV3's current row. Because it fires whenever
        ' the current cell changes, it also runs while Button1 clears and refills DGV3.
        Dim sql As String = ""
        Dim tablo As New DataTable
        Dim i As Integer = 0

        Dim toptut As Double = 0
        Dim topindtut As Double = 0
        Dim topnettut As Double = 0
        Try
            sql = ""

            sql = "SELECT "
            sql &= " H.a_cihaz, "
            sql &= " H.a_sbar, "
            sql &= " SUM(H.a_miktar) AS Miktar, "
            sql &= " SUM(H.a_tutar) AS Tutar, "
            sql &= " SUM(H.a_intut) AS Indirim, "
            sql &= " SUM(H.a_nettut) AS Nettut, "
            sql &= " S.a_id, "
            sql &= " S.a_kod, "
            sql &= " S.a_adi, "
            sql &= " H.a_tur "
            ' LEFT OUTER JOIN keeps movement rows whose barcode matches no stock record; their
            ' stock id, code and name come back empty.
            sql &= " FROM " & KUL.tfrm & "sys_hrsdet AS H LEFT OUTER JOIN"
            sql &= " " & KUL.tfrm & "stok AS S ON H.a_sbar = S.a_barkod"
            ' Only the date range goes in WHERE. The device and type conditions go in HAVING,
            ' which works because a_cihaz and a_tur are both grouping columns.
            sql &= " WHERE(H.a_tarih Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "')"
            sql &= " GROUP BY H.a_cihaz, H.a_sbar, S.a_id, S.a_kod, S.a_adi, H.a_tur"
            ' Val of the current row's id is used. On the totals row the id is "", so Val gives 0
            ' and the query filters on device 0.
            sql &= " HAVING(H.a_cihaz = " & Val(DGV3.Item("a_id", DGV3.CurrentCell.RowIndex).Value) & ")"

            ' The ComboBox5 text is read at the moment the cell changes, and its four choices map
            ' to the a_tur codes. "Tümü" adds nothing, so every type is listed, one group per
            ' type.
            If ComboBox5.Text <> "Tümü" Then
                Select Case ComboBox5.Text
                    Case "Satış"
                        sql = sql & " AND (H.a_tur = 'SAT')"
                    Case "İptal"
                        sql = sql & " AND (H.a_tur = 'IPT')"
                    Case "İade"
                        sql = sql & " AND (H.a_tur = 'ISAT')"
                    Case "Gider Pusulası"
                        sql = sql & " AND (H.a_tur = 'GAL')"
                End Select
            End If

            tablo = SQL_TABLO(sql, "T", False, False, False)
            DGV4.DataSource = tablo

            toptut = 0
            topindtut = 0
            topnettut = 0

            ' The three labels total the grouped rows actually returned, so they follow the
            ' ComboBox5 filter.
            For i = 0 To tablo.Rows.Count - 1
                toptut = toptut + NULD(tablo, i, "Tutar")
                topindtut = topindtut + NULD(tablo, i, "Indirim")
                topnettut = topnettut + NULD(tablo, i, "Nettut")
            Next

            Label5.Text = Format(toptut, "##,###.#0")
            Label6.Text = Format(topindtut, "##,###.#0")
            Label7.Text = Format(topnettut, "##,###.#0")

        Catch ex As Exception
            ' On any failure DGV4 and the labels are blanked so no figures from a previous device
            ' remain.
            DGV4.DataSource = Nothing
            Label5.Text = ""
            Label6.Text = ""
            Label7.Text = ""
            ' With no current cell, as while DGV3 is being cleared, reading CurrentCell.RowIndex
            ' fails; the message is shown only when a cell exists, so that case passes silently.
            If DGV3.CurrentCell IsNot Nothing Then MKUTU(ex.Message, "T", "Uyarı")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the Entegre_Et_ routines for every day in the range and every device in DGV2, in that
    ''' nesting: all devices for day one, then all devices for day two, and so on.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Bilinmeyen As String = ""
        Dim i As Integer = 0
        Dim l As Integer = 0
        Dim Gun As String = ""
        Dim ETipi As String = ""
        Dim sayi As Integer = 0

        If TbTarih1.TextBox1.Text = "__.__.____" Or TbTarih1.TextBox1.Text = "" Then
            MKUTU("Geçerli bir başlangıç tarihi belirtiniz.", "T", "Uyarı")
            TbTarih1.Focus()
            Exit Sub
        End If

        If TbTarih2.TextBox1.Text = "__.__.____" Or TbTarih2.TextBox1.Text = "" Then
            MKUTU("Geçerli bir bitiş tarihi belirtiniz.", "T", "Uyarı")
            TbTarih2.Focus()
            Exit Sub
        End If

        ' The range is counted in whole days between the two parsed dates. For example, 01.03.2024
        ' to 03.03.2024 gives 2, and a reversed range gives a negative number, which stops the
        ' run.
        sayi = DateDiff(DateInterval.Day, CDate(TbTarih1.TextBox1.Text), CDate(TbTarih2.TextBox1.Text))

        If sayi < 0 Then
            MKUTU("Tarihler Hatalı", "T", "Uyarı")
            Exit Sub
        End If

        ' ETipi is "T" or "G" from the radio buttons. If neither is checked it stays empty, and
        ' neither call block below runs.
        If RB_1to1.Checked = True Then
            ETipi = "T"
        End If
        If RB_1To2.Checked = True Then
            ETipi = "G"
        End If
        Dim trh As Date

        Try
            ' An empty DGV2 stops the run before the mouse state is changed or TextBox1 is
            ' cleared.
            If DGV2.Rows.Count <= 0 Then
                MKUTU("Cihaz Seçiniz.", "T", "Uyarı")
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        ' FARE is called with 1 before the loop and with 0 after it, bracketing the whole run.
        FARE(Me, 1)
        TextBox1.Text = ""
        ' The day loop runs from 0 to sayi inclusive, so a range of 2 days covers three dates and
        ' a single-day range covers one.
        For l = 0 To sayi
            ' Gun holds the day as a String converted from the Date. That string, not trh, is
            ' what the posting routines receive.
            Gun = DateAdd(DateInterval.Day, l, CDate(TbTarih1.TextBox1.Text))
            trh = CDate(Gun)

            ' Bilinmeyen is reset before each device so the text appended below belongs only to
            ' that device and day.
            For i = 0 To DGV2.Rows.Count - 1
                Bilinmeyen = ""
                ' "G" runs Entegre_Et_Fis and Entegre_Et_Iade. "T" runs their _1To1 variants
                ' instead. Both run Entegre_Et_Fis_Cari, Entegre_Et_Fat and Entegre_Et_GPS in the
                ' same positions.
                If ETipi = "G" Then
                    Entegre_Et_Fis(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Fis_Cari(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Fat(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Iade(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_GPS(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                End If

                ' Same call order as the "G" block, with only the first and fourth routines
                ' swapped for their _1To1 versions.
                If ETipi = "T" Then
                    Entegre_Et_Fis_1To1(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Fis_Cari(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Fat(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_Iade_1To1(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                    Entegre_Et_GPS(NULN(DGV2, i, "a_id"), Gun, Bilinmeyen)
                End If

                ' Whatever text Bilinmeyen holds after each device's calls is appended to TextBox1, one
                ' block per device per day. The panel showing it opens at the end.
                TextBox1.Text = TextBox1.Text & vbCrLf & Bilinmeyen

            Next
        Next
        ' Reached only if every call in the loop returns normally; there is no Try here, so an
        ' exception skips the FARE(Me, 0) call and the completion message.
        FARE(Me, 0)

        MKUTU("Entegrasyon İşlemi Tamamlandı", "T", "Bilgi")
        ' A line break is appended on every pass, so once the loop has run TextBox1 is never empty
        ' and the panel opens even when every Bilinmeyen was empty.
        If TextBox1.Text <> "" Then GroupBox1.Visible = True
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' Hides the panel holding TextBox1 without clearing its text.
        GroupBox1.Visible = False
    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        ' Shows the panel again with whatever text the last Button2 run left in TextBox1.
        GroupBox1.Visible = True
    End Sub
End Class
