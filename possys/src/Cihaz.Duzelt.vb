' Lists device records in a grid and loads one into an edit tab. Button1_Click builds a joined
' query from the filter combo boxes, binds the result to DGV1 and shows the row count. DUZELT
' takes the a_id of DGV1's current row, reads that record again from the database, switches to the
' second tab and fills the edit controls with it. It keeps the record id in L_KKON.Tag and loads
' the record's rate rows into TGrid1. Closing the form only hides it unless Ana.Tag is "999".
Imports System.IO.File
Imports System.IO.Directory
Imports System.Security.AccessControl
Imports System.Drawing.Drawing2D
Imports eyaz.eyazdll4
Partial Public Class Cihaz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After DUZELT runs, this holds the "bos" cell in row 0 of TGrid1's grid, and that cell
    ''' becomes the grid's current cell.
    ''' </summary>
    Public H_Hucre As DataGridViewCell
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents L_KKON As Label
    Friend WithEvents DGV1 As DataGridView
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Button9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents V_SQL As TextBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ComboBox7 As ComboBox
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents ComboBox8 As ComboBox
    Friend WithEvents TNsayi1 As eyaz.TNsayi
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents ComboBox9 As ComboBox
    Friend WithEvents ComboBox14 As ComboBox
    Friend WithEvents ComboBox13 As ComboBox
    Friend WithEvents ComboBox12 As ComboBox
    Friend WithEvents ComboBox11 As ComboBox
    Friend WithEvents ComboBox10 As ComboBox

    ''' <summary>
    ''' Tur "D" enables Button9 and "İ" disables it. Any other value leaves Button9 as it was.
    ''' </summary>
    Public Sub DUZELT(ByVal Tur As String)
        Dim SQL1 As String = ""
        Dim T1 As New DataTable
        Dim R As New DataTable
        Dim R2 As New DataTable
        Dim R3 As New DataTable
        Dim KKOD As Long = 0

        ' With no current cell, or a failed lookup, the Catch sets KKOD to zero, since False
        ' converts to 0. Val also gives 0 for non-numeric text. Both cases end at the no-selection
        ' check below.
        Try
            KKOD = Val(DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value)
        Catch ex As Exception
            KKOD = False
        End Try

        ' A zero id means no row is selected. The warning is shown, focus returns to the first
        ' filter, and no control is changed.
        If KKOD = 0 Then
            MKUTU("Düzeltilecek kayıt seçilmemiş.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If

        SQL1 = ""
        SQL1 = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        SQL1 &= " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10 ,"
        SQL1 &= " a_bank11, a_bank12, a_bank13, a_bank14, a_bank15, a_bank16, a_bank17, a_bank18, a_bank19, a_bank20 ,"
        SQL1 &= " a_oe_klo, a_oe_mik, a_fiyon, a_enton, a_entyen, a_ipadres, a_ipport, a_eknot "
        SQL1 &= " FROM " & KUL.tfrm & "sys_cihaz"
        ' KKOD is a Long, so only a number is placed in the WHERE clause.
        SQL1 &= " WHERE(a_id = " & KKOD & ")"

        R = SQL_TABLO(SQL1, "cihaz", False)

        ' No rows means the record was deleted after the grid was loaded. The method stops before
        ' switching tabs.
        If R.Rows.Count = 0 Then
            MKUTU("Düzeltilecek kayıt bulunamadı. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If

        ' TabControl1.Tag is "1" only during this tab switch made by the code, and goes back to
        ' "0" right after it.
        TabControl1.Tag = "1"
        TabControl1.SelectedIndex = 1
        TabControl1.Tag = "0"

        ' The record id is kept on the label for later use. The red caption marks that an existing
        ' record, not a new one, is being edited.
        L_KKON.Tag = KKOD
        L_KKON.Text = "ESKİ KAYIT"
        L_KKON.ForeColor = Color.Red

        TextBox1.Text = NULA(R, 0, "a_kod")
        TextBox2.Text = NULA(R, 0, "a_adi")

        TextBox7.Text = NULA(R, 0, "a_oe_klo")
        TextBox8.Text = NULA(R, 0, "a_oe_mik")

        TextBox10.Text = NULA(R, 0, "a_ipadres")
        TextBox11.Text = NULA(R, 0, "a_ipport")
        TextBox12.Text = NULA(R, 0, "a_eknot")

        ' These combo boxes are set through SelectedValue with the stored numeric ids. The port
        ' combo, ComboBox8, is set by its text instead.
        ComboBox5.SelectedValue = NULN(R, 0, "a_chztur")
        ComboBox6.SelectedValue = NULN(R, 0, "a_magaza")
        ComboBox7.SelectedValue = NULN(R, 0, "a_depo")
        ComboBox8.Text = NULA(R, 0, "a_port")
        ComboBox9.SelectedValue = NULN(R, 0, "a_kasid")

        ' The twenty bank columns go to ComboBox10–19 and ComboBox22–31. ComboBox20 and ComboBox21
        ' are used for other fields below.
        ComboBox10.SelectedValue = NULN(R, 0, "a_bank1")
        ComboBox11.SelectedValue = NULN(R, 0, "a_bank2")
        ComboBox12.SelectedValue = NULN(R, 0, "a_bank3")
        ComboBox13.SelectedValue = NULN(R, 0, "a_bank4")
        ComboBox14.SelectedValue = NULN(R, 0, "a_bank5")
        ComboBox15.SelectedValue = NULN(R, 0, "a_bank6")
        ComboBox16.SelectedValue = NULN(R, 0, "a_bank7")
        ComboBox17.SelectedValue = NULN(R, 0, "a_bank8")
        ComboBox18.SelectedValue = NULN(R, 0, "a_bank9")
        ComboBox19.SelectedValue = NULN(R, 0, "a_bank10")

        ComboBox22.SelectedValue = NULN(R, 0, "a_bank11")
        ComboBox23.SelectedValue = NULN(R, 0, "a_bank12")
        ComboBox24.SelectedValue = NULN(R, 0, "a_bank13")
        ComboBox25.SelectedValue = NULN(R, 0, "a_bank14")
        ComboBox26.SelectedValue = NULN(R, 0, "a_bank15")
        ComboBox27.SelectedValue = NULN(R, 0, "a_bank16")
        ComboBox28.SelectedValue = NULN(R, 0, "a_bank17")
        ComboBox29.SelectedValue = NULN(R, 0, "a_bank18")
        ComboBox30.SelectedValue = NULN(R, 0, "a_bank19")
        ComboBox31.SelectedValue = NULN(R, 0, "a_bank20")

        ComboBox21.Text = NULA(R, 0, "a_enton")
        TextBox9.Text = NULN(R, 0, "a_entyen")
        ' Each stored value picks a matching text. For example, 18 sets "18 Özel Fiyat 3" and 0
        ' sets the card price text. Values other than 0 and 16–21 leave ComboBox20 showing
        ' whatever it held before.
        Select Case NULN(R, 0, "a_fiyon")
            Case Is = 16
                ComboBox20.Text = "16 Özel Fiyat 1"
            Case Is = 17
                ComboBox20.Text = "17 Özel Fiyat 2"
            Case Is = 18
                ComboBox20.Text = "18 Özel Fiyat 3"
            Case Is = 19
                ComboBox20.Text = "19 Özel Fiyat 4"
            Case Is = 20
                ComboBox20.Text = "20 Özel Fiyat 5"
            Case Is = 21
                ComboBox20.Text = "21 Özel Fiyat 6"
            Case Is = 0
                ComboBox20.Text = "0  Kart Satış fiyatı"
        End Select

        TextBox3.Text = NULA(R, 0, "a_hiz")
        TextBox4.Text = NULA(R, 0, "a_cklas")
        TextBox5.Text = NULA(R, 0, "a_vklas")
        TNsayi1.TextBox1.Text = NULD(R, 0, "a_limtut")

        ' The id from a_carid is kept in TextBox6.Tag. VT_BILGI is then called with the cari table
        ' and that id, once for a_kod into TextBox6 and once for a_adi into Label15.
        TextBox6.Tag = NULN(R, 0, "a_carid")
        TextBox6.Text = VT_BILGI(KUL.tfrm & "cari", "a_id", "a_kod", Val(TextBox6.Tag))
        Label15.Text = VT_BILGI(KUL.tfrm & "cari", "a_id", "a_adi", Val(TextBox6.Tag))

        If Tur = "D" Then Button9.Enabled = True
        If Tur = "İ" Then Button9.Enabled = False

        ' The query selects this device's rows from sys_kdvkisim, ordered by a_oran. It adds two
        ' constant columns, bos and S, next to the stored fields.
        SQL1 = ""
        SQL1 = "SELECT '' As bos, a_oran, a_kisim, a_ack, ' ' As S"
        SQL1 &= " FROM " & KUL.tfrm & "sys_kdvkisim"
        SQL1 &= " Where a_cihaz = " & KKOD & ""
        SQL1 &= " ORDER BY a_oran"

        T1 = SQL_TABLO(SQL1, "T", False)

        TGrid1.Yukle(T1)

        ' When there are no rows, the grid gets one empty row. This lets the row-0 "bos" cell
        ' below exist.
        If T1.Rows.Count = 0 Then
            TGrid1.DGV.RowCount = 1
        End If

        H_Hucre = TGrid1.DGV.Item("bos", 0)
        TGrid1.DGV.CurrentCell = H_Hucre

        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' The inner joins drop any device whose type, store or warehouse row has no match. The base
    ''' condition a_id &lt;&gt; 0 lets each active filter simply add "AND …". A combo box showing
    ''' "Tümü" adds no filter. ComboBox1's text is quoted with its single quotes doubled, and the
    ''' other filters use numeric values from Val.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL1 As String = ""
        Dim T1 As New DataTable
        Dim a As Integer = 0

        SQL1 = ""
        SQL1 = "SELECT "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_id, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_kod, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_adi, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_chztur, "
        SQL1 &= " tbl_sys_cihaztur.a_adi AS cturad, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_magaza, "
        SQL1 &= " " & KUL.tfrm & "sube.a_adi AS mazad, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_depo, "
        SQL1 &= " " & KUL.tfrm & "ambar.a_adi AS depoad, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_port, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_hiz, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_limtut, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_cklas, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_vklas, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_oe_klo, "
        SQL1 &= " " & KUL.tfrm & "sys_cihaz.a_oe_mik "
        SQL1 &= " FROM " & KUL.tfrm & "sys_cihaz INNER JOIN"
        SQL1 &= " tbl_sys_cihaztur ON " & KUL.tfrm & "sys_cihaz.a_chztur = tbl_sys_cihaztur.a_id INNER JOIN"
        SQL1 &= " " & KUL.tfrm & "sube ON " & KUL.tfrm & "sys_cihaz.a_magaza = " & KUL.tfrm & "sube.a_id INNER JOIN"
        SQL1 &= " " & KUL.tfrm & "ambar ON " & KUL.tfrm & "sys_cihaz.a_depo = " & KUL.tfrm & "ambar.a_id"
        SQL1 &= " WHERE (" & KUL.tfrm & "sys_cihaz.a_id <> 0 ) "
        If ComboBox1.Text <> "Tümü" Then SQL1 &= " AND (tbl_sys_cihaztur.a_tur = '" & Microsoft.VisualBasic.Replace(ComboBox1.Text, "'", "''") & "' ) "
        If ComboBox2.Text <> "Tümü" Then SQL1 &= " AND (tbl_sys_cihaztur.a_id = " & Val(ComboBox2.SelectedValue) & " ) "
        If ComboBox3.Text <> "Tümü" Then SQL1 &= " AND (" & KUL.tfrm & "sys_cihaz.a_magaza = " & Val(ComboBox3.SelectedValue) & " ) "
        If ComboBox4.Text <> "Tümü" Then SQL1 &= " AND (" & KUL.tfrm & "sys_cihaz.a_depo = " & Val(ComboBox4.SelectedValue) & " ) "

        ' The built SQL text is shown in V_SQL. The result is bound to DGV1, and the row count
        ' goes to Label48. For example, with all four filters on "Tümü", every joined device row
        ' except a_id 0 is listed.
        V_SQL.Text = SQL1
        T1 = SQL_TABLO(SQL1, "VERI", False)
        DGV1.DataSource = T1
        Label48.Text = T1.Rows.Count
    End Sub

    ''' <summary>
    ''' The form is hidden first. The close is cancelled unless Ana.Tag is "999", so in that case
    ''' the same instance stays alive and can be shown again.
    ''' </summary>
    Private Sub Cihaz_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Visible = False
        If Ana.Tag <> "999" Then e.Cancel = True
    End Sub
End Class
