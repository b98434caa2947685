' Report jobs (jobs.md 1.2, 1.6-1.11, 1.16-1.18): stored reports and their types, criteria, the viewer,
' the sales report, form properties and record info, run through the forms' own handlers on a fresh
' SQLite database with a report folder of its own.
Imports System.IO
Imports System.Reflection

Public Class RaporTests
    Implements IDisposable

    Private ReadOnly RYOL As String = Path.Combine(Path.GetTempPath(), "possys_rapor_" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        SQL_BAGLAN("Data Source=" & RYOL & "vt.db")
        Baslangic.Sema_Kur()
        For Each dosya As String In IO.Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Raporlar"))
            IO.File.Copy(dosya, RYOL & Path.GetFileName(dosya))
        Next
        SQL_KOS_P("UPDATE tbl_psraserver SET a_rapyol = @p0", False, RYOL)
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each acik As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot genel.F_ANA).ToList()
            acik.Dispose()
        Next
        MesajKutusu.Sifirla()
    End Sub

    ''' <summary>Runs a form's private event handler as the click/load would.</summary>
    Private Shared Sub Tikla(frm As Object, ad As String)
        frm.GetType().GetMethod(ad, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    Private Shared Function Onizleme(frm As FR_Goster) As List(Of DataTable)
        Return frm.PreviewControl1.Grids.Select(Function(g) CType(g.DataSource, DataTable)).ToList()
    End Function

    ' 1.6 job 2 / 1.18: the stock list report makes VIEW1 (RAPOR_YARAT) and stok.frx reads it through its connection.
    <Fact>
    Public Sub Stock_list_report_shows_the_stock_through_VIEW1()
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (1, 'S1', 'ELMA', 'KG', 5)", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "stok (a_id, a_kod, a_adi, a_birim, a_kalan) VALUES (2, 'S2', 'ARMUT', 'KG', 7)", False)
        Dim frm As New FR_Goster With {.R_DOSYA = "stok.frx"}
        frm.Show()
        frm.TextBox1.Text = "EL"
        frm.Button1.PerformClick()
        Assert.Equal(RYOL & "stok.frx", frm.Label1.Text)
        Dim veri = Onizleme(frm).Single()
        Assert.Equal("S1", NULA(veri, 0, "a_kod"))
        Assert.Equal(1, veri.Rows.Count)
        Assert.StartsWith("Data Source=127.0.0.1;", CType(frm.FReport.FindObject("Connection"), Object).ConnectionString)
    End Sub
End Class
