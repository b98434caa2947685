Imports eyaz.eyazdll4
''' <summary>
''' Picker for stock group 6: the distinct a_grup6 codes of the firm's stock cards, narrowed by the text
''' typed (codes starting with it). The chosen code is left in KOD; Kapat leaves KOD as the caller set it.
''' </summary>
Public Class STOK_GRUP6
    Public KOD As String = ""

    Private Sub STOK_GRUP6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Listele()
        TextBox1.Focus()
    End Sub

    Public Sub Listele()
        Dim DT As DataTable
        DT = SQL_TABLO_P("SELECT DISTINCT a_grup6 AS a_kod FROM " & KUL.tfrm & "stok WHERE a_grup6 <> '' AND a_grup6 LIKE @p0 ORDER BY a_grup6", TextBox1.Text & "%")
        DGV1.DataSource = DT
        If DGV1.Columns.Contains("a_kod") Then
            DGV1.Columns("a_kod").HeaderText = "Stok Grubu (6)"
            DGV1.Columns("a_kod").Width = 320
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Listele()
    End Sub

    Private Sub B_Sec_Click(sender As Object, e As EventArgs) Handles B_Sec.Click
        If DGV1.CurrentRow Is Nothing Then
            MKUTU("Seçilecek Stok Grubu Bulunamadı", "T", "Uyarı")
            Exit Sub
        End If
        KOD = NULA(DGV1, DGV1.CurrentRow.Index, "a_kod")
        Me.Close()
    End Sub

    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        B_Sec.PerformClick()
    End Sub

    Private Sub STOK_GRUP6_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            B_Sec.PerformClick()
        End If
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
        If e.KeyCode = Keys.Down AndAlso TextBox1.Focused Then
            e.Handled = True
            DGV1.Focus()
        End If
    End Sub

    Private Sub B_Cik_Click(sender As Object, e As EventArgs) Handles B_Cik.Click
        Me.Close()
    End Sub
End Class
