' Part of the Cihaz form that loads lookup lists, lets the user pick a customer account and choose
' a message file and a data folder. The customer box TextBox6 keeps the account code in Text and
' the account id in Tag, and Label15 shows the account name. F3, Button10 and leaving the box all
' write these three together. The tab control's Tag gates navigation: while it is "0", no tab
' change is allowed.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports eyaz
Imports HER = eyaz.eyazdll4
Imports KUL = eyaz.eyazdll4.KUL
Imports FRM = eyaz.ezfrm4
Imports DB = eyaz.eyazdll4.DB

Partial Public Class Cihaz
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button10 As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' Runs four queries, each using KUL.tfrm as the table-name prefix. Each result goes into a
    ''' local DataTable that lives only for this call.
    ''' </summary>
    Public Sub GORUSME_INIT()
        Dim SQL As String = ""
        Dim DT, DT0 As DataTable
        Dim DT1 As DataTable
        Dim DT2 As DataTable
        DT = New DataTable
        DT0 = New DataTable
        DT1 = New DataTable
        DT2 = New DataTable

        SQL = ""
        SQL = "SELECT " & KUL.tfrm & "personel.a_adi, " & KUL.tfrm & "personel.a_id"
        SQL = SQL & " FROM " & KUL.tfrm & "personel INNER JOIN"
        SQL = SQL & " tbl_user ON " & KUL.tfrm & "personel.a_id = tbl_user.a_perid"
        SQL = SQL & " ORDER BY " & KUL.tfrm & "personel.a_adi"
        ' The inner join keeps only personnel that have a matching tbl_user row, sorted by name.
        DT = SQL_TABLO(SQL, "per1", False, False, False)

        SQL = ""
        SQL = "Select a_adi, a_id"
        SQL = SQL & " From " & KUL.tfrm & "Qprjfaliyet"
        SQL = SQL & " Order By a_sira"
        DT0 = SQL_TABLO(SQL, "FAAL1", False, False, False)

        ' Appends a row whose first column, a_adi, holds the prompt text. Its a_id is left empty,
        ' so it sorts after the queried rows.
        DT0.Rows.Add("Tür Seçiniz")


        SQL = ""
        SQL = "Select a_adi, a_id"
        SQL = SQL & " From " & KUL.tfrm & "Qprjgsek"
        SQL = SQL & " Order By a_sira"
        DT1 = SQL_TABLO(SQL, "GS1", False, False, False)

        SQL = ""
        SQL = "Select a_adi, a_id"
        SQL = SQL & " From " & KUL.tfrm & "Qprjongordur"
        SQL = SQL & " Order By a_sira"
        DT2 = SQL_TABLO(SQL, "sd1", False, False, False)
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs)

        Dim SQL As String = ""
        Dim DT As DataTable
        Dim ENB As Long = 0
        DT = New DataTable


        SQL = ""
        SQL = "SELECT MAX(a_sira) AS EB"
        SQL = SQL & " FROM " & KUL.tfrm & "QprjAjanda"
        SQL = SQL & " WHERE(a_perid = " & 1 & ")"
        DT = SQL_TABLO(SQL, "V", False, False, False)

        ' The next sequence number is one more than the largest a_sira for personnel id 1. For
        ' example, a maximum of 7 gives 8.
        ENB = NULN(DT, 0, "EB") + 1


        SQL = ""
        ' The new agenda row has a blank date, time and place, a fixed note and status, the
        ' current user as a_kperid, today's date converted by TTAR.TR2UK, and only the current
        ' hour as a_ksaat.
        SQL = "INSERT INTO " & KUL.tfrm & "QprjAjanda (a_perid, a_sira, a_tarih, a_saat, a_yer, a_notlar, a_durum, a_kperid, a_ktarih, a_ksaat, a_sonuc)"
        SQL = SQL & " VALUES "
        SQL = SQL & " ( "
        SQL = SQL & " " & 1 & ", "
        SQL = SQL & " " & ENB & ", "
        SQL = SQL & " '" & "" & "', "
        SQL = SQL & " " & 0 & ", "
        SQL = SQL & " '" & "" & "', "
        SQL = SQL & " 'Gorusme', "
        SQL = SQL & " 'Beklemede', "
        SQL = SQL & " " & KUL.PERSONEL_ID & ", "
        SQL = SQL & " '" & TTAR.TR2UK(TTAR.TARIH()) & "', "
        SQL = SQL & " " & Now.Hour & ", "
        SQL = SQL & " '" & "" & "' "
        SQL = SQL & " ) "


        ' MKUTU shows an error only when SQL_KOS reports failure.
        If SQL_KOS(SQL, False) = False Then
            MKUTU("Kayıt Ajandaya Aktarılamadı", "T", "Hata")
        Else

        End If


    End Sub


    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Cancelling the Selecting event keeps the current tab whenever the tab control's Tag is
        ' "0".
        If TabControl1.Tag = "0" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        ' F3 runs the same customer search as Button10. Focus then returns to the box.
        If (e.KeyCode = Keys.F3) Then
            e.Handled = True
            Button10.PerformClick()
            TextBox6.Focus()
        End If

    End Sub

    Private Sub TextBox6_LostFocus(sender As System.Object, e As System.EventArgs) Handles TextBox6.LostFocus


        ' An empty code resets the id to "0" and clears the shown name.
        If TextBox6.Text = "" Then
            TextBox6.Tag = "0"
            Label15.Text = ""
        Else

            ' Looks up the id from the typed code, then reads the code back from that id so the
            ' box shows the stored code. The name is then fetched by the same id.
            TextBox6.Tag = Val(HER.VT_BILGI(KUL.tfrm & "cari", "a_kod", "a_id", TextBox6.Text))
            TextBox6.Text = HER.VT_BILGI(KUL.tfrm & "cari", "a_id", "a_kod", Val(TextBox6.Tag))

            Label15.Text = HER.VT_BILGI(KUL.tfrm & "cari", "a_id", "a_adi", Val(TextBox6.Tag))



        End If
    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Dim FSTR = New CARI_Y
        FSTR.ShowDialog()


        ' The dialog's KOD, ID and ADI values are copied however the dialog was closed.
        TextBox6.Text = FSTR.KOD
        TextBox6.Tag = FSTR.ID
        Label15.Text = FSTR.ADI

        TextBox6.Focus()
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click

        Dim path As String
        Dim OPF As New OpenFileDialog

        ' The current directory is saved and restored with ChDir, because browsing in the dialog
        ' can change it.
        path = CurDir()

        OPF.Filter = "Pos mesaj Dosyaları (*.001)|*.001|Pos mesaj Dosyaları (*.002)|*.002|Pos mesaj Dosyaları (*.003)|*.003|Tüm Dosyalar (*.*)|*.*"
        OPF.FilterIndex = 1


        If OPF.ShowDialog() = DialogResult.OK Then
            TextBox4.Text = OPF.FileName

        End If
        TextBox4.Focus()
        ChDir(path)


    End Sub

    Private Sub Button12_Click_1(sender As System.Object, e As System.EventArgs) Handles Button12.Click

        Dim path As String
        Dim OPF As New OpenFileDialog
        Dim DosyaAdi As String = ""
        path = CurDir()

        OPF.Filter = "Pos Veri Klasörü (*.*)|*.*"
        OPF.FilterIndex = 1


        If OPF.ShowDialog() = DialogResult.OK Then

            TextBox5.Text = OPF.FileName
            DosyaAdi = OPF.SafeFileName

            ' Removing the file name from the full path leaves the folder with its trailing
            ' separator. For example, C:\data\a.txt becomes C:\data\.
            TextBox5.Text = TextBox5.Text.Replace(DosyaAdi, "")

        End If
        TextBox5.Focus()
        ChDir(path)

    End Sub

End Class
