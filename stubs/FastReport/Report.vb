' Stand-in for FastReport .NET (WinForms edition): FastReport.Report, which no package registry here
' serves. It is not a renderer. A report is its .frx file (XML), kept as it was read and written back
' unchanged unless the designer changed it. Prepare gathers the data the report would print: the
' tables given with RegisterData and the rows of the table data sources of its connections (run
' through the eyaz data layer, which stands in for the SQL Server the connection names).
Imports System.IO
Imports System.Xml

Namespace FastReport
    Public Class Report
        Private _belge As XmlDocument
        Private _kaynak As Byte()
        Private _degisti As Boolean
        Private ReadOnly _kayitli As New List(Of KeyValuePair(Of String, DataTable))
        Private ReadOnly _hazir As New List(Of DataTable)

        Public Property Preview As FastReport.Preview.PreviewControl
        ''' <summary>The file last loaded or saved.</summary>
        Public Property FileName As String = ""

        ''' <summary>The report's XML (.frx); Nothing before Load.</summary>
        Public ReadOnly Property Xml As XmlDocument
            Get
                Return _belge
            End Get
        End Property

        ''' <summary>The data prepared by the last Prepare, one table per data source.</summary>
        Public ReadOnly Property PreparedData As IList(Of DataTable)
            Get
                Return _hazir
            End Get
        End Property

        ''' <summary>Report name from the .frx (ReportInfo.Name), else the file name.</summary>
        Public ReadOnly Property ReportName As String
            Get
                Dim ad As String = ""
                If _belge IsNot Nothing AndAlso _belge.DocumentElement IsNot Nothing Then
                    ad = _belge.DocumentElement.GetAttribute("ReportInfo.Name")
                End If
                If ad = "" Then ad = Path.GetFileNameWithoutExtension(FileName)
                Return ad
            End Get
        End Property

        Public Sub Load(fileName As String)
            Dim bytes As Byte() = File.ReadAllBytes(fileName)
            Dim belge As New XmlDocument With {.PreserveWhitespace = True}
            Using ms As New MemoryStream(bytes)
                belge.Load(ms)
            End Using
            If belge.DocumentElement Is Nothing OrElse belge.DocumentElement.Name <> "Report" Then
                Throw New InvalidDataException("Not a report file: " & fileName)
            End If
            _belge = belge
            _kaynak = bytes
            _degisti = False
            Me.FileName = fileName
            _hazir.Clear()
        End Sub

        Public Sub Save(fileName As String)
            If _belge Is Nothing Then Throw New InvalidOperationException("No report loaded.")
            If Not _degisti AndAlso _kaynak IsNot Nothing Then
                File.WriteAllBytes(fileName, _kaynak)
            Else
                Using ms As New MemoryStream()
                    _belge.Save(ms)
                    _kaynak = ms.ToArray()
                End Using
                File.WriteAllBytes(fileName, _kaynak)
                _degisti = False
            End If
            Me.FileName = fileName
        End Sub

        ''' <summary>Called by the designer after it changed the XML.</summary>
        Public Sub SetModified()
            _degisti = True
        End Sub

        Public ReadOnly Property Modified As Boolean
            Get
                Return _degisti
            End Get
        End Property

        ''' <summary>The object whose Name attribute is name; a connection gets its ConnectionString.</summary>
        Public Function FindObject(name As String) As Object
            If _belge Is Nothing Then Return Nothing
            For Each el As XmlElement In _belge.GetElementsByTagName("*")
                If el.GetAttribute("Name") = name Then
                    If el.Name.EndsWith("Connection") Then Return New FastReport.Data.DataConnectionBase(Me, el)
                    Return New Base(Me, el)
                End If
            Next
            Return Nothing
        End Function

        Public Sub RegisterData(data As System.Data.DataTable, name As String)
            For i As Integer = _kayitli.Count - 1 To 0 Step -1
                If _kayitli(i).Key = name Then _kayitli.RemoveAt(i)
            Next
            _kayitli.Add(New KeyValuePair(Of String, DataTable)(name, data))
        End Sub

        ''' <summary>The table registered under name, or Nothing.</summary>
        Public Function GetRegisteredData(name As String) As DataTable
            For Each k In _kayitli
                If k.Key = name Then Return k.Value
            Next
            Return Nothing
        End Function

        Public Function Prepare() As Boolean
            If _belge Is Nothing Then Throw New InvalidOperationException("No report loaded.")
            _hazir.Clear()
            For Each k In _kayitli
                If k.Value Is Nothing Then Continue For
                Dim t As DataTable = k.Value.Copy()
                t.TableName = k.Key
                _hazir.Add(t)
            Next
            For Each el As XmlElement In _belge.GetElementsByTagName("TableDataSource")
                Dim komut As String = el.GetAttribute("SelectCommand")
                If komut = "" Then komut = "SELECT * FROM " & el.GetAttribute("TableName")
                If el.ParentNode Is Nothing OrElse Not el.ParentNode.Name.EndsWith("Connection") Then Continue For
                ' A failing query fails Prepare, as the real connection's would (no message box here).
                Dim hata As Object = eyaz.eyazdll4.X_SQL_HATASI.Hata_Id
                Dim t As DataTable = eyaz.eyazdll4.SQL_TABLO_NoMsg(eyaz.eyazdll4.B_SQL, komut, "T", False, False, False)
                If Not Object.Equals(hata, eyaz.eyazdll4.X_SQL_HATASI.Hata_Id) Then Throw New InvalidOperationException(CStr(eyaz.eyazdll4.X_SQL_HATASI.Hata_Metni))
                t.TableName = If(el.GetAttribute("Alias") <> "", el.GetAttribute("Alias"), el.GetAttribute("Name"))
                _hazir.Add(t)
            Next
            Return True
        End Function

        ''' <summary>Shows the prepared data in Preview, or in a preview window when none is set.</summary>
        Public Sub ShowPrepared()
            If Preview IsNot Nothing Then
                Preview.Goster(Me)
                Return
            End If
            Dim f As New Form With {.Text = "Önizleme - " & ReportName, .Size = New Size(900, 600)}
            Dim p As New FastReport.Preview.PreviewControl With {.Dock = DockStyle.Fill}
            f.Controls.Add(p)
            p.Goster(Me)
            f.Show()
        End Sub

        ''' <summary>Opens the designer window for this report; True when the report was changed.</summary>
        Public Function Design() As Boolean
            If _belge Is Nothing Then Throw New InvalidOperationException("No report loaded.")
            Using f As New Form With {.Text = "Rapor Tasarımı - " & FileName, .Size = New Size(900, 650), .StartPosition = FormStartPosition.CenterScreen}
                Dim d As New FastReport.Design.StandardDesigner.DesignerControl With {.Dock = DockStyle.Fill, .AskSave = True}
                f.Controls.Add(d)
                d.Report = Me
                Dim kaydedildi As Boolean = False
                AddHandler d.ReportSaved, Sub() kaydedildi = True
                f.ShowDialog()
                Return kaydedildi OrElse _degisti
            End Using
        End Function
    End Class

    ''' <summary>A named object of the report (an element of the .frx).</summary>
    Public Class Base
        Protected ReadOnly Rapor As Report
        Public ReadOnly Property Element As XmlElement

        Public Sub New(rapor As Report, el As XmlElement)
            Me.Rapor = rapor
            Element = el
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Element.GetAttribute("Name")
            End Get
        End Property
    End Class
End Namespace

Namespace FastReport.Data
    Public Class DataConnectionBase
        Inherits FastReport.Base

        Public Sub New(rapor As FastReport.Report, el As XmlElement)
            MyBase.New(rapor, el)
        End Sub

        Public Property ConnectionString As String
            Get
                Return Element.GetAttribute("ConnectionString")
            End Get
            Set(value As String)
                If Element.GetAttribute("ConnectionString") = value Then Return
                Element.SetAttribute("ConnectionString", value)
                Rapor.SetModified()
            End Set
        End Property
    End Class
End Namespace

Namespace FastReport.Utils
    Public Enum UIStyle
        Office2007Blue
    End Enum
End Namespace
