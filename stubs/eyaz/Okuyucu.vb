' Stand-in for the eyaz library's null-safe readers NULA (text), NULD (Double), NULN (Long) over a
' DataTable or a DataGridView (the eyaz.XGrid overloads live with the XGrid stand-in). A missing table,
' row or column, or a NULL value, reads as "" / 0.

Namespace eyaz
    Partial Public Module eyazdll4
        Private Function Hucre(kaynak As DataTable, satir As Long, alan As String) As Object
            If kaynak Is Nothing OrElse satir < 0 OrElse satir >= kaynak.Rows.Count Then Return Nothing
            Dim i = kaynak.Columns.IndexOf(alan)
            If i < 0 Then Return Nothing
            Dim v = kaynak.Rows(CInt(satir)).Item(i)
            If IsDBNull(v) Then Return Nothing
            Return v
        End Function

        Private Function Hucre(kaynak As DataGridView, satir As Long, alan As String) As Object
            If kaynak Is Nothing OrElse satir < 0 OrElse satir >= kaynak.Rows.Count Then Return Nothing
            Dim kolon As DataGridViewColumn = Nothing
            If kaynak.Columns.Contains(alan) Then
                kolon = kaynak.Columns(alan)
            Else
                For Each c As DataGridViewColumn In kaynak.Columns
                    If String.Equals(c.DataPropertyName, alan, StringComparison.OrdinalIgnoreCase) Then kolon = c : Exit For
                Next
            End If
            If kolon Is Nothing Then Return Nothing
            Dim v = kaynak.Rows(CInt(satir)).Cells(kolon.Index).Value
            If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
            Return v
        End Function

        Friend Function Metne(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return CDbl(v).ToString(Globalization.CultureInfo.InvariantCulture)
            Return CStr(v)
        End Function

        Friend Function Sayiya(v As Object) As Double
            If v Is Nothing Then Return 0
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If IsNumeric(v) AndAlso Not TypeOf v Is String Then Return CDbl(v)
            Dim s = Trim(CStr(v))
            Dim d As Double
            If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return Val(s)
        End Function

        Public Function NULA(kaynak As DataTable, satir As Integer, alan As String) As String
            Return Metne(Hucre(kaynak, satir, alan))
        End Function

        Public Function NULA(kaynak As DataGridView, satir As Integer, alan As String) As String
            Return Metne(Hucre(kaynak, satir, alan))
        End Function

        Public Function NULD(kaynak As DataTable, satir As Integer, alan As String) As Double
            Return Sayiya(Hucre(kaynak, satir, alan))
        End Function

        Public Function NULD(kaynak As DataGridView, satir As Integer, alan As String) As Double
            Return Sayiya(Hucre(kaynak, satir, alan))
        End Function

        Public Function NULN(kaynak As DataTable, satir As Integer, alan As String) As Long
            Return CLng(Sayiya(Hucre(kaynak, satir, alan)))
        End Function

        Public Function NULN(kaynak As DataGridView, satir As Integer, alan As String) As Long
            Return CLng(Sayiya(Hucre(kaynak, satir, alan)))
        End Function
    End Module
End Namespace
