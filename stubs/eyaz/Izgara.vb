' Stand-in for the eyaz library's grid helpers: IZGARA2.Kolon_Ekle (a column on a DataGridView),
' KOLON_OKU / Tablo_Kolon_Kaydet (a user's column layout of a form's grid, a_proje 'SYS'), and the
' NULA/NULD/NULN readers over an eyaz.XGrid. Layouts live in tbl_DGV_COL_SET (a_proje, a_form, a_dgvname,
' a_colname, a_userid, a_sira, a_genislik): one row per shown column in screen order; this stand-in
' creates the table when it is missing. Reading a layout puts the saved columns in that order and width
' and hides the others.
Namespace eyaz
    Partial Public Module eyazdll4
        Public Class IZGARA2
            ''' <summary>Column: default value, format, alignment (DataGridViewContentAlignment), read-only, visible.</summary>
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, varsayilan As String, bicim As String, hiza As Integer, saltOkunur As Boolean, gorunur As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
                Ekle(dgv, sira, Izgara.KolonYap(tip, baslik, alan, genislik, 0, varsayilan, bicim, hiza, saltOkunur, gorunur, backColor, foreColor, sortMode, font))
            End Sub
            ''' <summary>Column: max length, default value, format, alignment, read-only, visible.</summary>
            Public Sub Kolon_Ekle(dgv As DataGridView, tip As String, sira As Integer, baslik As String, alan As String, genislik As Integer, uzunluk As Integer, varsayilan As String, bicim As String, hiza As Integer, saltOkunur As Boolean, gorunur As Boolean, backColor As Color, foreColor As Color, sortMode As DataGridViewColumnSortMode, font As Font)
                Ekle(dgv, sira, Izgara.KolonYap(tip, baslik, alan, genislik, uzunluk, varsayilan, bicim, hiza, saltOkunur, gorunur, backColor, foreColor, sortMode, font))
            End Sub
            Private Sub Ekle(dgv As DataGridView, sira As Integer, k As DataGridViewColumn)
                dgv.AutoGenerateColumns = False
                dgv.AllowUserToOrderColumns = True
                If dgv.Columns.Contains(k.Name) Then dgv.Columns.Remove(k.Name)
                dgv.Columns.Add(k)
                If sira >= 0 AndAlso sira < dgv.Columns.Count Then k.DisplayIndex = sira
            End Sub
        End Class

        ''' <summary>Applies the current user's saved layout of grid ad on form frm (a_proje 'SYS').</summary>
        Public Sub KOLON_OKU(ad As String, dgv As DataGridView, frm As Form)
            Izgara.Duzen_Uygula("SYS", frm.Name, ad, dgv)
        End Sub

        ''' <summary>Saves the shown columns of grid ad on form frm, in screen order with their widths, for the current user (a_proje 'SYS').</summary>
        Public Sub Tablo_Kolon_Kaydet(ad As String, dgv As DataGridView, frm As Form)
            Izgara.Duzen_Kaydet("SYS", frm.Name, ad, dgv)
        End Sub

        Public Function NULA(kaynak As eyaz.XGrid, satir As Integer, alan As String) As String
            Return kaynak.X_NULA(satir, alan)
        End Function

        Public Function NULD(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Double
            Return Sayiya(Izgara.Deger(kaynak, satir, alan))
        End Function

        Public Function NULN(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Long
            Return kaynak.X_NULN(satir, alan)
        End Function

        Friend NotInheritable Class Izgara
            Friend Shared Function Deger(kaynak As eyaz.XGrid, satir As Integer, alan As String) As Object
                Dim v = kaynak.GridView1.GetRowCellValue(satir, alan)
                If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
                Return v
            End Function

            Friend Shared Function Sayi(v As Object) As Double
                If v Is Nothing OrElse IsDBNull(v) Then Return 0
                Return Sayiya(v)
            End Function

            ''' <summary>A text column for field alan (its Name and DataPropertyName); "HM"/"R" columns hold numbers.</summary>
            Friend Shared Function KolonYap(tip As String, baslik As String, alan As String, genislik As Integer, uzunluk As Integer, varsayilan As String, bicim As String, hiza As Integer, saltOkunur As Boolean, gorunur As Boolean, zemin As Color, yazi As Color, siralama As DataGridViewColumnSortMode, yaziTipi As Font) As DataGridViewColumn
                Dim k As New DataGridViewTextBoxColumn
                k.CellTemplate = New Metin_Hucresi
                k.Name = alan
                k.DataPropertyName = alan
                k.HeaderText = baslik
                k.MinimumWidth = 2
                k.Width = Math.Max(genislik, 2)
                If uzunluk > 0 Then k.MaxInputLength = uzunluk
                Dim t = UCase(Trim(tip))
                If t = "HM" OrElse t = "R" Then k.ValueType = GetType(Double)
                If bicim <> "" Then k.DefaultCellStyle.Format = bicim
                If hiza > 0 Then k.DefaultCellStyle.Alignment = CType(hiza, DataGridViewContentAlignment)
                If Not zemin.IsEmpty Then k.DefaultCellStyle.BackColor = zemin
                If Not yazi.IsEmpty Then k.DefaultCellStyle.ForeColor = yazi
                If yaziTipi IsNot Nothing Then k.DefaultCellStyle.Font = yaziTipi
                k.ReadOnly = saltOkunur
                k.Visible = gorunur
                k.SortMode = siralama
                Return k
            End Function

            Private Shared Hazir As SQL_Baglanti

            Private Shared Sub Tablo_Hazirla()
                If Hazir Is B_SQL Then Exit Sub
                SQL_KOS_P("CREATE TABLE IF NOT EXISTS tbl_DGV_COL_SET (a_proje nvarchar(20), a_form nvarchar(100), a_dgvname nvarchar(100), " &
                          "a_colname nvarchar(100), a_userid int, a_sira int, a_genislik int)", False)
                Hazir = B_SQL
            End Sub

            Friend Shared Sub Duzen_Uygula(proje As String, form As String, ad As String, dgv As DataGridView)
                Tablo_Hazirla()
                Dim dt = SQL_TABLO_P("SELECT a_colname, a_sira, a_genislik FROM tbl_DGV_COL_SET WHERE a_proje = @p0 AND a_form = @p1 " &
                                     "AND a_dgvname = @p2 AND a_userid = @p3 ORDER BY a_sira", proje, form, ad, CLng(Val(KUL.KOD)))
                If dt.Rows.Count = 0 Then Exit Sub
                ' The saved columns are put in their order by moving them (Mono's DataGridView does not keep
                ' DisplayIndex moves straight).
                Dim kayitli As New List(Of String)
                For r = 0 To dt.Rows.Count - 1
                    Dim ad1 = NULA(dt, r, "a_colname")
                    If Not dgv.Columns.Contains(ad1) OrElse kayitli.Contains(ad1) Then Continue For
                    Dim k = dgv.Columns(ad1)
                    If k.Index <> kayitli.Count Then
                        dgv.Columns.Remove(k)
                        dgv.Columns.Insert(kayitli.Count, k)
                    End If
                    k.Visible = True
                    If NULN(dt, r, "a_genislik") > 0 Then k.Width = Math.Max(CInt(NULN(dt, r, "a_genislik")), k.MinimumWidth)
                    kayitli.Add(ad1)
                Next
                For Each k As DataGridViewColumn In dgv.Columns
                    If Not kayitli.Contains(k.Name) Then k.Visible = False
                Next
            End Sub

            Friend Shared Sub Duzen_Kaydet(proje As String, form As String, ad As String, dgv As DataGridView)
                Tablo_Hazirla()
                Dim kullanici = CLng(Val(KUL.KOD))
                SQL_KOS_P("DELETE FROM tbl_DGV_COL_SET WHERE a_proje = @p0 AND a_form = @p1 AND a_dgvname = @p2 AND a_userid = @p3", True, proje, form, ad, kullanici)
                Dim sira = 0
                For Each k In dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ThenBy(Function(c) c.Index)
                    SQL_KOS_P("INSERT INTO tbl_DGV_COL_SET (a_proje, a_form, a_dgvname, a_colname, a_userid, a_sira, a_genislik) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                              True, proje, form, ad, k.Name, kullanici, sira, k.Width)
                    sira += 1
                Next
            End Sub
        End Class
    End Module
End Namespace
