' Stand-in for the Jet OLE DB 4.0 paths of the eyaz library (Microsoft.Jet.OLEDB.4.0 is Windows only):
' SQL_KOS(connection string, sql, show) runs a statement on the workbook named by "data source" when
' "Extended Properties" say Excel (the Excel ISAM: a sheet is a table, its first row the column names),
' and SQL_Kos_mdb(sql, file, show) opens the file as an Access (.mdb) database. Workbooks are
' "XML Spreadsheet 2003" files, the format the Excel stand-in (stubs/Excel) saves. Only INSERT INTO
' t (cols) VALUES (...) is served, the one statement the program sends this way.
Imports System.Xml.Linq
Imports System.Text.RegularExpressions

Namespace eyaz
    Partial Public Module eyazdll4

        Public Function SQL_KOS(baglanti As String, sql As String, mesaj As Boolean) As Boolean
            Try
                Dim B As New System.Data.Common.DbConnectionStringBuilder()
                B.ConnectionString = baglanti
                Dim Dosya As String = CStr(B("data source"))
                Dim Ozellik As String = If(B.ContainsKey("extended properties"), CStr(B("extended properties")), "")
                If Ozellik.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Jet_Sayfa_Ekle(Dosya, sql)
                Else
                    Jet_Mdb_Ac(Dosya)
                End If
                Return True
            Catch ex As Exception
                If mesaj Then MKUTU("Hata (" & SQL_TUR & ") : " & ex.Message, "T", "Uyarı")
                Return False
            End Try
        End Function

        Public Sub SQL_Kos_mdb(sql As String, dosya As String, mesaj As Boolean)
            SQL_KOS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dosya & ";", sql, mesaj)
        End Sub

        ' An Access database starts with the Jet signature; anything else is refused as Jet does.
        Private Sub Jet_Mdb_Ac(Dosya As String)
            If Not IO.File.Exists(Dosya) Then Throw New IO.FileNotFoundException("Could not find file '" & Dosya & "'.")
            Dim Bas(19) As Byte
            Using F = IO.File.OpenRead(Dosya)
                F.Read(Bas, 0, Bas.Length)
            End Using
            If Text.Encoding.ASCII.GetString(Bas, 4, 15) <> "Standard Jet DB" Then Throw New InvalidOperationException("Unrecognized database format '" & Dosya & "'.")
            Throw New NotSupportedException("Access databases are not served by this stand-in.")
        End Sub

        Private Sub Jet_Sayfa_Ekle(Dosya As String, sql As String)
            Dim M = Regex.Match(sql, "^\s*INSERT\s+INTO\s+\[?([^\s\(\]\$]+)\$?\]?\s*\(([^\)]*)\)\s*VALUES\s*\((.*)\)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not M.Success Then Throw New NotSupportedException("Only INSERT INTO t (columns) VALUES (...) is served: " & sql)
            Dim Kolonlar = M.Groups(2).Value.Split(","c).Select(Function(k) k.Trim().Trim("["c, "]"c)).ToList()
            Dim Degerler = Jet_Degerler(M.Groups(3).Value)
            If Kolonlar.Count <> Degerler.Count Then Throw New InvalidOperationException("Number of query values and destination fields are not the same.")

            Dim ns As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim Belge As XDocument
            Try
                Belge = XDocument.Load(Dosya)
            Catch ex As Xml.XmlException
                Throw New InvalidOperationException("External table is not in the expected format.")
            End Try
            If Belge.Root Is Nothing OrElse Belge.Root.Name <> ns + "Workbook" Then Throw New InvalidOperationException("External table is not in the expected format.")
            Dim Sayfa = Belge.Root.Elements(ns + "Worksheet").FirstOrDefault(Function(w) String.Equals(CStr(w.Attribute(ns + "Name")), M.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
            If Sayfa Is Nothing Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & M.Groups(1).Value & "'.")
            Dim Tablo = Sayfa.Element(ns + "Table")
            Dim Baslik = Tablo.Elements(ns + "Row").FirstOrDefault()
            If Baslik Is Nothing Then Throw New InvalidOperationException("The sheet '" & M.Groups(1).Value & "' has no header row.")

            ' Column positions of the header row (ss:Index skips empty cells).
            Dim Yer As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim c As Integer = 0
            For Each H In Baslik.Elements(ns + "Cell")
                c = If(H.Attribute(ns + "Index") IsNot Nothing, CInt(H.Attribute(ns + "Index")), c + 1)
                Yer(H.Value.Trim()) = c
            Next
            Dim Yeni As New SortedDictionary(Of Integer, Object)
            For i = 0 To Kolonlar.Count - 1
                If Not Yer.ContainsKey(Kolonlar(i)) Then Throw New InvalidOperationException("The INSERT INTO statement contains the following unknown field name: '" & Kolonlar(i) & "'.")
                Yeni(Yer(Kolonlar(i))) = Degerler(i)
            Next
            Dim Satir As New XElement(ns + "Row")
            For Each H In Yeni
                If H.Value Is Nothing Then Continue For
                Satir.Add(New XElement(ns + "Cell", New XAttribute(ns + "Index", H.Key),
                    New XElement(ns + "Data", New XAttribute(ns + "Type", If(TypeOf H.Value Is String, "String", "Number")),
                                 If(TypeOf H.Value Is String, H.Value, Convert.ToString(H.Value, Globalization.CultureInfo.InvariantCulture)))))
            Next
            Tablo.Add(Satir)
            Tablo.Attribute(ns + "ExpandedRowCount")?.Remove()
            Belge.Save(Dosya)
        End Sub

        ' 'text' with '' for a quote, NULL, or a number.
        Private Function Jet_Degerler(Metin As String) As List(Of Object)
            Dim L As New List(Of Object)
            For Each D As Match In Regex.Matches(Metin, "\s*(?:'((?:[^']|'')*)'|([^,]+?))\s*(?:,|$)")
                If D.Length = 0 Then Continue For
                If D.Groups(1).Success Then
                    L.Add(D.Groups(1).Value.Replace("''", "'"))
                ElseIf String.Equals(D.Groups(2).Value, "NULL", StringComparison.OrdinalIgnoreCase) Then
                    L.Add(Nothing)
                Else
                    L.Add(Double.Parse(D.Groups(2).Value, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            Return L
        End Function

    End Module
End Namespace
