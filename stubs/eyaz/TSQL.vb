' Part of the stand-in for the eyaz library's data layer: the small T-SQL -> SQLite translation done before
' a statement runs (the program's SQL stays as written). Exactly the T-SQL features the program uses:
'   SELECT TOP n ... -> SELECT ... LIMIT n;  TOP n PERCENT / TOP n inside CREATE VIEW -> dropped
'   N'..' -> '..';  COLLATE Turkish_CI_AS -> a registered SQLite collation of that name (Turkish, case-insensitive);
'   LIKE is replaced by one that ignores case as Turkish_CI_AS does (SQLite's folds ASCII only)
'   PRIMARY KEY CLUSTERED / NONCLUSTERED -> PRIMARY KEY;  ON [PRIMARY] -> dropped;  [bracketed] names stay (SQLite reads them)
'   ISNULL(a, b) -> IFNULL(a, b);  table hints WITH (UPDLOCK, HOLDLOCK) -> dropped (SQLite locks the whole file when writing)
'   ALTER TABLE t ADD c1 .., c2 .. -> one ALTER TABLE t ADD COLUMN per column, all or none (one transaction)
'   ALTER TABLE t ALTER COLUMN c ... -> checks t.c exists (SQLite does not enforce nvarchar lengths)
'   dbo. / <db>.dbo. qualifiers -> dropped;  USE <db> -> dropped (one database file)
'   IF EXISTS (SELECT ...) BEGIN ... END -> the statements run only when the query returns a row
'   sysobjects -> a view of sqlite_master (Name, TYPE 'v' for views, 'u' for tables)
'   text + 'literal' / 'literal' + text -> ||  (string concatenation);  date + ' hh:mm[:ss]' -> that time added
'   a date-time literal 'yyyy-MM-dd HH:mm' -> 'yyyy-MM-dd HH:mm:00' (stored date-times are text with seconds)
'   several statements split by ';' run in order.
' String literals are masked first, so nothing inside quotes is changed.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace eyaz
    Public Class TSQL_Adim
        ''' <summary>A query that must return a row for Sql to run (IF EXISTS); empty: always runs.</summary>
        Public Kosul As String = ""
        Public Sql As String = ""
    End Class

    ''' <summary>SQL Server's Turkish_CI_AS: Turkish, case-insensitive (i/İ and ı/I pair as in Turkish).</summary>
    <SqliteFunction(Name:="TURKISH_CI_AS", FuncType:=FunctionType.Collation)>
    Public Class Turkish_CI_AS
        Inherits SqliteFunction
        Private Shared ReadOnly TR As New Globalization.CultureInfo("tr-TR")
        Public Shared Function Buyut(s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace("i"c, "İ"c).Replace("ı"c, "I"c).ToUpper(TR)
        End Function
        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Return String.Compare(Buyut(param1), Buyut(param2), TR, Globalization.CompareOptions.None)
        End Function
    End Class

    ''' <summary>LIKE as under Turkish_CI_AS: case-insensitive with the Turkish letters too (SQLite's own
    ''' LIKE folds ASCII letters only). % any text, _ one character, [..] not used by the program.</summary>
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class Turkce_Like
        Inherits SqliteFunction
        Private Shared ReadOnly Onbellek As New Dictionary(Of String, Regex)
        Public Overrides Function Invoke(args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) OrElse args(1) Is Nothing OrElse IsDBNull(args(1)) Then Return Nothing
            Dim desen = Turkish_CI_AS.Buyut(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture))
            Dim r As Regex = Nothing
            SyncLock Onbellek
                If Not Onbellek.TryGetValue(desen, r) Then
                    r = New Regex("^" & Regex.Escape(desen).Replace("%", ".*").Replace("_", ".") & "$", RegexOptions.Singleline)
                    Onbellek(desen) = r
                End If
            End SyncLock
            Return If(r.IsMatch(Turkish_CI_AS.Buyut(Convert.ToString(args(1), Globalization.CultureInfo.InvariantCulture))), 1, 0)
        End Function
    End Class

    Public Module TSQL
        Private Kayitli As Boolean = False
        Private Const M As Char = ChrW(1)

        Friend Sub Kaydet()
            If Kayitli Then Return
            SqliteFunction.RegisterFunction(GetType(Turkish_CI_AS))
            SqliteFunction.RegisterFunction(GetType(Turkce_Like))
            Kayitli = True
        End Sub

        Private Function Rx(desen As String) As Regex
            Return New Regex(desen, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        End Function

        ''' <summary>Translates one T-SQL batch into the SQLite steps that do the same.</summary>
        Public Function Cevir(sql As String) As List(Of TSQL_Adim)
            ' Mask string literals: '...' (with '' inside) becomes ^A<n>^A.
            Dim yazilar As New List(Of String)
            Dim sb As New Text.StringBuilder
            Dim i = 0
            sql = If(sql, "")
            While i < sql.Length
                If sql(i) = "'"c Then
                    Dim j = i + 1
                    While j < sql.Length
                        If sql(j) = "'"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 2 : Continue While
                            Exit While
                        End If
                        j += 1
                    End While
                    ' 'yyyy-MM-dd HH:mm' takes seconds, as the database stores date-times (SQL Server compares them as dates)
                    yazilar.Add(Regex.Replace(sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1), "^'(\d{4}-\d{2}-\d{2} \d{2}:\d{2})'$", "'$1:00'"))
                    sb.Append(M & (yazilar.Count - 1) & M)
                    i = j + 1
                Else
                    sb.Append(sql(i)) : i += 1
                End If
            End While
            Dim s = sb.ToString()

            Dim adimlar As New List(Of TSQL_Adim)
            ' USE <db> (the database name may be empty)
            s = Rx("^\s*USE\b[ \t]*[^\s;]*[ \t]*(\r?\n|;|$)").Replace(s, "")
            ' IF EXISTS (query) BEGIN statements END
            Dim m1 = Rx("^\s*IF\s+EXISTS\s*\((.*)\)\s*BEGIN\b(.*)\bEND\s*;?\s*$").Match(s)
            Dim kosul = ""
            If m1.Success Then
                kosul = Geri(Deyim(m1.Groups(1).Value, yazilar), yazilar)
                s = m1.Groups(2).Value
            End If
            For Each parca In Bol(s, ";"c)
                If parca.Trim() = "" Then Continue For
                For Each d In Deyimler(parca, yazilar)
                    adimlar.Add(New TSQL_Adim With {.Kosul = kosul, .Sql = Geri(d, yazilar)})
                Next
            Next
            If adimlar.Count = 0 AndAlso kosul <> "" Then adimlar.Add(New TSQL_Adim With {.Kosul = kosul})
            Return adimlar
        End Function

        Private Function Geri(s As String, yazilar As List(Of String)) As String
            Return Regex.Replace(s, M & "(\d+)" & M, Function(x) yazilar(CInt(x.Groups(1).Value)))
        End Function

        ''' <summary>Splits at a separator outside parentheses.</summary>
        Private Function Bol(s As String, ayrac As Char) As List(Of String)
            Dim l As New List(Of String), d = 0, bas = 0
            For k = 0 To s.Length - 1
                If s(k) = "("c Then d += 1
                If s(k) = ")"c Then d -= 1
                If s(k) = ayrac AndAlso d = 0 Then l.Add(s.Substring(bas, k - bas)) : bas = k + 1
            Next
            l.Add(s.Substring(bas))
            Return l
        End Function

        ''' <summary>One masked statement into one or more SQLite statements.</summary>
        Private Function Deyimler(s As String, yazilar As List(Of String)) As List(Of String)
            s = Deyim(s, yazilar)
            ' ALTER TABLE t ADD c1 .., c2 ..
            Dim m = Rx("^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?!CONSTRAINT\b)(.*)$").Match(s)
            If m.Success Then
                Dim l As New List(Of String)
                For Each k In Bol(m.Groups(2).Value, ","c)
                    If k.Trim() <> "" Then l.Add("ALTER TABLE " & m.Groups(1).Value & " ADD COLUMN " & k.Trim())
                Next
                Return l
            End If
            ' ALTER TABLE t ALTER COLUMN c ...
            m = Rx("^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\[[^\]]+\]|\S+)").Match(s)
            If m.Success Then Return New List(Of String) From {"SELECT " & m.Groups(2).Value & " FROM " & m.Groups(1).Value & " LIMIT 0"}
            Return New List(Of String) From {s}
        End Function

        ''' <summary>The in-statement rewrites (masked text).</summary>
        Private Function Deyim(s As String, yazilar As List(Of String)) As String
            Dim L = M & "\d+" & M
            ' N'..'
            s = Rx("(?<![\w\]])N(" & L & ")").Replace(s, "$1")
            ' dbo. and <db>.dbo.
            s = Rx("(?<![\w\]])(\[?\w*\]?\.)?\[?dbo\]?\.").Replace(s, "")
            ' sysobjects
            s = Rx("(?<![\w\]])sysobjects\b").Replace(s, "(SELECT name AS Name, CASE type WHEN 'view' THEN 'v' WHEN 'table' THEN 'u' ELSE type END AS TYPE FROM sqlite_master) AS sysobjects")
            ' CLUSTERED / ON [PRIMARY]
            s = Rx("\b(NON)?CLUSTERED\b").Replace(s, "")
            s = Rx("\bON\s+\[PRIMARY\]").Replace(s, "")
            ' ISNULL(a, b) and table hints such as WITH (UPDLOCK, HOLDLOCK)
            s = Rx("\bISNULL\s*\(").Replace(s, "IFNULL(")
            s = Rx("\bWITH\s*\(\s*(NOLOCK|UPDLOCK|HOLDLOCK|ROWLOCK)(\s*,\s*\w+)*\s*\)").Replace(s, "")
            ' TOP
            Dim gorunum = Rx("^\s*CREATE\s+VIEW\b").IsMatch(s)
            Dim ust = ""
            s = Rx("\bSELECT\s+TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))(\s+PERCENT\b)?\s*").Replace(s,
                Function(x)
                    If Not gorunum AndAlso x.Groups(3).Value = "" AndAlso ust = "" Then ust = x.Groups(1).Value & x.Groups(2).Value
                    Return "SELECT "
                End Function)
            If ust <> "" Then s = s.TrimEnd() & " LIMIT " & ust
            ' date + ' hh:mm[:ss]' (SQL Server adds the time); text + 'literal' and 'literal' + text -> ||.
            ' A literal that is a number keeps + (SQL Server converts it and adds).
            Dim metin = Function(k As String) As String
                            Dim t = yazilar(CInt(k.Trim(M)))
                            Return t.Substring(1, t.Length - 2)
                        End Function
            Dim sayi = Function(k As String) IsNumeric(metin(k))
            s = Regex.Replace(s, "([\w\.\[\]]+)\s*\+\s*(" & L & ")",
                Function(x)
                    Dim t = Regex.Match(metin(x.Groups(2).Value), "^\s*(\d{1,2}):(\d{2})(?::(\d{2}))?\s*$")
                    If t.Success Then
                        Dim a = x.Groups(1).Value
                        Return "COALESCE(strftime('%Y-%m-%d %H:%M:%S', " & a & ", '+" & CInt(t.Groups(1).Value) & " hours', '+" & CInt(t.Groups(2).Value) & " minutes', '+" & Val(t.Groups(3).Value) & " seconds'), " & a & ")"
                    End If
                    If sayi(x.Groups(2).Value) Then Return x.Value
                    Return x.Groups(1).Value & " || " & x.Groups(2).Value
                End Function)
            s = Regex.Replace(s, "(" & L & ")\s*\+",
                Function(x)
                    If sayi(x.Groups(1).Value) Then Return x.Value
                    Return x.Groups(1).Value & " ||"
                End Function)
            Return s
        End Function
    End Module
End Namespace
