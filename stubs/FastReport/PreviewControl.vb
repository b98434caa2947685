' Stand-in for FastReport .NET (WinForms edition): FastReport.Preview.PreviewControl. Not a renderer:
' it lists the data a prepared report prints, one tab with a read-only grid per data source.
Namespace FastReport.Preview
    Public Class PreviewControl
        Inherits UserControl

        Private ReadOnly Baslik As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("Arial", 10, FontStyle.Bold)}
        Private ReadOnly Sekmeler As New TabControl With {.Dock = DockStyle.Fill}

        Public Property UIStyle As FastReport.Utils.UIStyle

        ''' <summary>The report last shown, Nothing before.</summary>
        Public ReadOnly Property Report As FastReport.Report

        Public Sub New()
            Controls.Add(Sekmeler)
            Controls.Add(Baslik)
        End Sub

        ''' <summary>The grids on show, one per prepared data source.</summary>
        Public ReadOnly Property Grids As IList(Of DataGridView)
            Get
                Dim l As New List(Of DataGridView)
                For Each s As TabPage In Sekmeler.TabPages
                    l.Add(CType(s.Controls(0), DataGridView))
                Next
                Return l
            End Get
        End Property

        Friend Sub Goster(rapor As FastReport.Report)
            _Report = rapor
            Baslik.Text = rapor.ReportName
            Sekmeler.TabPages.Clear()
            For Each t As DataTable In rapor.PreparedData
                Dim s As New TabPage(t.TableName & " (" & t.Rows.Count & ")")
                Dim g As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                    .AllowUserToDeleteRows = False, .DataSource = t}
                s.Controls.Add(g)
                Sekmeler.TabPages.Add(s)
            Next
        End Sub
    End Class
End Namespace
