' Stand-in for the eyaz helper library: the report SQL routines Kosul_Uret and SQL_Donusum
' (the library itself cannot be had here).
'
' A stored report (TBL_FR_RAPOR) keeps its SQL with placeholders: @tper@ @tfrm@ (table prefixes),
' @frmkod@ @frmadi@ (firm), and for each criterion row n of TBL_FR_RAPKR (a_sira = n): @n@ (the
' whole condition), @n-1@ and @n-2@ (its first and second value). @frmkod@ has no value in this
' stand-in's session (KUL has no firm code) and is left as written. A criterion row holds:
'   a_adi  the column (or expression) it filters        a_kos  =, <>, >, >=, <, <=, LIKE, BETWEEN
'   a_tur  0 text, 1 number, 2 date (dd.MM.yyyy)        a_deg1, a_deg2  the values
'   a_bag  AND / OR, joining it to the criteria before  a_sanal  1: used only through placeholders
'   a_bsql the SQL listing the values to choose from (Fr_Kriter)
' A criterion with an empty value filters nothing (its @n@ becomes 1=1). A criterion whose @n@ is
' not in the SQL, and that is not "sanal", is applied to the rows of the report's SQL:
' SELECT * FROM (<sql>) K WHERE <conditions>.
Imports System.Globalization

Namespace eyaz
    Partial Public Module eyazdll4
        ''' <summary>
        ''' The SQL of report raporId with its criteria put in. kosulsuz = 0 puts in the values; any other
        ''' kosulsuz leaves every criterion out (1=1, empty values).
        ''' </summary>
        Public Function Kosul_Uret(raporId As Long, kosulsuz As Integer) As String
            Dim rapor As DataTable = SQL_TABLO_P("SELECT a_sql FROM TBL_FR_RAPOR WHERE a_id = @p0", raporId)
            If rapor Is Nothing OrElse rapor.Rows.Count = 0 Then Return ""
            Dim sql As String = NULA(rapor, 0, "a_sql")
            Dim kr As DataTable = SQL_TABLO_P("SELECT a_sira, a_tur, a_sanal, a_adi, a_kos, a_deg1, a_deg2, a_bag FROM TBL_FR_RAPKR WHERE a_id = @p0 ORDER BY a_sira", raporId)
            Dim ek As String = ""
            If kr IsNot Nothing Then
                For i As Integer = 0 To kr.Rows.Count - 1
                    Dim n As String = CStr(NULN(kr, i, "a_sira"))
                    Dim d1 As String = If(kosulsuz = 0, NULA(kr, i, "a_deg1"), "")
                    Dim d2 As String = If(kosulsuz = 0, NULA(kr, i, "a_deg2"), "")
                    Dim kosul As String = Kosul_Yaz(NULA(kr, i, "a_adi"), NULA(kr, i, "a_kos"), CInt(NULN(kr, i, "a_tur")), d1, d2)
                    Dim yer As Boolean = sql.Contains("@" & n & "@")
                    sql = sql.Replace("@" & n & "@", If(kosul = "", "1=1", "(" & kosul & ")"))
                    sql = sql.Replace("@" & n & "-1@", Deger_Yaz(d1, CInt(NULN(kr, i, "a_tur")), False))
                    sql = sql.Replace("@" & n & "-2@", Deger_Yaz(d2, CInt(NULN(kr, i, "a_tur")), False))
                    If Not yer AndAlso NULN(kr, i, "a_sanal") = 0 AndAlso kosul <> "" Then
                        Dim bag As String = UCase(Trim(NULA(kr, i, "a_bag")))
                        If bag <> "OR" Then bag = "AND"
                        ek = If(ek = "", "(" & kosul & ")", ek & " " & bag & " (" & kosul & ")")
                    End If
                Next
            End If
            If ek <> "" Then sql = "SELECT * FROM (" & sql & ") K WHERE " & ek
            Return sql
        End Function

        ''' <summary>One condition; "" when it has no value.</summary>
        Private Function Kosul_Yaz(alan As String, kos As String, tur As Integer, d1 As String, d2 As String) As String
            kos = UCase(Trim(kos))
            If Trim(alan) = "" Then Return ""
            If kos = "BETWEEN" Then
                If d1 = "" AndAlso d2 = "" Then Return ""
                If d1 = "" Then Return alan & " <= " & Deger_Yaz(d2, tur, True)
                If d2 = "" Then Return alan & " >= " & Deger_Yaz(d1, tur, True)
                Return alan & " BETWEEN " & Deger_Yaz(d1, tur, True) & " AND " & Deger_Yaz(d2, tur, True)
            End If
            If d1 = "" Then Return ""
            Select Case kos
                Case "=", "<>", ">", ">=", "<", "<="
                Case "LIKE"
                    Return alan & " LIKE N'" & Replace(d1, "'", "''") & "%'"
                Case Else
                    kos = "="
            End Select
            Return alan & " " & kos & " " & Deger_Yaz(d1, tur, True)
        End Function

        ''' <summary>A value as SQL: a number as is, a date as the database stores it (TTAR.TR2UK), text as N'..'.</summary>
        Private Function Deger_Yaz(d As String, tur As Integer, tirnakli As Boolean) As String
            Select Case tur
                Case 1
                    Return Val(Replace(d, ",", ".")).ToString(CultureInfo.InvariantCulture)
                Case 2
                    d = TTAR.TR2UK(Trim(d))
            End Select
            If Not tirnakli Then Return Replace(d, "'", "''")
            Return If(tur = 2, "'", "N'") & Replace(d, "'", "''") & "'"
        End Function

        ''' <summary>The report SQL with the session's values put in for @tper@ @tfrm@ @frmkod@ @frmadi@.</summary>
        Public Function SQL_Donusum(sql As String) As String
            If sql Is Nothing Then Return ""
            sql = sql.Replace("@tper@", KUL.tper)
            sql = sql.Replace("@tfrm@", KUL.tfrm)
            sql = sql.Replace("@frmadi@", Replace(KUL.FIRAD & "", "'", "''"))
            Return sql
        End Function
    End Module
End Namespace
