' A search-and-pick form for records in the table named by KUL.tfrm & "cari": the caller reads
' KOD, ADI and ID after the form hides itself. Load defines the eleven grid columns, applies
' KOLON_OKU and fills the search and group combo boxes. XBUL_Click builds a WHERE clause from
' those controls and a select list from the user's saved column rows (or a fixed default), then
' binds the result to DGV1 and may colour rows with a nonzero a_risklim. Selecting by button,
' double-click or Enter runs sec, which copies the current row into the public fields and hides
' the form; Exit and closing also just hide it.
Imports System.Data.SqlClient
Imports eyaz.eyazdll4
Imports DevExpress.XtraEditors

Public Class CARI_Y
    ''' <summary>
    ''' FROM table for every search; it is empty until Load sets it, so a search must not run before
    ''' Load.
    ''' </summary>
    Public TABLO As String = ""
    ''' <summary>
    ''' Result fields filled by sec; sec resets them to "", "" and 0 first, so a caller sees empty
    ''' values when no row was picked.
    ''' </summary>
    Public KOD As String
    Public ADI As String
    Public ID As Long

    ''' <summary>
    ''' Walks every grid row and, where a_risklim is nonzero, paints the eleven named cells red with
    ''' white text. Cells are looked up by the column names given in Load, so those names must stay
    ''' in step. It runs after each search and each sort, only when parameter "041" equals XL_Evet.
    ''' </summary>
    Public Sub Renklendir()
        Dim sat As Integer = 0
        Dim renk As System.Drawing.Color = System.Drawing.Color.Red
        Dim yazirengi As System.Drawing.Color = System.Drawing.Color.White
        ' Paired with FARE(Me, 0) after the loop; XBUL_Click uses the same pairing around its
        ' query.
        FARE(Me, 1)
        For sat = 0 To Me.DGV1.Rows.Count - 1
            If NULN(Me.DGV1, sat, "a_risklim") <> 0 Then
                Me.DGV1("a_kod", sat).Style.BackColor = renk
                Me.DGV1("a_adi", sat).Style.BackColor = renk
                Me.DGV1("a_bakiye", sat).Style.BackColor = renk
                Me.DGV1("a_bakiyetur", sat).Style.BackColor = renk
                Me.DGV1("a_id", sat).Style.BackColor = renk
                Me.DGV1("a_barkod", sat).Style.BackColor = renk
                Me.DGV1("a_ftel", sat).Style.BackColor = renk
                Me.DGV1("a_fgsm", sat).Style.BackColor = renk
                Me.DGV1("a_aadi", sat).Style.BackColor = renk
                Me.DGV1("a_ilgili", sat).Style.BackColor = renk
                Me.DGV1("a_risklim", sat).Style.BackColor = renk

                Me.DGV1("a_kod", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_adi", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_bakiye", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_bakiyetur", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_id", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_barkod", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_ftel", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_fgsm", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_aadi", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_ilgili", sat).Style.ForeColor = yazirengi
                Me.DGV1("a_risklim", sat).Style.ForeColor = yazirengi

            End If
        Next sat
        FARE(Me, 0)
    End Sub

    ''' <summary>
    ''' Reads the grid's current row. With no current cell the property access throws, the catch
    ''' shows a warning and the form stays visible. A negative row index exits quietly with the
    ''' fields still empty.
    ''' </summary>
    Public Sub sec()
        KOD = ""
        ADI = ""
        ID = 0
        Try
            If Me.DGV1.CurrentCell.RowIndex < 0 Then Exit Sub
            KOD = Trim(Me.DGV1("a_kod", Me.DGV1.CurrentCell.RowIndex).Value)
            ADI = Trim(Me.DGV1("a_adi", Me.DGV1.CurrentCell.RowIndex).Value)
            ' Val turns the cell text into a number, e.g. "125" gives 125; text that does not
            ' start with a digit gives 0.
            ID = Val(Trim(Me.DGV1("a_id", Me.DGV1.CurrentCell.RowIndex).Value))
        Catch ex As Exception
            SORU("Uyarı", "Seçilmek istenilen kayıt belirtilmemiş.", "T")
            Exit Sub
        End Try
        ' Hiding instead of closing keeps the instance alive so the caller can still read KOD, ADI
        ' and ID.
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the search column list (ComboBox1) and operator list (ComboBox4). A blank first item
    ''' means "no main filter". The item texts must match the Case labels in XBUL_Click exactly, or
    ''' the choice maps to no column or operator.
    ''' </summary>
    Public Sub form_ilkle()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("")
        ComboBox1.Items.Add("Kodu")
        ComboBox1.Items.Add("Adı")
        ComboBox1.Items.Add("Barkodu")
        ComboBox1.Items.Add("Cep Telefonu")
        ComboBox1.Items.Add("Telefon")
        ComboBox1.Items.Add("Alternatif Adı")

        ComboBox4.Items.Add("")
        ComboBox4.Items.Add("Eşit")
        ComboBox4.Items.Add("Benzer")
        ComboBox4.Items.Add("Eşit Değil")
        ComboBox4.Items.Add("Büyük")
        ComboBox4.Items.Add("Küçük")
        ' The default search is by name, using Like.
        ComboBox1.Text = "Adı"
        ComboBox4.Text = "Benzer"
        hturyuk()
        hguryuk()
    End Sub
    ''' <summary>
    ''' Loads every a_adi from the "cariht" lookup table, sorted, into ComboBox2 behind a blank
    ''' item. The blank item stays selected, so no a_htur filter applies until the user picks one.
    ''' </summary>
    Public Sub hturyuk()
        Dim sorgu As String
        Dim dt As New DataTable()
        Dim r As Integer = 0
        Dim s As Integer = 0
        sorgu = ""
        sorgu = "Select a_adi"
        sorgu = sorgu & " From " & KUL.tfrm & "cariht"
        sorgu = sorgu & " Order By a_adi"
        dt = SQL_TABLO(B_SQL, sorgu, "T")
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("")
        For r = 0 To dt.Rows.Count - 1
            ComboBox2.Items.Add(Trim(NULA(dt, r, "a_adi")))
            s = s + 1
        Next r
        ComboBox2.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Same as hturyuk, but reads the "carihg" table into ComboBox3, which later filters a_hgrp.
    ''' </summary>
    Public Sub hguryuk()
        Dim sorgu As String
        Dim dt As New DataTable()
        Dim r As Integer = 0
        Dim s As Integer = 0
        sorgu = ""
        sorgu = "Select a_adi"
        sorgu = sorgu & " From " & KUL.tfrm & "carihg"
        sorgu = sorgu & " Order By a_adi"
        dt = SQL_TABLO(B_SQL, sorgu, "T")
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("")
        For r = 0 To dt.Rows.Count - 1
            ComboBox3.Items.Add(Trim(NULA(dt, r, "a_adi")))
            s = s + 1
        Next r
        ComboBox3.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Builds and runs the search query in three parts: a WHERE clause, a select list, and the load
    ''' and colouring of the grid.
    ''' </summary>
    Private Sub XBUL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XBUL.Click

        Dim kolon As String
        Dim kriter As String
        Dim kolon2 As String = ""
        Dim oper As String = ""
        Dim yanoper As String = ""
        Dim icinde As String = ""
        Dim sorgu As String = ""

        Dim fltr As String = ""
        Dim dt As New DataTable()
        Dim r As Integer = 0

        Dim XMLOku As New DataSet()

        ' The main filter is built only when a column, an operator and non-blank text are all
        ' given; otherwise fltr stays empty and only the group filters below can apply.
        If Me.ComboBox1.GetItemText(Me.ComboBox1.SelectedItem).ToString <> "" Then
            If Me.ComboBox4.GetItemText(Me.ComboBox4.SelectedItem).ToString <> "" Then
                If Trim(Me.TextBox1.Text) <> "" Then
                    kolon = Me.ComboBox1.GetItemText(Me.ComboBox1.SelectedItem).ToString
                    Select Case kolon
                        Case "Kodu"
                            kolon2 = "a_kod"
                        Case "Adı"
                            kolon2 = "a_adi"
                        Case "Barkodu"
                            kolon2 = "a_barkod"
                        Case "Telefon"
                            kolon2 = "a_ftel"
                        Case "Cep Telefonu"
                            kolon2 = "a_fgsm"
                        Case "Alternatif Adı"
                            kolon2 = "a_aadi"
                    End Select
                    kriter = Me.ComboBox4.GetItemText(Me.ComboBox4.SelectedItem).ToString
                    ' Like always adds % after the text, and CheckBox1 also adds % before it. Text
                    ' "ali" under "Benzer" gives " Where a_adi Like 'ali%'", or "'%ali%'" when the
                    ' box is checked. The other operators compare against the quoted text with no
                    ' wildcards.
                    Select Case kriter
                        Case "Eşit"
                            oper = "="
                            icinde = ""
                            yanoper = ""
                        Case "Benzer"
                            oper = "Like"
                            icinde = "%"
                            If Me.CheckBox1.Checked = True Then
                                yanoper = "%"
                            Else
                                yanoper = ""
                            End If
                        Case "Eşit Değil"
                            oper = "<>"
                            icinde = ""
                            yanoper = ""
                        Case "Büyük"
                            oper = ">"
                            icinde = ""
                            yanoper = ""
                        Case "Küçük"
                            oper = "<"
                            icinde = ""
                            yanoper = ""
                    End Select
                    ' Single quotes in the text are doubled, so O'Neil becomes 'O''Neil'. The text
                    ' is not trimmed here, so leading or trailing spaces become part of the
                    ' compared value.
                    fltr = " Where " & kolon2 & " " & oper & " '" & yanoper & Replace(Me.TextBox1.Text, "'", "''") & icinde & "'"
                End If
            End If
        End If
        ' Each group choice adds a prefix match. It starts the clause with "where" when fltr is
        ' still empty, or joins with "and" otherwise. With no main filter and ComboBox2 = X, the
        ' result is " where a_htur like 'X%'".
        If Me.ComboBox2.Text <> "" Then
            If fltr = "" Then
                fltr = " where a_htur like '" & Replace(Me.ComboBox2.Text, "'", "''") & "%'"
            Else
                fltr = fltr & " and a_htur like '" & Replace(Me.ComboBox2.Text, "'", "''") & "%'"
            End If
        End If

        If Me.ComboBox3.Text <> "" Then
            If fltr = "" Then
                fltr = " where a_hgrp like '" & Replace(Me.ComboBox3.Text, "'", "''") & "%'"
            Else
                fltr = fltr & " and a_hgrp like '" & Replace(Me.ComboBox3.Text, "'", "''") & "%'"
            End If
        End If

        ' A single space keeps the query free of a WHERE clause when no filter was given.
        If fltr = "" Then
            fltr = " "
        End If
        sorgu = ""
        ' Looks up this user's saved column rows for DGV1 on this form, keyed by 'SYS', the form
        ' name and Val(KUL.KOD), ordered by a_sira so the select list follows the saved order.
        sorgu = "SELECT a_proje, a_form, a_dgvname, a_colname, a_userid, a_sira, a_genislik"
        sorgu = sorgu & " FROM tbl_DGV_COL_SET"
        sorgu = sorgu & " WHERE "
        sorgu = sorgu & " (a_proje = 'SYS') AND "
        sorgu = sorgu & " (a_form = '" & Me.Name & "') AND "
        sorgu = sorgu & " (a_dgvname = 'DGV1') AND "
        sorgu = sorgu & " (a_userid = " & Val(KUL.KOD) & ")"
        sorgu = sorgu & " ORDER BY a_sira"
        '--------------------------------------------
        dt = SQL_TABLO(sorgu, "T")
        ' With saved rows, only the eleven known column names are copied into the select list; any
        ' other a_colname value is skipped.
        If dt.Rows.Count <> 0 Then
            sorgu = ""
            sorgu = "SELECT   "

            For r = 0 To dt.Rows.Count - 1
                Dim xcol As String = NULA(dt, r, "a_colname")
                Select Case xcol

                    Case "a_kod"
                        sorgu = sorgu & " a_kod,"

                    Case "a_adi"
                        sorgu = sorgu & " a_adi,"

                    Case "a_bakiye"
                        sorgu = sorgu & " a_bakiye,"

                    Case "a_bakiyetur"
                        sorgu = sorgu & " a_bakiyetur,"

                    Case "a_id"
                        sorgu = sorgu & " a_id,"

                    Case "a_barkod"
                        sorgu = sorgu & " a_barkod,"

                    Case "a_ftel"
                        sorgu = sorgu & " a_ftel,"


                    Case "a_fgsm"
                        sorgu = sorgu & " a_fgsm,"

                    Case "a_aadi"
                        sorgu = sorgu & " a_aadi,"

                    Case "a_ilgili"
                        sorgu = sorgu & " a_ilgili,"

                    Case "a_risklim"
                        sorgu = sorgu & " a_risklim,"
                End Select
            Next r
            ' Mid drops the last character, which is the comma after the final appended column.
            sorgu = Mid(sorgu, 1, Len(sorgu) - 1)
        Else
            ' With no saved rows, all eleven grid columns are selected in a fixed order.
            sorgu = ""
            sorgu = "SELECT   "
            sorgu = sorgu & " a_kod,"
            sorgu = sorgu & " a_adi,"
            sorgu = sorgu & " a_bakiye,"
            sorgu = sorgu & " a_bakiyetur,"
            sorgu = sorgu & " a_id,"
            sorgu = sorgu & " a_barkod,"
            sorgu = sorgu & " a_ftel,"
            sorgu = sorgu & " a_fgsm,"
            sorgu = sorgu & " a_aadi,"
            sorgu = sorgu & " a_ilgili,"
            sorgu = sorgu & " a_risklim"

        End If


        sorgu = sorgu & " From " & TABLO
        sorgu = sorgu & fltr


        '-------------------------------------------
        Me.XBUL.Enabled = False
        FARE(Me, 1)
        dt = SQL_TABLO(sorgu, TABLO)
        Me.DGV1.DataSource = dt
        ' The window title shows the number of rows found.
        Me.Text = "Cari Hesap Listesi     ( Bulunan Kayıt Sayısı : " & dt.Rows.Count & " ) "
        If Parametre(-1, "041") = XL_Evet Then
            Call Renklendir()

        End If
        FARE(Me, 0)
        Me.XBUL.Enabled = True
    End Sub
    ''' <summary>
    ''' Exit only hides the form; KOD, ADI and ID keep whatever the last sec call left in them.
    ''' </summary>
    Private Sub XCIK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XCIK.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Hides the form the same way as XCIK; the closing itself is not cancelled here.
    ''' </summary>
    Private Sub CARI_Y_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Order matters here: the table name first, then the grid columns, then KOLON_OKU on the
    ''' finished grid, then the combo boxes and the CheckBox1 default.
    ''' </summary>
    Private Sub CARI_Y_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TABLO = KUL.tfrm & "cari"
        Dim b As System.Drawing.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Dim izg As New IZGARA2
        With izg
            ' The names passed here ("a_kod", "a_adi", ...) are the ones that sec, Renklendir and
            ' XBUL's select list all refer to.
            Call .Kolon_Ekle(Me.DGV1, "T", 0, "Cari Kodu", "a_kod", 120, 50, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '0 Kodu
            Call .Kolon_Ekle(Me.DGV1, "T", 1, "Cari Adı", "a_adi", 270, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '1 Adı
            Call .Kolon_Ekle(Me.DGV1, "T", 2, "Bakiyesi", "a_bakiye", 150, 20, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '2 Bakiye
            Call .Kolon_Ekle(Me.DGV1, "T", 3, "(B/A)", "a_bakiyetur", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '3 Bakiye Türü
            Call .Kolon_Ekle(Me.DGV1, "T", 4, "Cep Telefonu", "a_fgsm", 120, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '4 Cep Telefonu
            Call .Kolon_Ekle(Me.DGV1, "T", 5, "Telefonu", "a_ftel", 120, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '5 Telefonu
            Call .Kolon_Ekle(Me.DGV1, "T", 6, "Cari Id", "a_id", 5, 20, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '6 Id
            Call .Kolon_Ekle(Me.DGV1, "T", 7, "Barkodu", "a_barkod", 120, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '7 Barkodu
            Call .Kolon_Ekle(Me.DGV1, "T", 8, "Alternatif Adı", "a_aadi", 270, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '8 Alternatif Adı
            Call .Kolon_Ekle(Me.DGV1, "T", 9, "İlgili Kişi", "a_ilgili", 270, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '9 İlgili Kişi
            Call .Kolon_Ekle(Me.DGV1, "T", 10, "Risk Limiti", "a_risklim", 20, 120, "", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, b) '10 Risk Limiti
        End With
        Call KOLON_OKU("DGV1", Me.DGV1, Me)
        Call Me.form_ilkle()
        '---------------------------------------------------------------------------------------
        If Parametre(-1, "021") = "1" Then
            Me.CheckBox1.Checked = True
        Else
            Me.CheckBox1.Checked = False
        End If
    End Sub

    Private Sub XSEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XSEC.Click
        Call sec()
    End Sub

    ''' <summary>
    ''' Enter runs the search and moves focus to the grid, where a second Enter selects through
    ''' DGV1_KeyDown. Marking the key handled keeps it out of the text box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True

            Call XBUL_Click(sender, e)
            Me.DGV1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Escape in the search box hides the form, the same as the Exit button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Call XCIK_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves through the search controls in order: ComboBox1, then ComboBox4, then TextBox1.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            Me.ComboBox4.Focus()
        End If

    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            Me.TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Saves the grid's current column layout through Tablo_Kolon_Kaydet, then confirms and returns
    ''' focus to the grid.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call Tablo_Kolon_Kaydet("DGV1", Me.DGV1, Me)
        SORU("Bilgi", "Tablo Kolon Ayarları Kaydedildi", "T")
        Me.DGV1.Focus()
    End Sub
    Private Sub DGV1_ColumnSortModeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DGV1.ColumnSortModeChanged

    End Sub

    Private Sub DGV1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV1.DoubleClick
        Call sec()
    End Sub

    ''' <summary>
    ''' Enter in the grid selects the current row. Escape goes back to the search box instead of
    ''' hiding the form.
    ''' </summary>
    Private Sub DGV1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Call XSEC_Click(sender, e)

        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.TextBox1.Focus()
        End If
    End Sub

    Private Sub DGV1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV1.CellContentClick

    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so colouring is applied again under the same parameter "041"
    ''' check.
    ''' </summary>
    Private Sub DGV1_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV1.Sorted
        If Parametre(-1, "041") = XL_Evet Then
            Call Renklendir()

        End If
    End Sub
End Class
