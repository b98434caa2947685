' Maintains price lists. The search tab queries flistem headers, joined to sube and filtered by
' status, branch and date, into DGV1. The edit tab holds the header fields plus the detail grid
' XGrid1, whose rows are filled from stock cards through ST_KART.BUL and FIYAT_BUL or
' FIYAT_BUL_Liste, and saved to flistem and flisted. The handlers share state through controls.
' L_KKON.Text selects insert or update, L_KKON.Tag carries the list id, TabControl1.Tag gates tab
' switches, and the SW field stops cell-change handling from re-entering itself. The form also
' prints barcode labels for selected detail rows from a text template, and prints a report of the
' saved rows.
Imports eyaz
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices


''' <summary>
''' Handlers coordinate through control state, not private fields. L_KKON.Text picks the INSERT or
''' UPDATE branch of Button9_Click, and L_KKON.Tag is the list id that saving, label printing and
''' the active-list check read. Button7.Enabled gates the detail grid's button, key and cell-change
''' handlers.
''' </summary>
Public Class FListe

    ''' <summary>
    ''' Re-entrancy flag for XGrid1_XGrid_CellValueChanged. It is raised while code writes grid
    ''' cells itself, so cells written by T_kalem_ekle, T_kalem_duzelt or the F3 price dialog do not
    ''' start another stock lookup. It has to be lowered again after each such block, or typed codes
    ''' are no longer resolved.
    ''' </summary>
    Public SW As Boolean = False
    ''' <summary>
    ''' Appends one XGrid1 row per selected row of the given picker grid; it is called when more
    ''' than one stock was picked in F_STOK. Each a_kod value is looked up with ST_KART.BUL, and a
    ''' code with no card adds no row. Prices are chosen exactly as in T_kalem_ekle, so picking
    ''' several stocks gives the same prices as typing each code.
    ''' </summary>
    Public Sub Secilenleri_Ekle(ByRef DGV As eyaz.XGrid)
        Dim SQL As String = ""
        Dim i, j As Integer
        Dim VT As New DataTable
        Dim SFiyat As Double
        Dim MIKTAR As Double = 0
        Dim Toplam As Double = 0
        Dim KDV As Double = 0
        Dim KDV_DAHIL As Double = 0
        Dim TUTAR As Double = 0
        Dim ALTTOPLAM As Double = 0
        Dim id As Long
        For i = 0 To DGV.Rows.Count - 1
            If DGV.Rows(i).Selected = True Then
                SFiyat = 0
                ' The fields read below come from ST_KART.SKART after this lookup has returned
                ' True for the row's code.
                If ST_KART.BUL(NULA(DGV, i, "a_kod")) Then
                    ' The "E" flag selects list pricing. S18_sfliste is text turned into a list id
                    ' by Val then CLng, so a blank or non-numeric value becomes list 0. Otherwise
                    ' FIYAT_BUL is asked with S12_son, the stock code and today's TTAR.TARIH.
                    If ST_KART.SKART.S16_fliste = "E" Then
                        'listeli fiyat
                        SFiyat = FIYAT_BUL_Liste(CLng(Val(ST_KART.SKART.S18_sfliste)), CLng(Val(ST_KART.SKART.S00_id)), "S")

                    Else
                        SFiyat = FIYAT_BUL(ST_KART.SKART.S12_son.ToString, ST_KART.SKART.S01_kod, "", TTAR.TARIH, True)

                    End If

                    ' The appended row is addressed as RowCount - 1 read after AddNewRow; with
                    ' three rows present before, the cells are written to handle 3.
                    XGrid1.GridView1.AddNewRow()
                    id = XGrid1.RowCount - 1
                    '------------------------------------
                    XGrid1.GridView1.SetRowCellValue(id, "a_id", ST_KART.SKART.S00_id)
                    XGrid1.GridView1.SetRowCellValue(id, "a_kod", ST_KART.SKART.S01_kod)
                    XGrid1.GridView1.SetRowCellValue(id, "a_adi", ST_KART.SKART.S02_adi)
                    XGrid1.GridView1.SetRowCellValue(id, "a_birim", ST_KART.SKART.S03_birim)
                    XGrid1.GridView1.SetRowCellValue(id, "a_sfiyat", SFiyat)
                    XGrid1.GridView1.SetRowCellValue(id, "a_afiyat", ST_KART.SKART.S05_afiyat)

                End If


            End If
        Next i

    End Sub
    ''' <summary>
    ''' Defines the eight detail columns before any data is bound. The field names given here (bos,
    ''' a_id, a_kod, a_adi, a_birim, a_sfiyat, a_afiyat, S) are the aliases stok_fisi's query
    ''' returns and the names Button9_Click reads back when saving, so a rename must be made in all
    ''' three places.
    ''' </summary>
    Sub Grid1_Yukle()
        '----------------------------------------------------------------------
        Dim GRID_KOLON_FLT As New Font("Arial", 8, FontStyle.Bold)
        '-------------------------------------------------------------------------------------
        XGrid1.X_Kolon_Ekle("T", 0, " ", "bos", 5, 5, "0", "", 4, False, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("T", 1, "Stok_Id", "a_id", 20, 5, "0", "", 4, True, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("BT", 2, "Stok Kodu", "a_kod", 150, 20, "", "", 0, False, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("T", 3, "Stok Adı", "a_adi", 250, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("T", 4, "Birim", "a_birim", 100, 20, "", "", 0, True, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("HM", 5, "Br.Sat.Fiyat", "a_sfiyat", 120, 10, "0", "##,###.#0", 4, False, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Kolon_Ekle("HM", 6, "Br.Al.Fiyat", "a_afiyat", 120, 10, "0", "##,###.#0", 4, False, True, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        ' Column S marks the end of a row: Enter pressed in it moves on to the next row or opens a
        ' new one in XGrid1_XGrid_KeyDown.
        XGrid1.X_Kolon_Ekle("T", 7, "S", "S", 20, 10, "", "", 0, True, True, Color.Red, Color.Black, DataGridViewColumnSortMode.NotSortable, GRID_KOLON_FLT)
        XGrid1.X_Tasarim_Yukle()
        '-------------------------------------------------------------------------------------------
        XGrid1.GridView1.OptionsView.ShowGroupPanel = False
        XGrid1.GridView1.RowHeight = 25
        XGrid1.GridView1.Appearance.SelectedRow.BackColor = Color.LightGreen
        ' Multi-select lets Button10 delete several rows at once and Button11 print labels for
        ' every row whose Rows(i).Selected is True.
        XGrid1.GridView1.OptionsSelection.MultiSelect = True
        XGrid1.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect

        XGrid1.Renk_Tayfi = True
    End Sub
    ''' <summary>
    ''' Re-points an existing detail row at the stock whose code KOD was typed over it. When no card
    ''' matches and the answer is yes, the method returns with the row unchanged. Any other answer
    ''' reloads the card by the row's stored a_id and writes its code back, undoing the typed code.
    ''' When a card is found, the row is rewritten only if its a_id differs from that card's id.
    ''' </summary>
    Sub T_kalem_duzelt(Satirx As Integer, KOD As String)

        Dim SFiyat As Double = 0
        Dim i As Integer = 0
        Dim KULL As String = ""
        Dim id As Long = 0

        i = Satirx
        If Not ST_KART.BUL(KOD) Then

            If SORU("Dikkat", "Stok kaydı bulunamadı. Yeni bir tane açılsın mı ?", "EH") = XL_Evet Then

            Else
                id = NULN(XGrid1, Satirx, "a_id")
                ' This lookup is by the row's numeric id rather than the typed code, so it fetches
                ' the card the row held before the edit.
                ST_KART.BUL(id)

                XGrid1.GridView1.SetRowCellValue(Satirx, "a_kod", ST_KART.SKART.S01_kod)
            End If

            Return
        End If

        '--------------------------------------------------
        If ST_KART.SKART.S16_fliste = "E" Then
            'listeli fiyat
            SFiyat = FIYAT_BUL_Liste(CLng(Val(ST_KART.SKART.S18_sfliste)), CLng(Val(ST_KART.SKART.S00_id)), "S")

        Else
            SFiyat = FIYAT_BUL(ST_KART.SKART.S12_son.ToString, ST_KART.SKART.S01_kod, "", TTAR.TARIH, True)

        End If
        '-------------------------------------------------------
        If XGrid1.X_NULN(i, "a_id") = Val(ST_KART.SKART.S00_id) Then
        Else
            XGrid1.GridView1.SetRowCellValue(i, "a_id", ST_KART.SKART.S00_id)
            XGrid1.GridView1.SetRowCellValue(i, "a_kod", ST_KART.SKART.S01_kod)
            XGrid1.GridView1.SetRowCellValue(i, "a_adi", ST_KART.SKART.S02_adi)
            XGrid1.GridView1.SetRowCellValue(i, "a_birim", ST_KART.SKART.S03_birim)
            XGrid1.GridView1.SetRowCellValue(i, "a_sfiyat", SFiyat)
            XGrid1.GridView1.SetRowCellValue(i, "a_afiyat", ST_KART.SKART.S05_afiyat)


        End If


    End Sub
    ''' <summary>
    ''' Fills a detail row that has no stock id yet from the card for KOD. An empty KOD returns at
    ''' once. An unknown code raises a prompt and is then looked up again; if it still cannot be
    ''' found, the code cell is cleared and focus goes back to the grid.
    ''' </summary>
    Sub T_kalem_ekle(Satirx As Integer, KOD As String, Miktar As Double)
        Dim SQL As String = ""
        Dim VT As New DataTable

        Dim i As Integer = 0
        Dim id As Long = 0
        Dim SFiyat As Double = 0
        Dim stok_id As Long = 0
        Dim fis_id As Long = 0

        i = Satirx

        If Not ST_KART.BUL(KOD) Then

            If KOD <> "" Then
                If SORU("Dikkat", "Stok kaydı bulunamadı. Yeni bir tane açılsın mı ?", "EH") = XL_Evet Then

                End If

                ' The row is filled only if the second lookup finds a card; otherwise the typed
                ' code is wiped so the row stays blank.
                If ST_KART.BUL(KOD) Then
                Else
                    ' Clearing a_kod raises CellValueChanged again, but the caller holds SW at
                    ' True, so that event returns without another lookup.
                    XGrid1.GridView1.SetRowCellValue(Satirx, "a_kod", "")
                    XGrid1.Focus()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        '-----------------------------------------------------------------------------------
        If ST_KART.SKART.S16_fliste = "E" Then
            'listeli fiyat
            SFiyat = FIYAT_BUL_Liste(CLng(Val(ST_KART.SKART.S18_sfliste)), CLng(Val(ST_KART.SKART.S00_id)), "S")

        Else
            SFiyat = FIYAT_BUL(ST_KART.SKART.S12_son.ToString, ST_KART.SKART.S01_kod, "", TTAR.TARIH, True)
        End If

        ' Unlike T_kalem_duzelt, all six cells are written unconditionally, replacing any price
        ' already in the row.
        XGrid1.GridView1.SetRowCellValue(i, "a_id", ST_KART.SKART.S00_id)
        XGrid1.GridView1.SetRowCellValue(i, "a_kod", ST_KART.SKART.S01_kod)
        XGrid1.GridView1.SetRowCellValue(i, "a_adi", ST_KART.SKART.S02_adi)
        XGrid1.GridView1.SetRowCellValue(i, "a_birim", ST_KART.SKART.S03_birim)
        XGrid1.GridView1.SetRowCellValue(i, "a_sfiyat", SFiyat)
        XGrid1.GridView1.SetRowCellValue(i, "a_afiyat", ST_KART.SKART.S05_afiyat)

    End Sub
    ''' <summary>
    ''' Resets the header fields for a new list. Both dates become today and both times become
    ''' 12:00:00. stok_fisi(-1) rebinds the detail grid for list id -1, and when no detail row
    ''' carries that id the grid is left with a single blank row.
    ''' </summary>
    Sub TEMIZLE()
        Dim SQL As String = ""
        Dim VT As New DataTable

        TextBox1.Text = ""
        TextBox2.Text = ""
        TbTarih3.TextBox1.Text = TTAR.TARIH
        TbTarih4.TextBox1.Text = TTAR.TARIH

        TbSaat1.TextBox1.Text = "12:00:00"
        TbSaat2.TextBox1.Text = "12:00:00"
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""

        stok_fisi(-1)

    End Sub

    ''' <summary>
    ''' Loads the list selected in DGV1 into the edit tab. Button3 passes "D", which enables
    ''' Button9, and Button7 passes "İ", which disables it. The list id goes into L_KKON.Tag, and
    ''' L_KKON.Text becomes X_ESKI_KAYIT, so the next save takes the UPDATE branch of Button9_Click
    ''' for that id.
    ''' </summary>
    Sub DUZELT(Tur As String)
        Dim SQL As String = ""
        Dim VT As New DataTable
        Dim VT2 As New DataTable
        Dim VT3 As New DataTable
        Dim VT4 As New DataTable
        Dim id As Long = 0
        Dim Kayit_basladi, Kayit_bitti As String
        Try
            ' Any failure while reading the current row, such as an empty list with no current
            ' cell, is turned into id 0, which the check below reports as no selection.
            id = DGV1.X_NULN(DGV1.CurrentCell.RowIndex, "a_id")
        Catch ex As Exception
            id = 0
        End Try


        If id = 0 Then
            MKUTU("Düzeltilecek kayıt seçilmemiş.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        SQL = ""
        SQL = "SELECT a_id, a_kod, a_subeid, a_adi, a_not, a_btarih, a_starih, a_durum, a_hgrp"
        SQL += " FROM " & KUL.tfrm & "flistem"
        SQL += " WHERE(a_id = " & id & ")"
        VT = SQL_TABLO(SQL, "FListe", False, False, False)

        ' The header is read again by id so that a list removed since the search ran is reported
        ' instead of opened.
        If VT.Rows.Count = 0 Then
            MKUTU("Düzeltilecek kayıt bulunamadı. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        ' TabControl1_Selecting cancels tab changes while Tag is "0". The tag is raised to "1"
        ' only around this programmatic switch and is then lowered again.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"

        L_KKON.Tag = id
        L_KKON.Text = X_ESKI_KAYIT
        L_KKON.ForeColor = Color.Red

        ComboBox6.SelectedValue = NULN(VT, 0, "a_subeid")
        TextBox1.Text = NULA(VT, 0, "a_adi")
        TextBox2.Text = NULA(VT, 0, "a_not")
        TextBox4.Text = NULA(VT, 0, "a_kod")
        TextBox5.Text = NULA(VT, 0, "a_hgrp")

        ' The stored value is read as text in the form dd.mm.yyyy hh:mm:ss. Characters 1-10 are
        ' the date and 12-19 the time, so a value ending in 08:30:00 yields "08:30:00". A value
        ' without a time leaves the time part empty.
        TbTarih3.TextBox1.Text = Mid(NULA(VT, 0, "a_btarih"), 1, 10)
        TbTarih4.TextBox1.Text = Mid(NULA(VT, 0, "a_starih"), 1, 10)


        Kayit_basladi = ""
        Kayit_bitti = ""
        Kayit_basladi = Trim(Mid(NULA(VT, 0, "a_btarih"), 12, 8))
        Kayit_bitti = Trim(Mid(NULA(VT, 0, "a_starih"), 12, 8))

        ' Missing times default to the whole day, 00:00:00 for the start and 23:59:00 for the end.
        If Kayit_basladi = "" Then Kayit_basladi = "00:00:00"
        If Kayit_bitti = "" Then Kayit_bitti = "23:59:00"
        TbSaat1.TextBox1.Text = Kayit_basladi
        TbSaat2.TextBox1.Text = Kayit_bitti

        ' Short times are padded once with ":00"; for example "08:30" (5 characters) becomes
        ' "08:30:00".
        If Len(TbSaat1.TextBox1.Text) < 8 Then TbSaat1.TextBox1.Text = TbSaat1.TextBox1.Text & ":00"
        If Len(TbSaat2.TextBox1.Text) < 8 Then TbSaat2.TextBox1.Text = TbSaat2.TextBox1.Text & ":00"

        ' a_durum holds 'A' or 'P'. Any other value leaves ComboBox4 showing whatever it showed
        ' before.
        If NULA(VT, 0, "a_durum") = "A" Then ComboBox4.Text = XL_Aktif
        If NULA(VT, 0, "a_durum") = "P" Then ComboBox4.Text = XL_Pasif

        If Tur = "D" Then Button9.Enabled = True
        If Tur = "İ" Then Button9.Enabled = False
        '-------------------------------------
        stok_fisi(id)
        '-------------------------------------
        TextBox1.Focus()
        '---------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Binds XGrid1 to the detail rows of list ID, joining flisted to stok on a_sid. Name and unit
    ''' come live from the stock card, while the prices come from flisted, with a_fiyat aliased to
    ''' a_sfiyat. The empty bos and S columns make the result match Grid1_Yukle's fields. Binding
    ''' replaces whatever the grid held, and an empty result gets one blank row so a code can be
    ''' typed at once.
    ''' </summary>
    Sub stok_fisi(ID As Long)
        Dim SQL As String = ""
        Dim VT As New DataTable

        FARE(Me, 1)

        SQL = ""
        SQL = "SELECT '' AS bos, " & KUL.tfrm & "stok.a_id, " & KUL.tfrm & "stok.a_kod, " & KUL.tfrm & "stok.a_adi, " & KUL.tfrm & "stok.a_birim, "
        SQL += "" & KUL.tfrm & "flisted.a_fiyat AS a_sfiyat, '' AS S "
        SQL += " , " & KUL.tfrm & "flisted.a_afiyat "
        SQL += " FROM " & KUL.tfrm & "flisted INNER JOIN"
        SQL += " " & KUL.tfrm & "stok ON " & KUL.tfrm & "flisted.a_sid = " & KUL.tfrm & "stok.a_id"
        SQL += " WHERE(" & KUL.tfrm & "flisted.a_fid = " & ID & ")"

        VT = SQL_TABLO(SQL, "FListe", True, True, True)

        XGrid1.DataSource = VT
        If XGrid1.Rows.Count <= 0 Then
            XGrid1.GridView1.AddNewRow()
        End If

        FARE(Me, 0)

    End Sub

    ''' <summary>
    ''' Runs the list search. It builds a SELECT over flistem joined to sube, appends one AND clause
    ''' per active filter, binds the result to DGV1 and shows the row count in Label48. The finished
    ''' text is kept in V_SQL, where Button5_Click turns it into a view, so it has to stay a single
    ''' SELECT statement.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL As String = ""
        Dim VT As New DataTable
        Dim i As Integer = 0
        SQL = ""
        SQL = "SELECT "
        SQL += " ' ' As bos, "
        SQL += " ' ' As S, "
        SQL += " " & KUL.tfrm & "flistem.a_id, "
        SQL += " " & KUL.tfrm & "flistem.a_kod, "
        SQL += " " & KUL.tfrm & "flistem.a_adi, "
        SQL += " " & KUL.tfrm & "flistem.a_subeid, "
        SQL += " " & KUL.tfrm & "sube.a_adi AS Sube_Adi, "
        SQL += " " & KUL.tfrm & "flistem.a_not, "
        SQL += " " & KUL.tfrm & "flistem.a_btarih, "
        SQL += " " & KUL.tfrm & "flistem.a_starih, "
        SQL += " " & KUL.tfrm & "flistem.a_durum, "
        SQL += " " & KUL.tfrm & "flistem.a_hgrp "
        SQL += " FROM " & KUL.tfrm & "flistem INNER JOIN"
        SQL += " " & KUL.tfrm & "sube ON " & KUL.tfrm & "flistem.a_subeid = " & KUL.tfrm & "sube.a_id"
        SQL += " WHERE (" & KUL.tfrm & "flistem.a_id <> 0 ) " '---- birleştirme satırı id: 0 olan satır ------
        ' The status filter uses the first letter of the combo text and compares it with the
        ' 'A'/'P' codes Button9_Click stores. A caption starting with A therefore filters on
        ' a_durum = 'A'.
        If ComboBox1.Text <> "Tümü" Then SQL += " AND (" & KUL.tfrm & "flistem.a_durum = '" & Mid(ComboBox1.Text, 1, 1) & "') "
        ' The "Tümü" entry added in FListe_Load has value 0, but the text test skips this clause
        ' whenever that entry is shown.
        If ComboBox3.Text <> "Tümü" Then SQL += " AND (" & KUL.tfrm & "flistem.a_subeid = " & Val(ComboBox3.SelectedValue) & ") "
        If ComboBox2.Text <> XL_Tumu Then
            ' The Case labels are built with the same Sozlukde_Bul calls that filled ComboBox2 in
            ' FListe_Load, so captions and cases stay equal in any language.
            Select Case ComboBox2.Text
                Case Sozlukde_Bul("Başlangıç-Bitiş Tarih Aralığı", L_LISAN)
                    ' This mode requires the whole list period to lie inside the range: it starts
                    ' on or after the first day and ends on or before the last. The other two
                    ' modes test only one end with Between.
                    SQL += " AND (" & KUL.tfrm & "flistem.a_btarih >= '" & TbTarih1.TarihUk() & " 00:00') "
                    SQL += " AND (" & KUL.tfrm & "flistem.a_starih <= '" & TbTarih2.TarihUk() & " 23:59') "
                Case Sozlukde_Bul("Başlangıç Tarih Aralığı", L_LISAN)
                    SQL += " AND (" & KUL.tfrm & "flistem.a_btarih Between '" & TbTarih1.TarihUk() & " 00:00' and '" & TbTarih2.TarihUk() & " 23:59') "
                Case Sozlukde_Bul("Bitiş Tarih Aralığı", L_LISAN)
                    SQL += " AND (" & KUL.tfrm & "flistem.a_starih Between '" & TbTarih1.TarihUk() & " 00:00' and '" & TbTarih2.TarihUk() & " 23:59') "
            End Select
        End If

        ' The query text is kept even when it returns no rows, so Button5_Click can build its view
        ' from the latest search.
        V_SQL.Text = SQL

        VT = SQL_TABLO(SQL, "VERI", False, False, False)
        DGV1.DataSource = VT

        '------------------------------------
        Label48.Text = VT.Rows.Count
        '------------------------------------




    End Sub
    Private Sub FListe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


    End Sub
    ''' <summary>
    ''' Prepares both tabs once: DGV1 columns, filter combos, a year-long default date range, two
    ''' branch lists, the detail grid layout, and the last barcode design path. ComboBox3, the
    ''' search filter, gets an extra 0/"Tümü" row. ComboBox6, the list's own branch, is bound to a
    ''' separate query without that row, so the edit tab offers only real branches.
    ''' </summary>
    Private Sub FListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String = ""
        Dim VT As New DataTable
        Dim VT1 As New DataTable
        Dim VT2 As New DataTable
        Dim VT3 As New DataTable
        Dim VT4 As New DataTable
        Dim VT5 As New DataTable
        Dim VT6 As New DataTable
        Dim VT7 As New DataTable
        Dim VT8 As New DataTable
        Dim FLT As New Font("Arial", 10, FontStyle.Bold)
        '----------------------------------------------------------------------------------------------------
        DGV1.X_Kolon_Ekle("T", 0, "Liste Id", "a_id", 10, 12, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 1, "Fiyat Listesi Kodu", "a_kod", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 2, "Fiyat Listesi Adı", "a_adi", 200, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 3, "Şube Id", "a_subeid", 10, 12, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 4, "Şube Adı", "Sube_Adi", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 5, "Liste Notu", "a_not", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 6, "Başlama Tarihi", "a_btarih", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 7, "Bitiş tarihi", "a_starih", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)
        DGV1.X_Kolon_Ekle("T", 8, "Aktif/Pasif", "a_durum", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)

        DGV1.X_Kolon_Ekle("T", 9, "Cari Hesap Grubu", "a_hgrp", 100, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FLT)

        DGV1.X_Tasarim_Yukle()

        '-------------------------------------------------------------------------------------------

        TabControl1.Tag = "0"
        'Combobox 1=aktif/pasif---------------------------------------------------------
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(XL_Tumu)
        ComboBox1.Items.Add(XL_Aktif)
        ComboBox1.Items.Add(XL_Pasif)
        ComboBox1.SelectedIndex = 0

        'Combobox 4=listenin durumu-----------------------------------------------------
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(XL_Aktif)
        ComboBox4.Items.Add(XL_Pasif)
        ComboBox4.SelectedIndex = 0

        ComboBox2.Items.Clear()
        ComboBox2.Items.Add(XL_Tumu)                                                            '0
        ComboBox2.Items.Add(Sozlukde_Bul("Başlangıç-Bitiş Tarih Aralığı", L_LISAN))             '1
        ComboBox2.Items.Add(Sozlukde_Bul("Başlangıç Tarih Aralığı", L_LISAN))                   '2
        ComboBox2.Items.Add(Sozlukde_Bul("Bitiş Tarih Aralığı", L_LISAN))                       '3        
        ComboBox2.SelectedIndex = 0


        ' The filter range defaults to the whole current year, 01.01 to 31.12 of Now.Year, in the
        ' dd.mm.yyyy text form the date boxes hold.
        TbTarih1.TextBox1.Text = "01.01." & Now.Year
        TbTarih2.TextBox1.Text = "31.12." & Now.Year
        '----------------------------------------------------Şube---------------------
        TbTarih3.TextBox1.Text = TTAR.TARIH
        TbTarih4.TextBox1.Text = TTAR.TARIH
        '-------------------------------------------------
        SQL = "SELECT a_id, a_adi"
        SQL += " FROM " & KUL.tfrm & "sube"
        SQL += " ORDER BY a_adi"

        VT5 = SQL_TABLO(SQL, "sube", False, False, False)
        ' The "all" row is added after ORDER BY has run, so it sits at the end of the list;
        ' setting Text to "Tümü" selects it.
        VT5.Rows.Add(0, "Tümü")
        '---------------------------------------------------------------------

        ComboBox3.Items.Clear()
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.DataSource = VT5
        ComboBox3.Text = "Tümü"
        '--------------------------------------------------------------------
        '----------------------------------------------------Şube---------------------

        SQL = "SELECT a_id, a_adi"
        SQL += " FROM " & KUL.tfrm & "sube"
        SQL += " ORDER BY a_adi"

        VT8 = SQL_TABLO(SQL, "sube", False, False, False)

        ComboBox6.Items.Clear()
        ComboBox6.ValueMember = "a_id"
        ComboBox6.DisplayMember = "a_adi"
        ComboBox6.DataSource = VT8

        '---------------------------------------------------------------------

        '----------------------------------------------------------------------------------------------
        Grid1_Yukle()
        ComboBox1.Focus()

        ' barkod.yol holds the design path that Button11_Click saved at its last print. The
        ' relative name resolves against the current directory, which Button13_Click restores
        ' after its file dialog.
        If VAR_MI("barkod.yol") Then
            FileOpen(1, "barkod.yol", OpenMode.Input)
            TextBox42.Text = LineInput(1)
            FileClose(1)
        End If
    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so this form instance keeps its loaded data for the
    ''' next time it is shown.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Starts a new list. Tag "0" means Button9_Click's active-list check excludes only a list with
    ''' a_id 0, and X_YENI_KAYIT sends the save down the INSERT branch.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        L_KKON.Tag = "0"
        L_KKON.Text = X_YENI_KAYIT
        L_KKON.ForeColor = Color.Green
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"

        TEMIZLE()
        Button9.Enabled = True
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Returns to the search tab and re-runs the search, so the list reflects what was just saved.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 0
        TabControl1.Tag = "0"

        Button1.PerformClick()
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Saves the edit tab in this order: required fields, at most one active list per branch, no
    ''' repeated stock among detail rows, then an INSERT or UPDATE of the flistem header chosen by
    ''' L_KKON.Text. Only if the header statement succeeds is flisted rewritten. Detail rows are
    ''' replaced rather than merged: all rows for the list id are deleted and each grid row with a
    ''' nonzero a_id is inserted again.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim SQL As String = ""
        Dim VT As New DataTable
        Dim i As Integer = 0
        Dim son_id As Long = 0
        Dim HATA_ As String = ""
        Dim j As Integer = 0

        If TextBox4.Text = "" Then
            MKUTU("Fiyat Listesi Kodu Boş Olamaz.", "T", "Uyarı")
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox1.Text = "" Then
            MKUTU("Fiyat Listesi Adı Boş Olamaz.", "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If
        ' The branch check applies only when saving as active. Tag holds the edited id, or 0 for a
        ' new list, and is excluded so that re-saving an active list does not clash with its own
        ' row.
        If ComboBox4.Text = XL_Aktif Then
            '--------------------------------------------------------------------
            SQL = ""
            SQL = "SELECT a_id, a_subeid, a_durum"
            SQL += " FROM " & KUL.tfrm & "flistem"
            SQL += " WHERE "
            SQL += " a_id <> " & Val(L_KKON.Tag) & " and "
            SQL += " a_subeid = " & Val(ComboBox6.SelectedValue) & " and "
            SQL += " a_durum = 'A' "

            VT = SQL_TABLO(SQL, "T", False, False, False)
            If VT.Rows.Count <> 0 Then
                MKUTU("Seçilen şubenin aktif bir fiyat listesi zaten var", "T", "Uyarı")
                TextBox2.Focus()
                Exit Sub
            End If
            '--------------------------------------------------------------------

        End If
        ' Every stock id in the grid is copied into tbl_sys_gstok. Any id found twice blocks the save.
        FARE(Me, 1)
        '----------------------------------tüm kalemlerdeki ürünleri bir ayrı tabloya aktar--------------------
        SQL = ""
        ' This DELETE has no WHERE clause, so the table is emptied before the grid's ids are
        ' written, each tagged with the user code and its grid row index in a_sira.
        SQL = "DELETE "
        SQL += " FROM tbl_sys_gstok"
        SQL_KOS(SQL)
        For i = 0 To XGrid1.RowCount - 1
            SQL = "INSERT INTO tbl_sys_gstok (a_user, a_sira, a_id) Values (" & Val(KUL.KOD) & " , " & i & " , " & NULN(XGrid1, i, "a_id") & ")"
            SQL_KOS(SQL, False)
        Next i

        SQL = ""
        ' SUM(1) counts rows per id, and HAVING keeps the ids seen more than once. Grid ids 5, 7,
        ' 5 give one result row (a_id 5, Adet 2), and the save stops.
        SQL = "SELECT a_id, SUM(1) AS Adet"
        SQL += " FROM tbl_sys_gstok"
        SQL += " GROUP BY a_id"
        SQL += " HAVING(SUM(1) > 1)"

        VT = SQL_TABLO(B_SQL, SQL, "T", False, False, False)
        If VT.Rows.Count <> 0 Then
            FARE(Me, 0)
            HATA_ = ""
            ' The message gives the number of repeated ids, but the code and name are shown only
            ' for the first one returned.
            HATA_ = "Tekrarlayan " & VT.Rows.Count & " Adtet ürün var." & vbNewLine
            HATA_ += "Kod : " & VT_BILGI(KUL.tfrm & "stok", "a_id", "a_kod", NULN(VT, 0, "a_id")) & vbNewLine
            HATA_ += "Adı : " & VT_BILGI(KUL.tfrm & "stok", "a_id", "a_adi", NULN(VT, 0, "a_id")) & vbNewLine
            HATA_ += "Veriler kaydedilemez. "
            MKUTU(HATA_, "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------------------------

        If L_KKON.Text = X_YENI_KAYIT Then
            '----------------------------------------------------------------------------------
            SQL = ""
            ' The new header id is MAX(a_id) + 1, read just before the INSERT; a highest id of 41
            ' gives 42. The id is assigned here, not by the database.
            SQL = "SELECT MAX(a_id) AS EBID"
            SQL += " FROM " & KUL.tfrm & "flistem"
            VT = SQL_TABLO(B_SQL, SQL, "T", False, False, False)
            son_id = NULN(VT, 0, "EBID") + 1
            '---------------------------------------------------------------------------------- 
            SQL = ""
            SQL = "INSERT INTO " & KUL.tfrm & "flistem "
            SQL += " ("
            ' The VALUES built below follow this column order. Status is written twice, as a_durum
            ' ('A' or 'P') and a_aktif ('E' or 'H'), and the start and end date-times are written
            ' to a_btarih/a_starih and again to a_bastar/a_bittar.
            SQL += "  a_id, a_subeid, a_kod, a_adi, a_not, a_btarih, a_starih, a_durum, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime, a_bastar, a_bittar, a_aktif, a_hgrp "
            SQL += " )"
            SQL += " Values "
            SQL += " ("
            SQL += " " & son_id & " , "
            SQL += " " & Val(ComboBox6.SelectedValue) & " , "
            SQL += " '" & TextBox4.Text.Replace("'", "''") & "' , "
            SQL += " '" & TextBox1.Text.Replace("'", "''") & "' , "
            SQL += " '" & TextBox2.Text.Replace("'", "''") & "' , "
            ' Each date-time is the TarihUk() date text, a space and the time box text, such as a
            ' date followed by 08:30:00.
            SQL += " '" & TbTarih3.TarihUk() & " " & TbSaat1.TextBox1.Text.Replace("'", "''") & "' , "
            SQL += " '" & TbTarih4.TarihUk() & " " & TbSaat2.TextBox1.Text.Replace("'", "''") & "' , "
            ' ComboBox4 holds only XL_Aktif and XL_Pasif, so one of these two appends supplies the
            ' a_durum value.
            If ComboBox4.Text = XL_Aktif Then SQL += " 'A',  "
            If ComboBox4.Text = XL_Pasif Then SQL += " 'P',  "
            ' The creator and modifier fields get the same user and the same TTAR.TARIH/TTAR.SAAT
            ' stamp on insert.
            SQL += " " & Val(KUL.KOD) & " , "
            SQL += " '" & TTAR.TR2UK(TTAR.TARIH) & "' , "
            SQL += " '" & TTAR.TR2UK(TTAR.TARIH) & " " & TTAR.SAAT & "' , "
            SQL += " " & Val(KUL.KOD) & " , "
            SQL += " '" & TTAR.TR2UK(TTAR.TARIH) & "' , "
            SQL += " '" & TTAR.TR2UK(TTAR.TARIH) & " " & TTAR.SAAT & "',  "
            '-------------------------------------------
            SQL += " '" & TbTarih3.TarihUk() & " " & TbSaat1.TextBox1.Text.Replace("'", "''") & "' , "
            SQL += " '" & TbTarih4.TarihUk() & " " & TbSaat2.TextBox1.Text.Replace("'", "''") & "' , "
            If ComboBox4.Text = XL_Aktif Then SQL += " 'E',  "
            If ComboBox4.Text = XL_Pasif Then SQL += " 'H',  "
            '-------------------------------------------
            'a_hgrp

            SQL += " N'" & TextBox5.Text.Replace("'", "''") & "' "
            '-------------------------------------------
            SQL += " )"

            ' The detail rows are written only when the header INSERT reports success.
            If SQL_KOS(SQL, True) Then
                L_KKON.Text = "ESKİ KAYIT"
                L_KKON.ForeColor = Color.Red

                ' L_KKON.Tag now carries son_id, which the detail rows below and Button12_Click's
                ' label query use as the list id.
                L_KKON.Tag = son_id
                '------------------------------------------------
                SQL = ""
                ' Rows already carrying son_id are cleared first, so the new list ends up with
                ' exactly the grid's rows.
                SQL = "DELETE "
                SQL += " FROM " & KUL.tfrm & "flisted"
                SQL += " WHERE(a_fid = " & son_id & ")"
                SQL_KOS(SQL, False)
                '---------------------------------------------
                For i = 0 To XGrid1.RowCount - 1
                    ' The id is used as a Boolean: a nonzero stock id counts as True, so blank
                    ' rows with id 0 are not saved.
                    If NULN(XGrid1, i, "a_id") Then
                        SQL = "INSERT INTO " & KUL.tfrm & "flisted (a_fid, a_id, a_sid, a_fiyat, a_sfiyat, a_afiyat, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime)"
                        SQL += " VALUES  "
                        SQL += " ("
                        SQL += " " & son_id & ", "
                        ' a_fid and a_id both receive the list id. stok_fisi reads detail rows by
                        ' a_fid, while Button4_Click deletes and Button12_Click selects them by
                        ' a_id, so both columns must keep the same value.
                        SQL += " " & son_id & ", "
                        SQL += " " & NULN(XGrid1, i, "a_id") & ", "
                        ' The grid sale price goes into both a_fiyat and a_sfiyat, and stok_fisi
                        ' reads a_fiyat back into the a_sfiyat column. a_afiyat holds the purchase
                        ' price.
                        SQL += " " & NULD(XGrid1, i, "a_sfiyat") & ", "
                        SQL += " " & NULD(XGrid1, i, "a_sfiyat") & ", "
                        SQL += " " & NULD(XGrid1, i, "a_afiyat") & ", "

                        SQL += " " & Val(KUL.KOD) & ", "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & "', "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & " " & TTAR.SAAT & "', "

                        SQL += " " & Val(KUL.KOD) & ", "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & "', "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & " " & TTAR.SAAT & "' "
                        SQL += " )"

                        SQL_KOS(SQL, False)
                    End If
                Next i
                '-------------------------------------

                FARE(Me, 0)
                MKUTU("Kayıt Eklendi", "T", "Bilgi")
                TextBox1.Focus()

            Else
                FARE(Me, 0)
                MKUTU("Kayıt Eklenemedi", "T", "Uyarı")
                TextBox1.Focus()
            End If
        ElseIf L_KKON.Text = X_ESKI_KAYIT Then
            SQL = ""
            ' Rewrites each editable header field of list L_KKON.Tag with the same values the
            ' INSERT would store.
            SQL = "UPDATE " & KUL.tfrm & "flistem "
            SQL += " SET "

            SQL += " a_subeid = " & Val(ComboBox6.SelectedValue) & ","
            SQL += " a_kod    = N'" & TextBox4.Text.Replace("'", "''") & "',"
            SQL += " a_adi    = N'" & TextBox1.Text.Replace("'", "''") & "',"
            SQL += " a_not    = N'" & TextBox2.Text.Replace("'", "''") & "',"
            SQL += " a_btarih = '" & TbTarih3.TarihUk() & " " & TbSaat1.TextBox1.Text.Replace("'", "''") & "',"
            SQL += " a_starih = '" & TbTarih4.TarihUk() & " " & TbSaat2.TextBox1.Text.Replace("'", "''") & "',"
            SQL += " a_hgrp   = N'" & TextBox5.Text.Replace("'", "''") & "',"
            SQL += " a_bastar = '" & TbTarih3.TarihUk() & " " & TbSaat1.TextBox1.Text.Replace("'", "''") & "',"
            SQL += " a_bittar = '" & TbTarih4.TarihUk() & " " & TbSaat2.TextBox1.Text.Replace("'", "''") & "',"

            ' The status pairs mirror the insert: 'A' with 'E' for active, 'P' with 'H' for
            ' passive.
            If ComboBox4.Text = XL_Aktif Then
                SQL += " a_durum  = 'A', "
                SQL += " a_aktif  = 'E', "

            End If
            If ComboBox4.Text = XL_Pasif Then
                SQL += " a_durum  = 'P', "
                SQL += " a_aktif  = 'H', "


            End If

            ' a_cuser and a_cdate are not touched, so the creation stamp survives; only the a_m*
            ' fields change.
            SQL += " a_muser  = " & Val(KUL.KOD) & ", "
            SQL += " a_mdate  = '" & TTAR.TR2UK(TTAR.TARIH) & "', "
            SQL += " a_mtime  = '" & TTAR.TR2UK(TTAR.TARIH) & " " & TTAR.SAAT & "' "
            SQL += " WHERE (a_id = " & Val(L_KKON.Tag) & ")"

            ' As on insert, the detail rows are deleted and rewritten only after the header UPDATE
            ' reports success.
            If SQL_KOS(SQL, True) Then
                '------------------------------------------------
                SQL = ""
                SQL = "DELETE "
                SQL += " FROM " & KUL.tfrm & "flisted"
                SQL += " WHERE(a_fid = " & Val(L_KKON.Tag) & ")"
                SQL_KOS(SQL, False)
                '---------------------------------------------
                For i = 0 To XGrid1.RowCount - 1
                    If NULN(XGrid1, i, "a_id") Then
                        SQL = "INSERT INTO " & KUL.tfrm & "flisted (a_fid, a_id, a_sid, a_fiyat, a_sfiyat, a_afiyat, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime)"
                        SQL += " VALUES  "
                        SQL += " ("
                        SQL += " " & Val(L_KKON.Tag) & ", "
                        SQL += " " & Val(L_KKON.Tag) & ", "
                        SQL += " " & NULN(XGrid1, i, "a_id") & ", "
                        SQL += " " & NULD(XGrid1, i, "a_sfiyat") & ", "
                        SQL += " " & NULD(XGrid1, i, "a_sfiyat") & ", "
                        SQL += " " & NULD(XGrid1, i, "a_afiyat") & ", "

                        SQL += " " & Val(KUL.KOD) & ", "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & "', "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & " " & TTAR.SAAT & "', "

                        SQL += " " & Val(KUL.KOD) & ", "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & "', "
                        SQL += " '" & TTAR.TR2UK(TTAR.TAR) & " " & TTAR.SAAT & "' "
                        SQL += " )"

                        SQL_KOS(SQL, False)
                    End If
                Next i
                '-------------------------------------
                FARE(Me, 0)
                MKUTU("Kayıt Güncellendi", "T", "Bilgi")
                TextBox1.Focus()

            Else
                FARE(Me, 0)
                MKUTU("Kayıt Güncellenemedi", "T", "Uyarı")
                TextBox1.Focus()
            End If
            '----------------------------------------------------------------------------------------------------
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' "D" opens the selected list with saving enabled.
        DUZELT("D")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' "İ" opens the selected list with Button9 disabled.
        DUZELT("İ")
    End Sub

    ''' <summary>
    ''' Deletes the list selected in DGV1 after checking it still exists and asking for
    ''' confirmation. Detail rows go first, matched on flisted.a_id, which Button9_Click sets equal
    ''' to the list id. The header delete follows, and its result alone decides the message and
    ''' whether the search is refreshed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SQL As String = ""
        Dim VT As New DataTable
        Dim VT2 As New DataTable
        Dim id As Long = 0

        Try
            id = DGV1.X_NULN(DGV1.CurrentCell.RowIndex, "a_id")
        Catch ex As Exception
            id = 0
        End Try

        If id = 0 Then
            MKUTU("Silinecek kayıt seçilmemiş.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        SQL = ""
        SQL = "SELECT a_id, a_subeid, a_adi, a_not, a_btarih, a_starih, a_durum"
        SQL += " FROM " & KUL.tfrm & "flistem"
        SQL += " WHERE(a_id = " & id & ")"
        VT = SQL_TABLO(SQL, "FListe", False, False, False)
        If VT.Rows.Count = 0 Then
            MKUTU("Silinecek kayıt bulunamadı. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        If MKUTU("Kaydı Silmek İstiyormusunuz ?", "HE", "Uyarı") = XL_Hayir Then
            ComboBox1.Focus()
            Exit Sub
        End If
        '---------------------------------------------------------------------------------
        SQL = ""
        SQL = "DELETE FROM " & KUL.tfrm & "flisted"
        SQL += " WHERE(a_id = " & id & ")"
        If SQL_KOS(SQL, True) Then

        End If
        '---------------------------------------------------------------------------------
        SQL = ""
        SQL = "DELETE FROM " & KUL.tfrm & "flistem"
        SQL += " WHERE(a_id = " & id & ")"
        If SQL_KOS(SQL, True) Then
            MKUTU("Kayıt başarı ile silindi", "T", "Bilgi")
            Button1.PerformClick()
            ComboBox1.Focus()

        Else
            MKUTU("Kayıt Silinemiyor.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' Same reset as Button2_Click, except that the current tab is left as it is.
        L_KKON.Tag = "0"
        L_KKON.Text = X_YENI_KAYIT
        L_KKON.ForeColor = Color.Green
        TEMIZLE()
        Button9.Enabled = True
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Turns the last search into a report source. Every "SELECT" (matched case-sensitively) is
    ''' removed from the text kept in V_SQL, CREATE VIEW dbo.VIEW1 AS SELECT TOP 100 PERCENT is put
    ''' in front, and the statement goes to RAPOR_.OLUSTUR. When no search has run and V_SQL is
    ''' empty, nothing happens.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim RAPOR_ As New RAPOR_YARAT
        Dim SQL As String = ""
        Dim id As Long = 0
        Dim Tablo_SQL As String = ""


        Tablo_SQL = V_SQL.Text
        If Tablo_SQL = "" Then Exit Sub

        Tablo_SQL = Tablo_SQL.Replace("SELECT", "")
        SQL = "CREATE VIEW dbo.VIEW1"
        SQL += " AS"
        SQL += " SELECT TOP 100 PERCENT   "
        SQL += " " & Tablo_SQL
        RAPOR_.OLUSTUR(SQL)


        DGV1.Focus()

    End Sub

    ''' <summary>
    ''' Blocks tab changes made by clicking. Only code that first sets Tag to "1" can switch tabs,
    ''' so the edit tab opens through DUZELT or a new-record button that has prepared it.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        If TabControl1.Tag = "0" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim i As Integer = 0
        Dim j As Integer = 0


        ' After removing the selected rows, at least one row is kept so a code can still be typed.
        XGrid1.GridView1.DeleteSelectedRows()
        If XGrid1.Rows.Count <= 0 Then
            XGrid1.GridView1.AddNewRow()
        End If
    End Sub

    ''' <summary>
    ''' Prints labels for the saved detail rows of list L_KKON.Tag through the r_gbarkod.frx report.
    ''' It reads from flisted and stok rather than the grid, so grid edits that have not been saved
    ''' are not printed. The same query fills both R_VERI and R_VERI1.
    ''' </summary>
    Private Sub Button12_Click_1(sender As Object, e As EventArgs) Handles Button12.Click
        Dim SQL As String
        Dim VT_1 As New DataTable
        Dim VT_2 As New DataTable

        SQL = ""
        SQL = "SELECT     FDET.a_id, FDET.a_sid AS a_a_id, FDET.a_fiyat, STK.a_kod, STK.a_adi, STK.a_aadi, STK.a_birim, STK.a_tur, STK.a_ekod, STK.a_eadi, STK.a_okod, STK.a_barkod, "
        SQL += " STK.a_1birim, STK.a_1brmcar, STK.a_2birim, STK.a_2brmcar, STK.a_alkdvor, STK.a_sakdvor, STK.a_aisk, STK.a_sisk, STK.a_acik, STK.a_giren, STK.a_cikan, "
        SQL += " STK.a_kalan, STK.a_afiyat, STK.a_sfiyat, STK.a_flkul, STK.a_afliste, STK.a_sfliste, STK.a_cuser, STK.a_cdate, STK.a_ctime, STK.a_muser, STK.a_mdate, "
        SQL += " STK.a_mtime, STK.a_bloke, STK.a_grup1, STK.a_grup2, STK.a_grup3, STK.a_aon, STK.a_son, STK.a_afkurid, STK.a_sfkurid, STK.a_fcarp, STK.a_yazar, "
        SQL += " STK.a_yayinevi, STK.a_malim, STK.a_muretim_giris, STK.a_malim_iade, STK.a_mdiger_giris, STK.a_malim_indirim, STK.a_msatis, STK.a_msarf, STK.a_mfire, "
        SQL += " STK.a_msatis_iade, STK.a_msatis_indirim, STK.a_mdiger_cikis, STK.a_otvid, STK.a_kresim, STK.a_bresim, STK.a_ofiyat1, STK.a_ofiyat2, STK.a_ofiyat3, "
        SQL += " STK.a_ofiyat4, STK.a_ofiyat5, STK.a_ofiyat6, STK.a_ofkurid1, STK.a_ofkurid2, STK.a_ofkurid3, STK.a_ofkurid4, STK.a_ofkurid5, STK.a_ofkurid6, STK.a_puan, "
        SQL += " STK.a_tplu, STK.a_ykasa, STK.a_bartip, STK.a_marka, STK.a_model, STK.a_raf, STK.a_grup4, STK.a_grup5, STK.a_grup6, STK.a_intpfiyat, STK.a_intvfiyat, "
        SQL += " STK.a_akpas, STK.a_pesfkurid, STK.a_vadfkurid, STK.a_mailkgilkc, STK.a_mailkgilkctar, STK.a_masongilkc, STK.a_masongilkctar, STK.a_mayuragort, "
        SQL += " STK.a_mayuragorttar, STK.a_1brmbar, STK.a_1brmfiy, STK.a_1brmkurid, STK.a_2brmbar, STK.a_2brmfiy, STK.a_2brmkurid, STK.a_oivy, STK.a_mauretim, "
        SQL += " STK.a_mauretimtar, STK.a_xen, STK.a_xboy, STK.a_xyuk, STK.a_xagir, STK.a_xrenk, STK.a_xursur, STK.a_resim, STK.a_selo, STK.a_kdvdh"
        SQL += " FROM         "
        SQL += " " & KUL.tfrm & "flisted AS FDET INNER JOIN"
        SQL += " " & KUL.tfrm & "stok AS STK ON FDET.a_sid = STK.a_id"
        SQL += " WHERE(FDET.a_id = " & Val(L_KKON.Tag) & ")"

        VT_1 = SQL_TABLO(SQL, "VERI", True, True, True)
        VT_2 = SQL_TABLO(SQL, "VERI", True, True, True)

        '--------------------------------------------------
        Dim arac As New FR_Goster
        arac.R_TUR = "DATA1"
        arac.R_DOSYA = "r_gbarkod.frx"
        arac.R_VERI = VT_1
        arac.R_VERI1 = VT_2
        arac.R_SQL = ""
        arac.MdiParent = F_ANA
        arac.Show()
        FARE(Me, 0)

    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim i As Long = 0
        Dim Toplam As Long = 0
        Dim SQL As String = ""
        Dim VT As New DataTable

        For i = 0 To XGrid1.RowCount - 1
            If XGrid1.Rows(i).Selected = True Then
                Toplam = Toplam + 1
            End If
        Next i
        If Toplam = 0 Then
            MKUTU("Barkod basılacak ürünler seçilmemiş.", "T", "Uyarı")
            Exit Sub
        End If
        '------------------------------------------------------------

        Dim Tasarim_Yol As String

        ' File number 1 is read and closed here, and is then reused for out.txt below.
        Try
            FileOpen(1, TextBox42.Text, OpenMode.Input)
            Tasarim_Yol = InputString(1, LOF(1))
            FileClose(1)
        Catch ex As Exception
            SORU("Hata : ", "barkod tasarım dosyası açılamadı  " & TextBox42.Text, "T")
            Exit Sub
        End Try

        ' A failure to save the path is swallowed, and printing goes on.
        Try
            FileOpen(2, "barkod.yol", OpenMode.Output)
            PrintLine(2, TextBox42.Text)
            FileClose(2)
        Catch ex As Exception
        End Try

        Try
            FileOpen(1, "out.txt", OpenMode.Output)
        Catch ex As Exception
            SORU("Hata : ", "barkod dosyası oluşturulamıyor  out.txt", "T")
            Exit Sub
        End Try

        ' Values come from a fresh stok query per row, so labels carry the stock card's a_sfiyat,
        ' not the price shown in the list grid.
        For i = 0 To XGrid1.RowCount - 1
            If XGrid1.Rows(i).Selected = True Then

                '----------------------------------------------------------------------------------------------
                SQL = ""
                SQL = "SELECT a_id, a_kod, a_adi, a_aadi, a_birim, a_tur, a_ekod, a_eadi, a_okod, a_barkod, a_1birim, a_1brmcar, a_2birim, a_2brmcar, a_alkdvor, a_sakdvor, "
                SQL += " a_aisk, a_sisk, a_acik, a_giren, a_cikan, a_kalan, a_afiyat, a_sfiyat, a_flkul, a_afliste, a_sfliste, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, "
                SQL += " a_mtime, a_bloke, a_grup1, a_grup2, a_grup3, a_aon, a_son, a_afkurid, a_sfkurid, a_fcarp, a_yazar, a_yayinevi, a_malim, a_muretim_giris, "
                SQL += " a_malim_iade, a_mdiger_giris, a_malim_indirim, a_msatis, a_msarf, a_mfire, a_msatis_iade, a_msatis_indirim, a_mdiger_cikis, a_otvid, a_kresim, a_bresim"
                SQL += " , a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6 "
                SQL += " FROM " & KUL.tfrm & "stok "
                SQL += " WHERE a_id = " & NULN(XGrid1, i, "a_id") & ""
                VT = SQL_TABLO(SQL)

                '----------------------------------------------------------------------------------------------
                Dim BR_TL As String
                Dim BR_YTL As String

                Dim Tasarim As String
                Tasarim = Tasarim_Yol

                ' BR_TL is the price times 1,000,000 and BR_YTL the price with two decimals, with
                ' comma group separators turned into spaces. With a_sfiyat 12.5, under a culture
                ' that groups with commas and uses a dot decimal, they become "12 500 000" and
                ' "12.50".
                BR_TL = Format(NULD(VT, 0, "a_sfiyat") * 1000000, "###,###")
                BR_YTL = Format(NULD(VT, 0, "a_sfiyat"), "###,###.00")

                BR_TL = BR_TL.Replace(",", " ")
                BR_YTL = BR_YTL.Replace(",", " ")

                ' The format drops a leading zero, so 0.75 becomes ".75". Val reads that as 0.75,
                ' which lies between 0 and 1, so "0" is prefixed to give "0.75".
                If Val(Trim(BR_YTL)) < 1 And Val(Trim(BR_YTL)) > 0 Then
                    BR_YTL = "0" & Trim(BR_YTL)
                End If
                '----------------------------------------------------------------------------------------------
                Tasarim = Tasarim.Replace("@a_id", NULA(VT, 0, "a_id"))
                Tasarim = Tasarim.Replace("@a_kod", NULA(VT, 0, "a_kod"))
                Tasarim = Tasarim.Replace("@a_adi", NULA(VT, 0, "a_adi"))

                Tasarim = Tasarim.Replace("@a_aadi", NULA(VT, 0, "a_aadi"))
                Tasarim = Tasarim.Replace("@a_birim", NULA(VT, 0, "a_birim"))
                Tasarim = Tasarim.Replace("@a_tur", NULA(VT, 0, "a_tur"))
                Tasarim = Tasarim.Replace("@a_ekod", NULA(VT, 0, "a_ekod"))
                Tasarim = Tasarim.Replace("@a_eadi", NULA(VT, 0, "a_eadi"))
                Tasarim = Tasarim.Replace("@a_okod", NULA(VT, 0, "a_okod"))
                Tasarim = Tasarim.Replace("@a_barkod", NULA(VT, 0, "a_barkod"))
                Tasarim = Tasarim.Replace("@a_1birim", NULA(VT, 0, "a_1birim"))
                Tasarim = Tasarim.Replace("@a_1brmcar", NULA(VT, 0, "a_1brmcar"))
                Tasarim = Tasarim.Replace("@a_2birim", NULA(VT, 0, "a_2birim"))
                Tasarim = Tasarim.Replace("@a_2brmcar", NULA(VT, 0, "a_2brmcar"))
                Tasarim = Tasarim.Replace("@a_alkdvor", NULA(VT, 0, "a_alkdvor"))
                Tasarim = Tasarim.Replace("@a_sakdvor", NULA(VT, 0, "a_sakdvor"))
                Tasarim = Tasarim.Replace("@a_aisk", NULA(VT, 0, "a_aisk"))
                Tasarim = Tasarim.Replace("@a_sisk", NULA(VT, 0, "a_sisk"))
                Tasarim = Tasarim.Replace("@a_acik", NULA(VT, 0, "a_acik"))
                Tasarim = Tasarim.Replace("@a_giren", NULA(VT, 0, "a_giren"))
                Tasarim = Tasarim.Replace("@a_cikan", NULA(VT, 0, "a_cikan"))
                Tasarim = Tasarim.Replace("@a_kalan", NULA(VT, 0, "a_kalan"))
                Tasarim = Tasarim.Replace("@a_afiyat", NULA(VT, 0, "a_afiyat"))
                Tasarim = Tasarim.Replace("@a_sfiyat", NULA(VT, 0, "a_sfiyat"))
                Tasarim = Tasarim.Replace("@a_ofiyat1", NULA(VT, 0, "a_ofiyat1"))
                Tasarim = Tasarim.Replace("@a_ofiyat2", NULA(VT, 0, "a_ofiyat2"))
                Tasarim = Tasarim.Replace("@a_ofiyat3", NULA(VT, 0, "a_ofiyat3"))
                Tasarim = Tasarim.Replace("@a_ofiyat4", NULA(VT, 0, "a_ofiyat4"))
                Tasarim = Tasarim.Replace("@a_ofiyat5", NULA(VT, 0, "a_ofiyat5"))
                Tasarim = Tasarim.Replace("@a_ofiyat6", NULA(VT, 0, "a_ofiyat6"))

                Tasarim = Tasarim.Replace("@a_tl", BR_TL.ToString)
                Tasarim = Tasarim.Replace("@a_ytl", BR_YTL.ToString)

                Tasarim = Tasarim.Replace("@a_grup1", NULA(VT, 0, "a_grup1"))
                Tasarim = Tasarim.Replace("@a_grup2", NULA(VT, 0, "a_grup2"))
                Tasarim = Tasarim.Replace("@a_grup3", NULA(VT, 0, "a_grup3"))
                Tasarim = Tasarim.Replace("@a_kresim", NULA(VT, 0, "a_kresim"))
                Tasarim = Tasarim.Replace("@a_bresim", NULA(VT, 0, "a_bresim"))

                Tasarim = Tasarim.Replace("@a_tarih", TTAR.TARIH)
                Tasarim = Tasarim.Replace("@a_saat", TTAR.SAAT)
                ' The @a_kadet token always receives the constant "1".
                Tasarim = Tasarim.Replace("@a_kadet", "1")

                ' @TARİH and @SAAT receive the same date and time as @a_tarih and @a_saat.
                Tasarim = Tasarim.Replace("@TARİH", TTAR.TARIH)
                Tasarim = Tasarim.Replace("@SAAT", TTAR.SAAT)

                Tasarim = TURK(Tasarim, 0)
                ' Print adds vbNewLine after each filled copy, so consecutive copies are separated
                ' by a line break in out.txt.
                Print(1, Tasarim & vbNewLine)
            End If
        Next i

        FileClose(1)

        Try
            ' With Wait set to False, Shell returns as soon as yaz.bat is started, so the closing
            ' message can appear while the batch file is still printing.
            Shell("yaz.bat out.txt", AppWinStyle.Hide, False, -1)
        Catch ex As Exception
            MKUTU("Hata:" & ex.Message, "T", "Hata")
            Exit Sub
        End Try

        SORU("Bilgi", "Barkodlar yazdırılıyor. ", "T")

    End Sub

    ''' <summary>
    ''' Picks the barcode design file. The current directory is saved before the dialog and restored
    ''' after it, because barkod.yol, out.txt and yaz.bat are opened by relative name and the file
    ''' dialog can change the directory.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim dialog As New OpenFileDialog
        Dim BUL As String
        BUL = CurDir()
        dialog.Filter = "E-Yaz Barkod Tasarım (*.LDF)|*.LDF|Tüm Dosyalar (*.*)|*.*"
        dialog.FilterIndex = 1
        If dialog.ShowDialog() = DialogResult.OK Then
            TextBox42.Text = dialog.FileName.ToString
        End If
        TextBox42.Focus()
        ChDir(BUL)

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Dim SQL As String = ""
        Dim VT As New DataTable


        ' F5 proposes the next header id as the code: a highest a_id of 41 fills in "42".
        If e.KeyCode = Keys.F5 Then
            SQL = ""
            SQL = "SELECT MAX(a_id) AS EBID"
            SQL += " FROM " & KUL.tfrm & "flistem"

            VT = SQL_TABLO(B_SQL, SQL, "T", False, False, False)
            TextBox4.Text = NULN(VT, 0, "EBID") + 1
        End If

        If e.KeyCode = Keys.F6 Then
            ' F6 fills the code from BARKOD_URET("EAN13"), and F7 from Kod_URET, based on the text
            ' already typed and the existing a_kod values of flistem.
            TextBox4.Text = BARKOD_URET("EAN13")
            TextBox4.Focus()
        End If

        If e.KeyCode = Keys.F7 Then
            TextBox4.Text = Kod_URET(TextBox4.Text, KUL.tfrm & "flistem", "a_kod")
            TextBox4.Focus()
        End If

    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Dim CARI_FORM As New CARIHG
        ' KOD is cleared before the dialog, so an empty KOD afterwards means nothing was picked
        ' and TextBox5 keeps its value.
        CARI_FORM.KOD = ""
        CARI_FORM.ShowDialog()
        If CARI_FORM.KOD <> "" Then
            TextBox5.Text = CARI_FORM.KOD
        End If
        CARI_FORM.Dispose()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Handles the button inside an a_kod cell by opening the stock picker F_STOK. On a "SEC"
    ''' result with more than one picked row, all of them are appended through Secilenleri_Ekle.
    ''' Otherwise the single code is written into the current row, which raises
    ''' XGrid1_XGrid_CellValueChanged, and that handler does the lookup and fills the row.
    ''' </summary>
    Private Sub XGrid1_XGrid_But_Click(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles XGrid1.XGrid_But_Click
        '-----------------------------------------------------------
        Dim BASLIK As String = ""
        Dim SATIRI As Integer = 0
        Dim SEC_Sutunx As Integer = 0
        '-----------------------------------------------------------
        '-----------------------------------------------------------
        BASLIK = XGrid1.GridView1.FocusedColumn.Name
        SATIRI = XGrid1.Sec_Sat()
        SEC_Sutunx = XGrid1.GridView1.FocusedColumn.ColumnHandle
        '--------------------------------------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------------------------------------
        If Not Button7.Enabled Then
            SORU("Uyarı", "Kesinleşmiş belge düzeltilemez.", "T")
            Exit Sub
        End If
        '--------------------------------------------------------------------------------------------------------------------
        If BASLIK = "a_kod" Then
            F_STOK.ShowDialog()
            If F_STOK.Tag = "SEC" Then
                If F_STOK.DGV1.SelectedRowsCount > 1 Then
                    Secilenleri_Ekle(F_STOK.DGV1)

                    Exit Sub
                End If

                XGrid1.GridView1.SetRowCellValue(XGrid1.CurrentCell.RowIndex, "a_kod", F_STOK.KOD)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to edits of a_kod. A row without a stock id is filled by T_kalem_ekle, and a row
    ''' whose id differs from the card now found for its code goes to T_kalem_duzelt. SW is held
    ''' True around this work because both helpers write cells of the same row, which would
    ''' otherwise re-enter this handler.
    ''' </summary>
    Private Sub XGrid1_XGrid_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles XGrid1.XGrid_CellValueChanged
        If SW Then Exit Sub

        Dim BASLIK_ As String = ""
        Dim x_ As String = ""
        Dim VT As New DataTable
        Dim SQL1 As String = ""
        Dim SQL2 As String = ""
        Dim EFATNO As String = ""
        Dim ESERINO As String = ""
        Dim Ara_Toplam As Double = 0
        Dim Toplam As Double = 0
        Dim KDV As Double = 0
        Dim KDV_DAHIL As Double = 0
        Dim TUTAR As Double = 0
        Dim MALIYET As Double = 0
        Dim SUTUN As Integer = 0
        Dim SATIR As Integer = 0
        Dim Ara_Toplam_EST As Double = 0
        Dim KOLON_adi As String = ""
        Dim MIKTAR As Double = 0
        Dim FIYAT As Double = 0
        Dim ST_KAYIT As Long = 0
        Dim DP_KAYIT As Long = 0
        Dim DP_KAYIT_2 As Long = 0
        '-----------------------------------------------------------------------------------------------------
        SUTUN = e.Column.ColumnHandle
        SATIR = e.RowHandle
        '--------------------------------------------------------------------------------------------------------------------
        If SATIR < 0 Then SATIR = 0
        '--------------------------------------------------------------------------------------------------------------------
        BASLIK_ = e.Column.Name
        KOLON_adi = e.Column.Name
        '--------------------------------------------------------------------------------------------------------------------
        ST_KAYIT = XGrid1.X_NULN(SATIR, "a_id")
        '--------------------------------------------------------------------------------------------------------------------
        EFATNO = XGrid1.X_NULA(SATIR, "a_kod")
        '--------------------------------------------------------------------------------------------------------------------
        If Not Button7.Enabled Then Exit Sub

        SW = True

        If BASLIK_ = "a_kod" Then
            EFATNO = XGrid1.X_NULA(SATIR, "a_kod")
            If XGrid1.X_NULN(SATIR, "a_id") = 0 Then
                T_kalem_ekle(SATIR, EFATNO, 1)
            Else

                ST_KART.BUL(EFATNO)
                If Not XGrid1.X_NULN(SATIR, "a_id") = Val(ST_KART.SKART.S00_id) Then
                    T_kalem_duzelt(SATIR, EFATNO)
                End If

            End If

        End If
        SW = False
    End Sub


    ''' <summary>
    ''' Keyboard handling for the detail grid. Enter in column S moves on to the next row, or adds
    ''' one after the last filled row. Delete removes the focused row after confirmation. Insert
    ''' adds a row only when the last row already has a stock name. F3 opens a price or stock picker
    ''' depending on the column. Any key in the a_kod column then re-runs the stock lookup for the
    ''' row captured on entry.
    ''' </summary>
    Private Sub XGrid1_XGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles XGrid1.XGrid_KeyDown
        '-----------------------------------------------------------------------------------------------------
        Dim KolonNo As Integer = 0
        Dim SATIR As Integer = 0
        Dim ESERINO As String = ""
        Dim EFATNO As String = ""
        Dim ADET As Double = 0
        Dim DFISNO As Long = 0
        Dim FIYAT As Double = 0
        Dim ACIKLAMA As String = ""
        Dim VT As New DataTable
        Dim KULL As String = ""
        Dim AVAL_SUT_ As Double = 0
        '---------------------------------------------------------------------------------------------------
        KolonNo = XGrid1.CurrentCell.ColIndex
        SATIR = XGrid1.CurrentCell.RowIndex
        '-------------------------------------------------------------------------------------------------------------
        Dim Plasiyer As Integer = 0
        Dim Oda As Integer = 0
        '-------------------------------------------------------------------------------------------------------------
        Dim BASLIK As String = ""
        '--------------------------------------------------------------------------------------------------------------------
        BASLIK = XGrid1.GridView1.FocusedColumn.Name
        '--------------------------------------------------------------------------------------------------------------------
        If Not Button7.Enabled Then Exit Sub
        '--------------------------------------------------------------------------------------------------------------------
        If e.KeyCode = Keys.Enter Then
            If BASLIK = "S" Then
                ' A row counts as filled once a_adi is not empty, which happens only after a
                ' successful stock lookup.
                If Not XGrid1.X_NULA(XGrid1.CurrentCell.RowIndex, "a_adi") = "" Then
                    If XGrid1.GridView1.RowCount - 1 = XGrid1.CurrentCell.RowIndex Then
                        XGrid1.GridView1.AddNewRow()
                        XGrid1.GridView1.FocusedRowHandle = XGrid1.GridView1.RowCount
                        XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
                    Else
                        XGrid1.GridView1.ClearSelection()
                        XGrid1.Focus()
                        XGrid1.GridView1.SelectRow(XGrid1.CurrentCell.RowIndex + 1)
                        XGrid1.X_Secili_Satir = XGrid1.CurrentCell.RowIndex + 1
                        XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
                    End If
                Else

                    XGrid1.GridView1.ClearSelection()
                    XGrid1.Focus()
                    XGrid1.GridView1.SelectRow(XGrid1.CurrentCell.RowIndex)
                    XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
                End If
            End If
        End If

        '--------------------------------------------------------------------------------------------------------------------
        If e.KeyCode = Keys.Delete Then
            If MKUTU("Seçilen Satırın Fişden Çıkartılmasını İstiyormusunu?", "HE", "Uyarı") = XL_Hayir Then Exit Sub
            XGrid1.GridView1.DeleteRow(XGrid1.GridView1.FocusedRowHandle)
            ' Deleting the last row adds a blank one, so the grid never stays empty.
            If XGrid1.Rows.Count = 0 Then
                XGrid1.GridView1.AddNewRow()
                XGrid1.GridView1.FocusedRowHandle = XGrid1.GridView1.RowCount
                XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")


            End If

        End If
        If e.KeyCode = Keys.Insert Then
            ' Insert never stacks blank rows. With rows 0 to 4 where row 4 has no name yet, it
            ' selects row 4 instead of adding row 5.
            If Not XGrid1.X_NULA(XGrid1.RowCount - 1, "a_adi") = "" Or XGrid1.RowCount <= 0 Then
                XGrid1.GridView1.AddNewRow()
                XGrid1.GridView1.FocusedRowHandle = XGrid1.GridView1.RowCount
                XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
            Else

                XGrid1.GridView1.ClearSelection()
                XGrid1.X_Secili_Satir = XGrid1.GridView1.RowCount - 1
                XGrid1.Focus()
                XGrid1.GridView1.SelectRow(XGrid1.GridView1.RowCount - 1)
                XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
            End If
        End If
        '-----------------------------------------------------------------------------------------------------------------
        If BASLIK = "a_sfiyat" Or BASLIK = "a_afiyat" Then
            '---------------------------------------------------------------------------------
            Dim MALIYET As Double = 0
            Dim Iskontolu_Maliyet, Iskontolu_Kar, KDV_DAHIL_Fiyat As Double
            Dim Iskontolu_Maliyet_Listeli, Iskontolu_Kar_Listeli As Double
            '---------------------------------------------------------------------------------
            If e.KeyCode = Keys.F3 Then
                '-----------------------------------------------------------------------
                Dim FRM As New STOKFIYAT
                FRM.S_KODU.Text = XGrid1.X_NULA(XGrid1.CurrentCell.RowIndex, "a_kod")
                FRM.S_ADI.Text = XGrid1.X_NULA(XGrid1.CurrentCell.RowIndex, "a_adi")
                FRM.C_KODU.Text = 0
                FRM.C_ADI.Text = ""
                FRM.DOLDUR()
                FRM.ShowDialog()
                SW = True
                '-----------------------------------------------------------------------------------------------------------------
                If FRM.FIYAT.Text = "" Then
                Else
                    If BASLIK = "a_sfiyat" Then
                        XGrid1.GridView1.SetRowCellValue(XGrid1.CurrentCell.RowIndex, "a_sfiyat", FRM.FIYAT.Text)
                        XGrid1.Focus()
                        XGrid1.GridView1.Focus()
                        XGrid1.GridView1.FocusedRowHandle = XGrid1.CurrentCell.RowIndex
                        XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_sfiyat")
                    End If
                    If BASLIK = "a_afiyat" Then
                        XGrid1.GridView1.SetRowCellValue(XGrid1.CurrentCell.RowIndex, "a_afiyat", FRM.FIYAT.Text)
                        XGrid1.Focus()
                        XGrid1.GridView1.Focus()
                        XGrid1.GridView1.FocusedRowHandle = XGrid1.CurrentCell.RowIndex
                        XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_afiyat")
                    End If

                End If
                '-----------------------------------------------------------------------------------------------------------------
                SW = False
                FRM.Dispose()
            End If

        End If

        '--------------------------------------------------------------------------------------------------------------------

        If BASLIK = "a_kod" Then
            If e.KeyCode = Keys.F3 Then
                ' Shift or Control selects F_STOK's search mode and seeds it with the row's
                ' current code; a plain F3 leaves ARA_TUR and ARA_DEG as they were.
                If e.Shift = True Then
                    F_STOK.ARA_TUR = "F3, SHİFT"
                    F_STOK.ARA_DEG = XGrid1.X_NULA(XGrid1.Sec_Sat(), "a_kod")
                End If
                If e.Control = True Then
                    F_STOK.ARA_TUR = "F3, CONTROL"
                    F_STOK.ARA_DEG = XGrid1.X_NULA(XGrid1.Sec_Sat(), "a_kod")
                End If
                F_STOK.ShowDialog()
                ' AndAlso means SelectedRowsCount is read only after a "SEC" result.
                If F_STOK.Tag = "SEC" AndAlso F_STOK.DGV1.SelectedRowsCount > 1 Then
                    Secilenleri_Ekle(F_STOK.DGV1)

                    Exit Sub
                End If
                If F_STOK.Tag = "SEC" Then

                    XGrid1.GridView1.SetRowCellValue(XGrid1.CurrentCell.RowIndex, "a_kod", F_STOK.KOD)

                End If
            End If


            ' This block runs for every key handled in the a_kod column, not only F3, using the
            ' SATIR read when the handler started. When the row's id already matches the card
            ' found for its code, nothing changes.
            EFATNO = XGrid1.X_NULA(SATIR, "a_kod")

            If EFATNO <> "" Then
                If XGrid1.X_NULN(SATIR, "a_id") = 0 Then
                    T_kalem_ekle(SATIR, EFATNO, 1)
                Else

                    ST_KART.BUL(EFATNO)
                    If Not XGrid1.X_NULN(SATIR, "a_id") = Val(ST_KART.SKART.S00_id) Then
                        T_kalem_duzelt(SATIR, EFATNO)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles key presses inside a cell editor with the same Insert and F3 behaviour as
    ''' XGrid1_XGrid_KeyDown, but without the follow-up lookup. A code written here is turned into a
    ''' filled row by XGrid1_XGrid_CellValueChanged.
    ''' </summary>
    Private Sub XGrid1_XGrid_Text_KeyDown(sender As Object, e As KeyEventArgs) Handles XGrid1.XGrid_Text_KeyDown
        '-----------------------------------------------------------------------------------------------------
        Dim KolonNo As Integer = 0
        Dim SATIR As Integer = 0
        '---------------------------------------------------------------------------------------------------
        Dim SATIR_ As Integer = 0
        SATIR_ = XGrid1.CurrentCell.RowIndex
        '--------------------------------------------------------------------------------------------------------------------
        Dim BASLIK As String = ""
        BASLIK = XGrid1.GridView1.FocusedColumn.Name
        '--------------------------------------------------------------------------------------------------------------------
        If Not Button7.Enabled Then Exit Sub
        '--------------------------------------------------------------------------------------------------------------------
        If e.KeyCode = Keys.Insert Then
            If Not XGrid1.X_NULA(XGrid1.RowCount - 1, "a_adi") = "" Then
                XGrid1.GridView1.AddNewRow()
                XGrid1.GridView1.FocusedRowHandle = XGrid1.GridView1.RowCount
                XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
            Else
                XGrid1.GridView1.ClearSelection()
                XGrid1.X_Secili_Satir = XGrid1.GridView1.RowCount - 1
                XGrid1.Focus()
                XGrid1.GridView1.SelectRow(XGrid1.GridView1.RowCount - 1)
                XGrid1.GridView1.FocusedColumn = XGrid1.GridView1.Columns("a_kod")
            End If
        End If
        '--------------------------------------------------------------------------------------------------------------------
        If BASLIK = "a_kod" Then
            If e.KeyCode = Keys.F3 Then
                If e.Shift = True Then
                    F_STOK.ARA_TUR = "F3, SHİFT"
                    F_STOK.ARA_DEG = XGrid1.X_NULA(XGrid1.Sec_Sat(), "a_kod")
                End If
                If e.Control = True Then
                    F_STOK.ARA_TUR = "F3, CONTROL"
                    F_STOK.ARA_DEG = XGrid1.X_NULA(XGrid1.Sec_Sat(), "a_kod")
                End If
                '-----------------------------------------------------------------------------------
                F_STOK.ShowDialog()
                If F_STOK.Tag = "SEC" AndAlso F_STOK.DGV1.SelectedRowsCount > 1 Then
                    Secilenleri_Ekle(F_STOK.DGV1)

                    Exit Sub
                End If
                If F_STOK.Tag = "SEC" Then
                    XGrid1.GridView1.SetRowCellValue(XGrid1.CurrentCell.RowIndex, "a_kod", F_STOK.KOD)
                End If
                '-----------------------------------------------------------------------------------
            End If
        End If
    End Sub

    Private Sub XGrid1_Load(sender As Object, e As EventArgs) Handles XGrid1.Load

    End Sub
End Class
