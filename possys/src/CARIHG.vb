Imports eyaz

''' <summary>
''' Customer group picker ("Cari Hesap Grupları"). Lists the group names of {tfrm}carihg and returns
''' the chosen name in KOD; the caller (FListe) writes it to the price list's a_hgrp, which the
''' customer card's a_hgrp matches by name (see CARI_Y). KOD stays empty when nothing is chosen.
''' </summary>
Public Class CARIHG
    Public KOD As String = ""

    Private Sub CARIHG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As String = ""
        SQL = "SELECT a_adi"
        SQL += " FROM " & KUL.tfrm & "carihg"
        SQL += " ORDER BY a_adi"
        DGV1.DataSource = SQL_TABLO(SQL, "T", False, False, False)
        If DGV1.Columns.Contains("a_adi") Then DGV1.Columns("a_adi").HeaderText = "Cari Hesap Grubu"
    End Sub

    Public Sub sec()
        If DGV1.CurrentRow Is Nothing Then
            MKUTU("Seçilmek istenilen kayıt belirtilmemiş.", "T", "Uyarı")
            Exit Sub
        End If
        KOD = Trim(NULA(DGV1, DGV1.CurrentRow.Index, "a_adi"))
        Me.Close()
    End Sub

    Private Sub B_Sec_Click(sender As Object, e As EventArgs) Handles B_Sec.Click
        sec()
    End Sub

    Private Sub B_Cik_Click(sender As Object, e As EventArgs) Handles B_Cik.Click
        KOD = ""
        Me.Close()
    End Sub

    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        sec()
    End Sub

    Private Sub DGV1_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            sec()
        End If
    End Sub
End Class
