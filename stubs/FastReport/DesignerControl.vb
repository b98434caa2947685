' Stand-in for FastReport .NET (WinForms edition): FastReport.Design.StandardDesigner.DesignerControl.
' Not the visual designer: it shows the report's objects (the elements of the .frx) as a tree and
' lets the user change or add their properties (the attributes) in a grid; Aç opens a .frx (from the
' report folder Raporlar beside the exe), Kaydet writes it back.
Imports System.Xml

Namespace FastReport.Design.StandardDesigner
    ''' <summary>
    ''' Setting Report builds a tree of the .frx elements, each node tagged with its XmlElement, and
    ''' selecting a node lists that element's attributes in the grid, with _yukleniyor muting edit
    ''' events while the grid refills. An edited value goes through OzellikYaz to the element and
    ''' marks the report modified; a newly added name refills the grid (through BeginInvoke once the
    ''' handle exists), so the new row gets its Tag and its name can no longer be edited. Kaydet
    ''' commits the pending grid edit before saving, and with AskSave set, closing the hosting form
    ''' offers to save a modified report or cancel.
    ''' </summary>
    Public Class DesignerControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly Arac As New ToolStrip With {.Dock = DockStyle.Top}
        Private ReadOnly Bolme As New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 250}
        Public ReadOnly Agac As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
        Public ReadOnly Ozellikler As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Public ReadOnly AcDugmesi As New ToolStripButton("Aç")
        Public ReadOnly KaydetDugmesi As New ToolStripButton("Kaydet")
        Public ReadOnly KapatDugmesi As New ToolStripButton("Kapat")
        Private _report As FastReport.Report
        Private _yukleniyor As Boolean

        Public Property AskSave As Boolean
        Public Property LayoutState As String

        ''' <summary>Raised after the report was written to its file.</summary>
        Public Event ReportSaved()

        Public Sub New()
            Ozellikler.Columns.Add("Ad", "Özellik")
            Ozellikler.Columns.Add("Deger", "Değer")
            Bolme.Panel1.Controls.Add(Agac)
            Bolme.Panel2.Controls.Add(Ozellikler)
            Arac.Items.Add(AcDugmesi)
            Arac.Items.Add(KaydetDugmesi)
            Arac.Items.Add(KapatDugmesi)
            Controls.Add(Bolme)
            Controls.Add(Arac)
            AddHandler AcDugmesi.Click, Sub() Ac()
            AddHandler KaydetDugmesi.Click, Sub() Kaydet()
            AddHandler KapatDugmesi.Click, Sub() If FindForm() IsNot Nothing Then FindForm().Close()
            AddHandler Agac.AfterSelect, Sub() OzellikleriGoster()
            AddHandler Ozellikler.CellValueChanged, AddressOf Ozellikler_CellValueChanged
            AddHandler Ozellikler.CellBeginEdit, AddressOf Ozellikler_CellBeginEdit
        End Sub

        Public Property Report As FastReport.Report
            Get
                Return _report
            End Get
            Set(value As FastReport.Report)
                _report = value
                Agac.Nodes.Clear()
                If value IsNot Nothing AndAlso value.Xml IsNot Nothing Then
                    Agac.Nodes.Add(Dugum(value.Xml.DocumentElement))
                    Agac.ExpandAll()
                    Agac.SelectedNode = Agac.Nodes(0)
                End If
            End Set
        End Property

        Private Function Dugum(el As XmlElement) As TreeNode
            Dim ad As String = el.GetAttribute("Name")
            Dim n As New TreeNode(If(ad = "", el.Name, ad & " (" & el.Name & ")")) With {.Tag = el}
            For Each c As XmlNode In el.ChildNodes
                If TypeOf c Is XmlElement Then n.Nodes.Add(Dugum(CType(c, XmlElement)))
            Next
            Return n
        End Function

        Private Sub OzellikleriGoster()
            _yukleniyor = True
            Ozellikler.Rows.Clear()
            If Agac.SelectedNode IsNot Nothing Then
                For Each a As XmlAttribute In CType(Agac.SelectedNode.Tag, XmlElement).Attributes
                    Ozellikler.Rows(Ozellikler.Rows.Add(a.Name, a.Value)).Tag = a.Name
                Next
            End If
            _yukleniyor = False
        End Sub

        Private Sub Ozellikler_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If _yukleniyor OrElse e.RowIndex < 0 Then Return
            Dim ad As String = CStr(Ozellikler.Rows(e.RowIndex).Cells(0).Value)
            If ad <> "" Then OzellikYaz(ad, If(CStr(Ozellikler.Rows(e.RowIndex).Cells(1).Value), ""))
        End Sub

        Private Sub Ozellikler_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            ' A property's name is typed only on a new row; the names read from the report stay.
            If e.ColumnIndex = 0 AndAlso Ozellikler.Rows(e.RowIndex).Tag IsNot Nothing Then e.Cancel = True
        End Sub

        ''' <summary>Sets a property (attribute) of the selected object; a new name adds it.</summary>
        Public Sub OzellikYaz(ad As String, deger As String)
            If Agac.SelectedNode Is Nothing OrElse _report Is Nothing Then Return
            Dim el As XmlElement = Agac.SelectedNode.Tag
            If el.HasAttribute(ad) AndAlso el.GetAttribute(ad) = deger Then Return
            Dim yeni As Boolean = Not el.HasAttribute(ad)
            el.SetAttribute(ad, deger)
            _report.SetModified()
            If yeni Then BeginInvokeOrNow(AddressOf OzellikleriGoster)
        End Sub

        Private Sub BeginInvokeOrNow(islem As MethodInvoker)
            If IsHandleCreated Then BeginInvoke(islem) Else islem()
        End Sub

        ''' <summary>Opens a report file picked in a file dialog that starts in the report folder.</summary>
        Public Sub Ac()
            Using d As New OpenFileDialog With {.Filter = "Rapor (*.frx)|*.frx", .InitialDirectory = IO.Path.Combine(Application.StartupPath, "Raporlar")}
                If d.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim r As New FastReport.Report
                r.Load(d.FileName)
                Report = r
            End Using
        End Sub

        ''' <summary>Writes the report to its file.</summary>
        Public Sub Kaydet()
            If _report Is Nothing Then Return
            Ozellikler.EndEdit()
            _report.Save(_report.FileName)
            RaiseEvent ReportSaved()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            Bolme.SplitterDistance = Math.Max(150, Math.Min(320, Width \ 3))
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Dim f As Form = FindForm()
            If f IsNot Nothing Then AddHandler f.FormClosing, AddressOf Form_FormClosing
        End Sub

        Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs)
            If Not AskSave OrElse _report Is Nothing OrElse Not _report.Modified Then Return
            Select Case MessageBox.Show("Rapor değişti. Kaydedilsin mi?", "Rapor Tasarımı", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes : Kaydet()
                Case DialogResult.Cancel : e.Cancel = True
            End Select
        End Sub
    End Class
End Namespace
