' A form pairs a row-editing grid (KDV rate, section code, section description and a trailing "S"
' column) with many text boxes and combo boxes. Grid1_Yukle builds the five grid columns, and
' TEMIZLE blanks every input, reloads the grid from sys_kdvkisim rows whose a_cihaz is -1, and
' parks the current cell on row 0. The public EYAZ_ methods receive a control name or a grid cell,
' and they act only when the cell's grid parent is named "TGrid1". EYAZ_GridEnter moves the caret
' to the next row, adding a row when needed. H_Hucre is shared by TEMIZLE and EYAZ_GridHucreYeri
' to remember the previously current cell.
Imports eyaz
Partial Public Class Cihaz
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents Button12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TGrid1 As eyaz.TGrid
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ComboBox21 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ComboBox22 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox23 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox24 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox25 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox26 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox27 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox28 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox29 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox31 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Escape is marked handled so the key press stops here; every other character passes through
    ''' untouched.
    ''' </summary>
    Public Sub EYAZ_KeyPress(ByVal Ad As String, ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Escape)
                e.Handled = True
        End Select
    End Sub

    Public Sub EYAZ_KeyDown(ByVal Ad As String, ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F3
                Select Case Ad
                    Case "Tmetin3"
                End Select
        End Select
    End Sub

    Public Sub EYAZ_LostFocus(ByVal Ad As String, ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TBL As New DataTable
        Select Case Ad
            Case "Tmetin3"
        End Select
    End Sub

    Public Sub EYAZ_GridTusBas(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal H As System.Windows.Forms.DataGridViewCell)
    End Sub

    Public Sub EYAZ_GridKirilim(ByVal H As System.Windows.Forms.DataGridViewCell)
    End Sub


    ''' <summary>
    ''' Enter moves to a new row only from the "S" column or from the column just before it; for
    ''' example, at column 3 (a_ack) the lookahead finds "S" at index 4 and the caret moves, while
    ''' at column 1 it finds "a_kisim" and nothing happens.
    ''' </summary>
    Public Sub EYAZ_GridEnter(ByVal H As System.Windows.Forms.DataGridViewCell)
        Dim sql As String = ""
        Dim TBL As New DataTable
        Dim i_kod As Double = 0
        Dim i_kodu As String = ""
        Dim tky As String = ""
        Dim Yapc As String = ""
        Dim k_kod As Double = 0
        Dim k_say As Double = 0
        Dim k_fiy As Double = 0
        Dim Kolon As String = ""
        Dim k_irsay As Double = 0
        Dim i As Integer = 0
        Dim k As Integer = 0

        i = H.ColumnIndex
        k = H.RowIndex
        If H.DataGridView.Parent.Name = "TGrid1" Then
            Kolon = TGrid1.DGV.Columns(i).Name
            If Kolon <> "S" Then
                ' On the last column i + 1 is out of range; the exception is swallowed and Kolon
                ' keeps the current column's name, which is "S" there anyway.
                Try
                    Kolon = TGrid1.DGV.Columns(i + 1).Name
                Catch ex As Exception
                End Try
            End If


            If Kolon = "S" Then
                ' A row exists below only when k is under RowCount - 1; for example, with RowCount
                ' 3, k = 1 moves to row 2, while k = 2 falls to the append branch.
                If k < TGrid1.DGV.RowCount - 1 Then
                    ' Committing the pending edit before CurrentCell changes keeps the typed value
                    ' in its cell rather than losing it on the move.
                    TGrid1.DGV.EndEdit()


                    ' Column 0 is the narrow "bos" column, so the caret lands at the start of the
                    ' next row and edit mode opens there at once.
                    Dim sl As DataGridViewCell = TGrid1.DGV(0, k + 1)
                    TGrid1.DGV.CurrentCell = sl
                    TGrid1.DGV.BeginEdit(True)

                  
                Else
                    TGrid1.DGV.EndEdit()

                    ' On the last row a blank row is appended and its first cell receives the
                    ' caret, so pressing Enter at the end keeps extending the grid.
                    TGrid1.DGV.Rows.Add()
                    Dim sl As DataGridViewCell = TGrid1.DGV(0, TGrid1.DGV.Rows.Count - 1)
                    TGrid1.DGV.CurrentCell = sl
                    TGrid1.DGV.BeginEdit(True)

                  

                End If
            End If
        End If

    End Sub

    Public Sub EYAZ_Click(ByVal Ad As String, ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub EYAZ_GridTus(ByVal e As System.Windows.Forms.Keys, ByVal H As System.Windows.Forms.DataGridViewCell)
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim sql As String = ""

        Dim SonKod As Long
        Dim SonSay As Double
        Dim SonIndi As Long
        Dim SonFiyat As Double
        Dim Eski As String = ""
        Dim TBL As New DataTable
        Dim Kolon As String = ""
        Dim Yeni As Double

        i = H.ColumnIndex
        k = H.RowIndex

        If H.DataGridView.Parent.Name = "TGrid1" Then
            Select Case UCase(e.ToString)
                Case "F3"
            End Select
        End If

        If TGrid1.DGV.Columns(i).Name = "a_kod" Then

        End If
    End Sub


    ''' <summary>
    ''' Acts on the cell being left rather than the one entered: H_Hucre still holds the previous
    ''' cell, whose column and row are read before H_Hucre is moved to H.
    ''' </summary>
    Public Sub EYAZ_GridHucreYeri(ByVal H As System.Windows.Forms.DataGridViewCell)
        Dim SQL As String = ""
        Dim TBL As New DataTable
        Dim Kolon As String = ""
        Dim ltur As String = ""
        Dim say As String = ""
        Dim fiy As String = ""
        Dim kno As Double = 0
        Dim bkod As Double
        Dim bsay As Double
        Dim bfiy As Double

        Dim i As Integer
        Dim k As Integer
        Dim uzun As Double
        Dim sonnumara As Integer
        Dim Uz As Double
        Dim fisayısı As Double
        Dim fatID As Long

        ' On the very first call there is no previous cell, so the incoming cell stands in for it.
        If H_Hucre Is Nothing Then H_Hucre = H

        i = H_Hucre.ColumnIndex
        k = H_Hucre.RowIndex
        If H.DataGridView.Parent.Name = "TGrid1" Then
            Kolon = TGrid1.DGV.Columns(i).Name
            If Kolon = "a_kod" Then

                ' The edit is committed first so that the value read from the a_kod cell is the
                ' one just typed.
                TGrid1.DGV.EndEdit()
                ltur = TGrid1.DGV.Item("a_kod", k).Value

            End If
            ' H_Hucre advances only for cells of TGrid1, so a cell from another grid leaves the
            ' remembered cell unchanged.
            H_Hucre = H

        End If
    End Sub

    ''' <summary>
    ''' Columns are added in index order 0 to 4, and their field names (bos, a_oran, a_kisim, a_ack,
    ''' S) match the aliases selected in TEMIZLE.
    ''' </summary>
    Sub Grid1_Yukle()
        TGrid1.eyaz_Yukle(Me, False, False, False, True, True, "TGrid1")
        TGrid1.eyaz_Kolon_Ekle2("T0", 0, " ", "bos", 5, 5, "0", "", 4, False, True, False, Color.WhiteSmoke, Color.Blue)
        TGrid1.eyaz_Kolon_Ekle2("R", 1, "Kdv Oranı", "a_oran", 150, 10, "", "", 0, False, True, False, Color.WhiteSmoke, Color.Blue)
        TGrid1.eyaz_Kolon_Ekle2("T", 2, "Kısım Kodu", "a_kisim", 150, 30, "", "", 0, False, True, False, Color.WhiteSmoke, Color.Blue)
        TGrid1.eyaz_Kolon_Ekle2("T", 3, "Kısım Açıklaması", "a_ack", 250, 50, "", "", 0, False, True, False, Color.WhiteSmoke, Color.Blue)
        ' This must remain the last column and keep the name "S", because EYAZ_GridEnter decides
        ' row movement by testing for that exact name.
        TGrid1.eyaz_Kolon_Ekle2("T0", 4, "S", "S", 40, 40, "", "", 0, False, True, False, Color.Red, Color.White)

        ' The grid starts with one empty row so there is a cell to edit before any data is loaded.
        TGrid1.DGV.RowCount = 1

    End Sub


    ''' <summary>
    ''' Expects a "bos" column in TGrid1, because it ends by selecting that cell in row 0.
    ''' </summary>
    Sub TEMIZLE()
        Dim sql As String = ""
        Dim tbl As New DataTable

        ' ComboBox20 and ComboBox21 are reset by position to their first item, while the other
        ' combo boxes are reset by setting their value to 0.
        ComboBox20.SelectedIndex = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TNsayi1.TextBox1.Text = ""
        TextBox6.Text = ""
        ' The Tag is cleared to "0" together with the text, so both the visible value and the
        ' value kept in Tag start fresh.
        TextBox6.Tag = "0"

        Label15.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        ' TextBox9 is reset to "0" rather than to blank, unlike the other text boxes.
        TextBox9.Text = "0"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

        ComboBox9.SelectedValue = 0
        ComboBox10.SelectedValue = 0
        ComboBox11.SelectedValue = 0
        ComboBox12.SelectedValue = 0
        ComboBox13.SelectedValue = 0
        ComboBox14.SelectedValue = 0
        ComboBox15.SelectedValue = 0
        ComboBox16.SelectedValue = 0
        ComboBox17.SelectedValue = 0
        ComboBox18.SelectedValue = 0
        ComboBox19.SelectedValue = 0
        ComboBox21.SelectedIndex = 0
        ComboBox22.SelectedValue = 0
        ComboBox23.SelectedValue = 0
        ComboBox24.SelectedValue = 0
        ComboBox25.SelectedValue = 0
        ComboBox26.SelectedValue = 0
        ComboBox27.SelectedValue = 0
        ComboBox28.SelectedValue = 0
        ComboBox29.SelectedValue = 0
        ComboBox30.SelectedValue = 0
        ComboBox31.SelectedValue = 0


        sql = ""
        ' The literal bos and S columns pad each row to the grid's five columns; the table name is
        ' prefixed with KUL.tfrm, and the rows are sorted by rate.
        sql = "SELECT '' As bos, a_oran, a_kisim, a_ack, ' ' As S"
        sql = sql & " FROM " & KUL.tfrm & "sys_kdvkisim"
        sql = sql & " Where a_cihaz = -1"
        sql = sql & " ORDER BY a_oran"
        tbl = SQL_TABLO(sql, "T", False, False, False)
        TGrid1.Yukle(tbl)
        ' An empty result would leave no rows, and the next line's reference to row 0 needs one,
        ' so a single blank row is forced.
        If tbl.Rows.Count = 0 Then TGrid1.DGV.RowCount = 1
        ' H_Hucre is reset to the first cell, so the next EYAZ_GridHucreYeri call treats this cell
        ' as the one being left instead of a cell from before the reload.
        H_Hucre = TGrid1.DGV("bos", 0)
        TGrid1.DGV.CurrentCell = H_Hucre

    End Sub

End Class
