' Stand-in for Microsoft Excel reached through CreateObject("Excel.Application") (COM, Windows only).
' Mono's CreateObject finds a class by its ProgId in the assemblies beside the program, so this
' class carries that ProgId. Only what the program calls: Workbooks.Add, Worksheets(n), Name,
' Range("A1").Value, SaveAs(path, format) and Quit. SaveAs writes the workbook as an
' "XML Spreadsheet 2003" file, a format Excel and the Jet stand-in (eyaz SQL_KOS) both read.
Imports System.Runtime.InteropServices

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Sub Quit()
            Workbooks.Liste.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend Liste As New List(Of Workbook)
        Public Function Add() As Workbook
            Dim W As New Workbook
            Liste.Add(W)
            Return W
        End Function
    End Class

    Public Class Workbook
        ''' <summary>
        ''' A new workbook here always holds exactly one sheet named Sheet1, so Worksheets(2) fails.
        ''' Excel creates as many sheets as its SheetsInNewWorkbook setting asks for.
        ''' </summary>
        Friend Sayfalar As New List(Of Worksheet) From {New Worksheet With {.Name = "Sheet1"}}
        Public Function Worksheets(Index As Object) As Worksheet
            If TypeOf Index Is String Then Return Sayfalar.First(Function(s) String.Equals(s.Name, Index, StringComparison.OrdinalIgnoreCase))
            Return Sayfalar(CInt(Index) - 1)
        End Function

        ' Format is Excel's XlFileFormat; the sheet is written the same way for every format.
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
            XmlTablo.Yaz(Filename, Sayfalar.Select(Function(s) Tuple.Create(s.Name, s.Satirlar())))
        End Sub
    End Class

    Public Class Worksheet
        Public Property Name As String
        Friend Hucreler As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Public Function Range(Adres As String) As Range
            Return New Range(Me, Adres)
        End Function
        Friend Function Satirlar() As List(Of List(Of Object))
            Dim L As New List(Of List(Of Object))
            If Hucreler.Count = 0 Then Return L
            For r = 1 To Hucreler.Keys.Max(Function(k) k.Item1)
                Dim S As New List(Of Object)
                Dim Son = Hucreler.Keys.Where(Function(k) k.Item1 = r).Select(Function(k) k.Item2).DefaultIfEmpty(0).Max()
                For c = 1 To Son
                    Dim V As Object = Nothing
                    Hucreler.TryGetValue(Tuple.Create(r, c), V)
                    S.Add(V)
                Next
                L.Add(S)
            Next
            Return L
        End Function
    End Class

    Public Class Range
        Private ReadOnly Sayfa As Worksheet
        Private ReadOnly Satir As Integer, Sutun As Integer
        Friend Sub New(S As Worksheet, Adres As String)
            Sayfa = S
            ' Only a single-cell address such as "B7" is understood. A range such as "A1:B2" fails
            ' on the row conversion, though Excel accepts it.
            Dim Harf = New String(Adres.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray()).ToUpperInvariant()
            If Harf = "" OrElse Harf.Length = Adres.Length Then Throw New COMException("Geçersiz hücre adresi: " & Adres)
            For Each ch In Harf
                Sutun = Sutun * 26 + (AscW(ch) - 64)
            Next
            Satir = CInt(Adres.Substring(Harf.Length))
        End Sub
        Public Property Value As Object
            Get
                Dim V As Object = Nothing
                Sayfa.Hucreler.TryGetValue(Tuple.Create(Satir, Sutun), V)
                Return V
            End Get
            Set(v As Object)
                Sayfa.Hucreler(Tuple.Create(Satir, Sutun)) = v
            End Set
        End Property
    End Class

    ' XML Spreadsheet 2003: <Workbook><Worksheet ss:Name><Table><Row><Cell><Data ss:Type>.
    Friend Module XmlTablo
        ReadOnly ns As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Sub Yaz(Yol As String, Sayfalar As IEnumerable(Of Tuple(Of String, List(Of List(Of Object)))))
            Dim Kok As New XElement(ns + "Workbook", New XAttribute(XNamespace.Xmlns + "ss", ns.NamespaceName))
            For Each S In Sayfalar
                Dim Tablo As New XElement(ns + "Table")
                For Each R In S.Item2
                    Dim Satir As New XElement(ns + "Row")
                    For c = 0 To R.Count - 1
                        If R(c) Is Nothing Then Continue For
                        Dim Tur = If(TypeOf R(c) Is String, "String", "Number")
                        Dim Metin = If(Tur = "String", CStr(R(c)), Convert.ToString(R(c), Globalization.CultureInfo.InvariantCulture))
                        Satir.Add(New XElement(ns + "Cell", New XAttribute(ns + "Index", c + 1),
                                               New XElement(ns + "Data", New XAttribute(ns + "Type", Tur), Metin)))
                    Next
                    Tablo.Add(Satir)
                Next
                Kok.Add(New XElement(ns + "Worksheet", New XAttribute(ns + "Name", S.Item1), Tablo))
            Next
            Dim Belge As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                                       New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), Kok)
            Belge.Save(Yol)
        End Sub
    End Module

End Namespace
