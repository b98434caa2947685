' Provides a stock lookup form. The user fills up to three field/operator/value rows plus status,
' dimension, brand and model filters, and STOK_ARA turns them into one WHERE clause over the stock
' table, joined to currency, publisher and author tables, then binds the result to DGV1. A
' category tree built by Button1 offers a second route, in which TV1_AfterSelect filters by the
' group names along the chosen node's path. Picking a row by button, double click, Enter or Alt+S
' copies its code, name, id, barcode and type into public fields, sets Tag to "SEC" and hides the
' form; the exit paths set Tag to "CIK" and clear those fields. Closing is always cancelled and
' turned into hiding, so one instance is reused and callers read the public fields after it hides;
' ARA_TUR and ARA_DEG let a caller preset a search by name or code.
Imports eyaz.eyazdll4
Imports eyaz.eyazdll2
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class STOK_Y
    ''' <summary>
    ''' KOD, ADI, ID, BARKOD and TUR are the outputs of a selection: sec fills them from the current
    ''' grid row and the exit paths empty them. ARA_TUR and ARA_DEG are inputs set by the caller: on
    ''' Load the values "F3, SHİFT" and "F3, CONTROL" run a search for ARA_DEG by name or by code,
    ''' and Activated uses ARA_TUR to decide where focus lands. TABLO is the result table name that
    ''' both grid queries pass to SQL_TABLO.
    ''' </summary>
    Public KALICI As Boolean = False, TABLO As String = KUL.tfrm & "stok", KOD, ADI, ID, BARKOD, TUR As String, ARA_TUR As String = "", ARA_DEG As String = ""
    Public Bul_Deger As String = ""
    Public Bul_Sira As Integer = 1
    ''' <summary>
    ''' Holds parameter 042 as read on Load; when it equals XL_Evet, DGV1_XGrid_RowCellStyle paints
    ''' the code and name cells of rows with a negative a_kalan white on red.
    ''' </summary>
    Public RENKLENDIR As String = ""
    Public S_KOD As Long = -1
    Public S_ADI As Long = -1
    Public S_ID As Long = -1
    Public S_BARKOD As Long = -1
    Public S_TUR As Long = -1
    ''' <summary>
    ''' When this equals XL_MALZEME, STOK_ARA ANDs an a_tur = XL_MALZEME condition onto whatever
    ''' else it built, so only that stock type is listed.
    ''' </summary>
    Public STU As String

    ''' <summary>
    ''' Doubles each single quote so typed or selected text can sit inside the N'...' literals the
    ''' queries build; for example O'Neil becomes O''Neil and the literal reads N'O''Neil'.
    ''' </summary>
    Private Function SQL_Metin(ByVal deger As String) As String
        Return Replace(deger, "'", "''")
    End Function

    ''' <summary>
    ''' Defines 35 grid columns at positions 0 to 34, each bound by field name to a column or alias
    ''' in the SELECT lists of STOK_ARA and TV1_AfterSelect, including the aliases Al_Fiy_Kur,
    ''' Sat_Fiy_Kur, yazar_adi and yayin_adi, so the field names here and those SELECT lists must be
    ''' kept in step. Callers invoke it only while the grid has no columns.
    ''' </summary>
    Public Sub Kolon_Yukle()
        Dim fnt As Font = New Font("Arial", 10, FontStyle.Bold)

        ' Grid captions are passed as literal text, unlike the search combo captions, which go
        ' through Sozlukde_Bul.
        DGV1.X_Kolon_Ekle("T", 0, "Stok Kodu", "a_kod", 120, 50, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 1, "Stok Adı", "a_adi", 150, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 2, "Türü", "a_tur", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 3, "Stok Id", "a_id", 5, 20, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 4, "Miktar", "a_kalan", 70, 20, "0", "", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 5, "Barkod", "a_barkod", 70, 30, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 6, "Özel Kodu", "a_okod", 90, 50, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)

        DGV1.X_Kolon_Ekle("T", 7, "Alış Fiyatı", "a_afiyat", 5, 20, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 8, "Alış Döviz", "Al_Fiy_Kur", 50, 30, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 9, "Satış Fiyatı", "a_sfiyat", 120, 20, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 10, "Satış Döviz", "Sat_Fiy_Kur", 50, 30, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)

        DGV1.X_Kolon_Ekle("T", 11, "Grup (1)", "a_grup1", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 12, "Grup (2)", "a_grup2", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 13, "Grup (3)", "a_grup3", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 14, "Eser Sahibi", "yazar_adi", 120, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 15, "Yayıncısı", "yayin_adi", 120, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 16, "Alternatif Adı", "a_aadi", 150, 200, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 17, "Markası", "a_marka", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 18, "Modeli", "a_model", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 19, "Raf Yeri", "a_raf", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 20, "Grup (4)", "a_grup4", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 21, "Grup (5)", "a_grup5", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 22, "Grup (6)", "a_grup6", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 23, "Birim", "a_birim", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 24, "Özel Fiyat (1)", "a_ofiyat1", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 25, "Özel Fiyat (2)", "a_ofiyat2", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 26, "Özel Fiyat (3)", "a_ofiyat3", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 27, "Özel Fiyat (4)", "a_ofiyat4", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 28, "Özel Fiyat (5)", "a_ofiyat5", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 29, "Özel Fiyat (6)", "a_ofiyat6", 90, 100, "0", "##,###.#0", 4, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 30, "Renk", "a_renkadi", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 31, "Beden", "a_beden", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 32, "Kavala", "a_kavala", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 33, "Renk Kod", "a_renk", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Kolon_Ekle("T", 34, "Stok Tipi S/A/T", "a_reftip", 90, 100, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)
        DGV1.X_Tasarim_Yukle()
    End Sub

    ''' <summary>
    ''' Builds one WHERE clause from up to three criteria rows and the extra filters, then runs the
    ''' joined stock query and binds the result to DGV1. Row 1 is ComboBox1/ComboBox4/TextBox1, row
    ''' 2 is ComboBox2/ComboBox3/TextBox2 and row 3 is ComboBox5/ComboBox6/TextBox3, each being
    ''' field combo, operator combo and value. Rows after the first are joined with ARA_SARTI from
    ''' the radio buttons, while the type, status, dimension, brand and model filters are joined
    ''' with AND.
    ''' </summary>
    Public Sub STOK_ARA()
        Dim SQL As String = ""
        Dim WHERE_KONTROL As String = ""
        Dim KATEGORI As String = ""
        Dim SARTI As String = ""
        Dim STR As String = ""
        Dim DEGER As String = ""
        Dim ARA_SARTI As String = ""
        Dim X_ As Integer = 0
        Dim Geri_Tablo As New DataTable, TUM As New DataSet

        ' With all three search boxes empty and the user type set to the remote internet profile,
        ' the user is asked before a possibly full listing; a no answer aborts with focus back in
        ' TextBox1. The other filters are not looked at here, so the prompt appears even if brand
        ' or status would narrow the result.
        If TextBox1.Text = "" And TextBox2.Text = "" And TextBox3.Text = "" Then
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If SORU("Uyarı", "Tüm stokları listelemek zaman alabilir. Devam edilsin mi ?", "HE") = XL_Hayir Then
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If

        End If
        ' RadioButton1 joins criteria rows with AND and RadioButton2 with OR; this only governs
        ' how rows 2 and 3 attach to an earlier row.
        If RadioButton1.Checked = True Then
            ARA_SARTI = " AND "
        End If
        If RadioButton2.Checked = True Then
            ARA_SARTI = " OR "
        End If
        ' Row 1 counts only when ComboBox1 and ComboBox4 show non-blank items and TextBox1 is not
        ' blank after trimming; the untrimmed text is what goes into the query.
        If ComboBox1.GetItemText(ComboBox1.SelectedItem).ToString <> "" Then
            If ComboBox4.GetItemText(ComboBox4.SelectedItem).ToString <> "" Then
                If Trim(TextBox1.Text) <> "" Then

                    ' Maps the translated field caption to a qualified column by comparing it with
                    ' Sozlukde_Bul of each Turkish caption, which matches the items form_ilkle
                    ' loaded because both sides go through the same translation. A caption with no
                    ' branch here leaves KATEGORI as it was.
                    Dim sorx As String = ComboBox1.GetItemText(ComboBox1.SelectedItem).ToString

                    If sorx = Sozlukde_Bul("Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_kod"

                    ElseIf sorx = Sozlukde_Bul("Adı", L_LISAN) Then

                        KATEGORI = KUL.tfrm & "stok.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Alternatif Adı", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_aadi"

                    ElseIf sorx = Sozlukde_Bul("Türü", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_tur"

                    ElseIf sorx = Sozlukde_Bul("Barkod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_barkod"

                    ElseIf sorx = Sozlukde_Bul("Özel Kod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_okod"

                    ElseIf sorx = Sozlukde_Bul("Grup1", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup1"

                    ElseIf sorx = Sozlukde_Bul("Grup2", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup2"

                    ElseIf sorx = Sozlukde_Bul("Grup3", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup3"

                    ElseIf sorx = Sozlukde_Bul("Grup4", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup4"

                    ElseIf sorx = Sozlukde_Bul("Grup5", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup5"

                    ElseIf sorx = Sozlukde_Bul("Grup6", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup6"

                    ElseIf sorx = Sozlukde_Bul("Yayın Evi", L_LISAN) Then
                        ' Publisher and author criteria filter on the yayinevi and yazar tables,
                        ' which the FROM clause below left-joins through a_yayinevi and a_yazar.
                        KATEGORI = KUL.tfrm & "yayinevi.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Yazar", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "yazar.a_adi"
                    ElseIf sorx = Sozlukde_Bul("Raf Yeri", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_raf"
                    ElseIf sorx = Sozlukde_Bul("YK Kısım Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_ykasa"
                    End If

                    ' The operator choice sets three pieces: SARTI is the SQL operator, DEGER goes
                    ' before the value and STR after it. Only Benzer uses wildcards: with
                    ' CheckBox1 checked, "kalem" becomes Like N'%kalem%' (contains), and unchecked
                    ' it becomes Like N'kalem%' (starts with). The other four operators compare
                    ' the value as typed.
                    Dim sory As String = ComboBox4.GetItemText(ComboBox4.SelectedItem).ToString

                    If sory = Sozlukde_Bul("Eşit", L_LISAN) Then
                        SARTI = "="
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Benzer", L_LISAN) Then
                        SARTI = "Like"
                        STR = "%"
                        If CheckBox1.Checked = True Then
                            DEGER = "%"
                        Else
                            DEGER = ""
                        End If
                    ElseIf sory = Sozlukde_Bul("Eşit Değil", L_LISAN) Then
                        SARTI = "<>"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Büyük", L_LISAN) Then
                        SARTI = ">"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Küçük", L_LISAN) Then
                        SARTI = "<"
                        STR = ""
                        DEGER = ""
                    End If

                    ' Kombine ignores KATEGORI and tests the same value against code, name,
                    ' alternative name and special code, ORed inside one pair of brackets; for
                    ' example Benzer with CheckBox1 unchecked and "ab" gives (a_kod Like N'ab%' OR
                    ' a_adi Like N'ab%' OR a_aadi Like N'ab%' OR a_okod Like N'ab%'), each column
                    ' prefixed with KUL.tfrm and stok.
                    If ComboBox1.GetItemText(ComboBox1.SelectedItem).ToString = Sozlukde_Bul("Kombine", L_LISAN) Then
                        WHERE_KONTROL = " Where "
                        WHERE_KONTROL = WHERE_KONTROL & " (" & KUL.tfrm & "stok.a_kod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox1.Text) & STR & "'"
                        WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_adi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox1.Text) & STR & "'"
                        WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_aadi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox1.Text) & STR & "'"
                        WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_okod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox1.Text) & STR & "')"
                    Else
                        ' Single-field form: for example field Barkod, operator Eşit and text 123
                        ' give " Where " followed by KUL.tfrm, then stok.a_barkod = N'123'.
                        WHERE_KONTROL = " Where " & KATEGORI & " " & SARTI & " N'" & DEGER & SQL_Metin(TextBox1.Text) & STR & "'"
                    End If
                End If
            End If
        End If

        ' Row 2 repeats row 1's mapping. It starts the clause only when row 1 contributed nothing
        ' and otherwise appends with ARA_SARTI; for example row 1 Adı/Benzer/"kalem" and row 2
        ' Barkod/Eşit/"869" with OR chosen and CheckBox1 unchecked give a_adi Like N'kalem%' OR
        ' a_barkod = N'869'.
        If ComboBox2.GetItemText(ComboBox2.SelectedItem).ToString <> "" Then
            If ComboBox3.GetItemText(ComboBox3.SelectedItem).ToString <> "" Then
                If Trim(TextBox2.Text) <> "" Then

                    Dim sorx As String = ComboBox2.GetItemText(ComboBox2.SelectedItem).ToString

                    If sorx = Sozlukde_Bul("Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_kod"

                    ElseIf sorx = Sozlukde_Bul("Adı", L_LISAN) Then

                        KATEGORI = KUL.tfrm & "stok.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Alternatif Adı", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_aadi"

                    ElseIf sorx = Sozlukde_Bul("Türü", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_tur"

                    ElseIf sorx = Sozlukde_Bul("Barkod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_barkod"

                    ElseIf sorx = Sozlukde_Bul("Özel Kod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_okod"

                    ElseIf sorx = Sozlukde_Bul("Grup1", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup1"

                    ElseIf sorx = Sozlukde_Bul("Grup2", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup2"

                    ElseIf sorx = Sozlukde_Bul("Grup3", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup3"

                    ElseIf sorx = Sozlukde_Bul("Grup4", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup4"

                    ElseIf sorx = Sozlukde_Bul("Grup5", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup5"

                    ElseIf sorx = Sozlukde_Bul("Grup6", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup6"

                    ElseIf sorx = Sozlukde_Bul("Yayın Evi", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "yayinevi.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Yazar", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "yazar.a_adi"
                    ElseIf sorx = Sozlukde_Bul("Raf Yeri", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_raf"
                    ElseIf sorx = Sozlukde_Bul("YK Kısım Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_ykasa"
                    End If

                    Dim sory As String = ComboBox3.GetItemText(ComboBox3.SelectedItem).ToString

                    If sory = Sozlukde_Bul("Eşit", L_LISAN) Then
                        SARTI = "="
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Benzer", L_LISAN) Then
                        SARTI = "Like"
                        STR = "%"
                        If CheckBox1.Checked = True Then
                            DEGER = "%"
                        Else
                            DEGER = ""
                        End If
                    ElseIf sory = Sozlukde_Bul("Eşit Değil", L_LISAN) Then
                        SARTI = "<>"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Büyük", L_LISAN) Then
                        SARTI = ">"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Küçük", L_LISAN) Then
                        SARTI = "<"
                        STR = ""
                        DEGER = ""
                    End If

                    ' An empty WHERE_KONTROL means row 1 was skipped, so this row has to supply
                    ' the leading Where keyword itself.
                    If WHERE_KONTROL = "" Then

                        If ComboBox2.GetItemText(ComboBox2.SelectedItem).ToString = Sozlukde_Bul("Kombine", L_LISAN) Then
                            WHERE_KONTROL = " Where "
                            WHERE_KONTROL = WHERE_KONTROL & " (" & KUL.tfrm & "stok.a_kod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_adi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_aadi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_okod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "')"
                        Else
                            WHERE_KONTROL = " Where " & KATEGORI & " " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                        End If
                    Else
                        ' A Kombine choice on a later row is appended after ARA_SARTI as a
                        ' bracketed group, so its four ORed alternatives stay together.
                        If ComboBox2.GetItemText(ComboBox2.SelectedItem).ToString = Sozlukde_Bul("Kombine", L_LISAN) Then
                            WHERE_KONTROL = WHERE_KONTROL & ARA_SARTI
                            WHERE_KONTROL = WHERE_KONTROL & " (" & KUL.tfrm & "stok.a_kod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_adi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_aadi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_okod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "')"
                        Else
                            WHERE_KONTROL = WHERE_KONTROL & ARA_SARTI & " " & KATEGORI & " " & SARTI & " N'" & DEGER & SQL_Metin(TextBox2.Text) & STR & "'"
                        End If
                    End If
                End If
            End If
        End If

        ' Row 3 follows the same rules as row 2 and joins to whatever rows 1 and 2 produced.
        If ComboBox5.GetItemText(ComboBox5.SelectedItem).ToString <> "" Then
            If ComboBox6.GetItemText(ComboBox6.SelectedItem).ToString <> "" Then
                If Trim(TextBox3.Text) <> "" Then

                    Dim sorx As String = ComboBox5.GetItemText(ComboBox5.SelectedItem).ToString

                    If sorx = Sozlukde_Bul("Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_kod"

                    ElseIf sorx = Sozlukde_Bul("Adı", L_LISAN) Then

                        KATEGORI = KUL.tfrm & "stok.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Alternatif Adı", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_aadi"

                    ElseIf sorx = Sozlukde_Bul("Türü", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_tur"

                    ElseIf sorx = Sozlukde_Bul("Barkod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_barkod"

                    ElseIf sorx = Sozlukde_Bul("Özel Kod", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_okod"

                    ElseIf sorx = Sozlukde_Bul("Grup1", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup1"

                    ElseIf sorx = Sozlukde_Bul("Grup2", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup2"

                    ElseIf sorx = Sozlukde_Bul("Grup3", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup3"

                    ElseIf sorx = Sozlukde_Bul("Grup4", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup4"

                    ElseIf sorx = Sozlukde_Bul("Grup5", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup5"

                    ElseIf sorx = Sozlukde_Bul("Grup6", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_grup6"

                    ElseIf sorx = Sozlukde_Bul("Yayın Evi", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "yayinevi.a_adi"

                    ElseIf sorx = Sozlukde_Bul("Yazar", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "yazar.a_adi"
                    ElseIf sorx = Sozlukde_Bul("Raf Yeri", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_raf"
                    ElseIf sorx = Sozlukde_Bul("YK Kısım Kodu", L_LISAN) Then
                        KATEGORI = KUL.tfrm & "stok.a_ykasa"

                    End If

                    Dim sory As String = ComboBox6.GetItemText(ComboBox6.SelectedItem).ToString

                    If sory = Sozlukde_Bul("Eşit", L_LISAN) Then
                        SARTI = "="
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Benzer", L_LISAN) Then
                        SARTI = "Like"
                        STR = "%"
                        If CheckBox1.Checked = True Then
                            DEGER = "%"
                        Else
                            DEGER = ""
                        End If
                    ElseIf sory = Sozlukde_Bul("Eşit Değil", L_LISAN) Then
                        SARTI = "<>"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Büyük", L_LISAN) Then
                        SARTI = ">"
                        STR = ""
                        DEGER = ""
                    ElseIf sory = Sozlukde_Bul("Küçük", L_LISAN) Then
                        SARTI = "<"
                        STR = ""
                        DEGER = ""
                    End If

                    ' Same start-or-append decision as in row 2, now also covering the case where
                    ' both earlier rows were skipped.
                    If WHERE_KONTROL = "" Then

                        If ComboBox5.GetItemText(ComboBox5.SelectedItem).ToString = Sozlukde_Bul("Kombine", L_LISAN) Then
                            WHERE_KONTROL = " Where "
                            WHERE_KONTROL = WHERE_KONTROL & " (" & KUL.tfrm & "stok.a_kod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_adi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_aadi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_okod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "')"
                        Else
                            WHERE_KONTROL = " Where " & KATEGORI & " " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                        End If
                    Else
                        If ComboBox5.GetItemText(ComboBox5.SelectedItem).ToString = Sozlukde_Bul("Kombine", L_LISAN) Then
                            WHERE_KONTROL = WHERE_KONTROL & ARA_SARTI
                            WHERE_KONTROL = WHERE_KONTROL & " (" & KUL.tfrm & "stok.a_kod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_adi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_aadi " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                            WHERE_KONTROL = WHERE_KONTROL & " OR " & KUL.tfrm & "stok.a_okod " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "')"
                        Else
                            WHERE_KONTROL = WHERE_KONTROL & ARA_SARTI & " " & KATEGORI & " " & SARTI & " N'" & DEGER & SQL_Metin(TextBox3.Text) & STR & "'"
                        End If
                    End If
                End If
            End If
        End If

        ' The type restriction requested through STU is ANDed after the criteria rows, or starts
        ' the clause when there are none.
        If STU = XL_MALZEME Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " Where a_tur = N'" & XL_MALZEME & "'"
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND a_tur = N'" & XL_MALZEME & "'"
            End If
        End If


        ' Status filter from ComboBox7: XL_Tumu adds nothing, while XL_Aktif or XL_Pasif require
        ' a_akpas to equal that constant. Any other text in the combo also adds nothing, since
        ' neither inner test matches.
        If ComboBox7.Text <> XL_Tumu Then
            If WHERE_KONTROL = "" Then
                If ComboBox7.Text = XL_Aktif Then
                    WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_akpas = '" & XL_Aktif & "' "
                End If
                If ComboBox7.Text = XL_Pasif Then
                    WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_akpas = '" & XL_Pasif & "' "
                End If
            Else
                If ComboBox7.Text = XL_Aktif Then
                    WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_akpas = '" & XL_Aktif & "' "
                End If
                If ComboBox7.Text = XL_Pasif Then
                    WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_akpas = '" & XL_Pasif & "' "
                End If
            End If
        End If
        ' Dimension filters: each Tsayi control whose D_Deger is nonzero demands an exact match on
        ' its column (a_xen, a_xboy, a_xyuk). Zero means no filter, so a stock with a dimension of
        ' exactly 0 cannot be singled out this way.
        If Tsayi1.D_Deger <> 0 Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_xen = " & Tsayi1.D_Deger & " "
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_xen = " & Tsayi1.D_Deger & " "
            End If
        End If
        If Tsayi2.D_Deger <> 0 Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_xboy = " & Tsayi2.D_Deger & " "
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_xboy = " & Tsayi2.D_Deger & " "
            End If
        End If
        If Tsayi3.D_Deger <> 0 Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_xyuk = " & Tsayi3.D_Deger & " "
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_xyuk = " & Tsayi3.D_Deger & " "
            End If
        End If
        ' Brand and model from ComboBox18 and ComboBox19 are exact matches; choosing the blank
        ' first item that the brand and model loaders insert adds no filter.
        If ComboBox18.Text <> "" Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_marka = '" & SQL_Metin(ComboBox18.Text) & "' "
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_marka = '" & SQL_Metin(ComboBox18.Text) & "' "
            End If
        End If
        If ComboBox19.Text <> "" Then
            If WHERE_KONTROL = "" Then
                WHERE_KONTROL = " where " & KUL.tfrm & "stok.a_model = '" & SQL_Metin(ComboBox19.Text) & "' "
            Else
                WHERE_KONTROL = WHERE_KONTROL & " AND " & KUL.tfrm & "stok.a_model = '" & SQL_Metin(ComboBox19.Text) & "' "
            End If
        End If

        If STU = "" Then
            If WHERE_KONTROL <> "" Then
                WHERE_KONTROL = WHERE_KONTROL
            End If
        End If
        ' With nothing selected the clause becomes a_id <> 0, so the query still has a WHERE and
        ' lists every stock whose id is not 0.
        If WHERE_KONTROL = "" Then
            WHERE_KONTROL = " Where " & KUL.tfrm & "stok.a_id <> 0 "
        End If

        ' The column list must stay in step with Kolon_Yukle's field names and with the identical
        ' SELECT in TV1_AfterSelect. tbl_doviz is joined twice, as tbl_doviz for the sale currency
        ' a_sfkurid and as tbl_doviz_1 for the purchase currency a_afkurid.
        SQL = ""
        SQL = "SELECT "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_adi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_tur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_id, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kalan, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_barkod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_okod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_afiyat, "
        SQL = SQL & " tbl_doviz_1.a_kod AS Al_Fiy_Kur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_sfiyat, "
        SQL = SQL & " tbl_doviz.a_kod AS Sat_Fiy_Kur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup1, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup2, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup3, "
        SQL = SQL & " " & KUL.tfrm & "yazar.a_adi AS yazar_adi, "
        SQL = SQL & " " & KUL.tfrm & "yayinevi.a_adi AS yayin_adi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_aadi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_marka, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_model, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_raf, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup4, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup5, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup6, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_birim, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat1, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat2, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat3, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat4, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat5, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat6, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_renkadi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_beden, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kavala, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_renk, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_reftip "
        SQL = SQL & " FROM " & KUL.tfrm & "stok "
        ' LEFT OUTER joins keep stocks that have no currency, publisher or author link; the
        ' matching columns then come back NULL instead of the stock dropping out.
        SQL = SQL & " LEFT OUTER JOIN  tbl_doviz ON " & KUL.tfrm & "stok.a_sfkurid = tbl_doviz.a_id "
        SQL = SQL & " LEFT OUTER JOIN  tbl_doviz AS tbl_doviz_1 ON " & KUL.tfrm & "stok.a_afkurid = tbl_doviz_1.a_id LEFT OUTER JOIN"
        SQL = SQL & " " & KUL.tfrm & "yayinevi ON " & KUL.tfrm & "stok.a_yayinevi = " & KUL.tfrm & "yayinevi.a_id LEFT OUTER JOIN"
        SQL = SQL & " " & KUL.tfrm & "yazar ON " & KUL.tfrm & "stok.a_yazar = " & KUL.tfrm & "yazar.a_id"

        SQL = SQL & WHERE_KONTROL

        SQL = SQL & " order by " & KUL.tfrm & "stok.a_kod"

        FARE(Me, 1)
        ' Columns are created just before the first binding if Load has not built them yet.
        Geri_Tablo = SQL_TABLO(SQL, TABLO, False, False, False)
        If DGV1.GridView1.Columns.Count <= 0 Then Kolon_Yukle()
        DGV1.DataSource = Geri_Tablo
        FARE(Me, 0)

        ' The title shows the translated caption followed by the row count, so 42 rows give "...
        ' Bulunan Kayıt Sayısı : 42 ) ". An empty result sends focus back to TextBox1 for a new
        ' search.
        Me.Text = Sozlukde_Bul("Stok Listesi     ( Bulunan Kayıt Sayısı : ", L_LISAN) & Geri_Tablo.Rows.Count & " ) "
        If Geri_Tablo.Rows.Count = 0 Then TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Hands the current grid row back to the caller through the public fields. They are cleared
    ''' first, so when there is no usable row the caller sees empty values and the form stays
    ''' visible. On success Tag becomes "SEC" and the form is hidden, not closed.
    ''' </summary>
    Public Sub sec()
        Dim X_ As Long = 0

        KOD = "" : ADI = "" : TUR = "" : ID = "" : BARKOD = "" : ARA_TUR = "" : ARA_DEG = "" 'hatirlatici temizle

        Try
            If DGV1.CurrentCell.RowIndex < 0 Then Exit Sub
            KOD = NULA(DGV1, DGV1.CurrentCell.RowIndex, "a_kod")
            ADI = NULA(DGV1, DGV1.CurrentCell.RowIndex, "a_adi")
            ID = NULA(DGV1, DGV1.CurrentCell.RowIndex, "a_id")
            BARKOD = NULA(DGV1, DGV1.CurrentCell.RowIndex, "a_barkod")
            TUR = NULA(DGV1, DGV1.CurrentCell.RowIndex, "a_tur")
        Catch ex As Exception
            ' Any exception while reading the row ends here with a warning, and the outputs stay
            ' empty because they were cleared before the Try.
            SORU("Uyarı", "Seçilmek istenilen kayıt belirtilmemiş.", "T")
            Exit Sub
        End Try

        ' Callers tell a selection from a cancel by Tag: "SEC" here versus "CIK" from the exit
        ' paths.
        Me.Tag = "SEC"
        Me.Visible = False

    End Sub
    ''' <summary>
    ''' Refills the three field combos and the three operator combos. Field captions come from
    ''' tbl_arasira rows with a_modul STOK in a_sira order, translated with Sozlukde_Bul and placed
    ''' after a blank item at index 0. The operator lists hold the same blank plus five translated
    ''' names that STOK_ARA compares against, so the Turkish keys here and there must match.
    ''' </summary>
    Public Sub form_ilkle()

        Dim SQL As String = ""
        Dim LDSQL As String = ""
        Dim Geri_Tablo As New DataTable
        Dim X_ As Long = 0
        Dim strx As String = ""

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox5.Items.Clear()
        ComboBox1.Items.Add("")
        ComboBox2.Items.Add("")
        ComboBox5.Items.Add("")

        ' Loads the brand list; its SelectedIndex change also reloads the model list.
        Marka_Yukle()

        LDSQL = ""
        LDSQL = "SELECT a_modul, a_baslik, a_sira"
        LDSQL = LDSQL & " FROM tbl_arasira"
        LDSQL = LDSQL & " WHERE (a_modul = N'STOK')"
        LDSQL = LDSQL & " ORDER BY a_sira"

        Geri_Tablo = SQL_TABLO(B_SQL, LDSQL, "T", False, False, False)

        For X_ = 0 To Geri_Tablo.Rows.Count - 1
            strx = NULA(Geri_Tablo, X_, "a_baslik")
            strx = Sozlukde_Bul(strx, L_LISAN)
            ComboBox1.Items.Add(strx)
            ComboBox2.Items.Add(strx)
            ComboBox5.Items.Add(strx)
        Next
        ' Needs at least one tbl_arasira row, since index 1, the first configured caption, must
        ' exist.
        ComboBox1.SelectedIndex = 1

        ComboBox4.Items.Clear()
        ComboBox4.Items.Add("")
        ComboBox4.Items.Add(Sozlukde_Bul("Eşit", L_LISAN))
        ComboBox4.Items.Add(Sozlukde_Bul("Benzer", L_LISAN))
        ComboBox4.Items.Add(Sozlukde_Bul("Eşit Değil", L_LISAN))
        ComboBox4.Items.Add(Sozlukde_Bul("Büyük", L_LISAN))
        ComboBox4.Items.Add(Sozlukde_Bul("Küçük", L_LISAN))
        ' Row 1 defaults to Benzer, so a search typed straight into TextBox1 is a Like match.
        ComboBox4.Text = Sozlukde_Bul("Benzer", L_LISAN)

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("")
        ComboBox3.Items.Add(Sozlukde_Bul("Eşit", L_LISAN))
        ComboBox3.Items.Add(Sozlukde_Bul("Benzer", L_LISAN))
        ComboBox3.Items.Add(Sozlukde_Bul("Eşit Değil", L_LISAN))
        ComboBox3.Items.Add(Sozlukde_Bul("Büyük", L_LISAN))
        ComboBox3.Items.Add(Sozlukde_Bul("Küçük", L_LISAN))

        ComboBox6.Items.Clear()
        ComboBox6.Items.Add("")
        ComboBox6.Items.Add(Sozlukde_Bul("Eşit", L_LISAN))
        ComboBox6.Items.Add(Sozlukde_Bul("Benzer", L_LISAN))
        ComboBox6.Items.Add(Sozlukde_Bul("Eşit Değil", L_LISAN))
        ComboBox6.Items.Add(Sozlukde_Bul("Büyük", L_LISAN))
        ComboBox6.Items.Add(Sozlukde_Bul("Küçük", L_LISAN))
        ' Rows 2 and 3 start on their blank items (Mono's GetItemText throws on no selection).
        ComboBox2.SelectedIndex = 0 : ComboBox3.SelectedIndex = 0 : ComboBox5.SelectedIndex = 0 : ComboBox6.SelectedIndex = 0

    End Sub
    Private Sub XBUL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles XBUL.Click
        STOK_ARA()
    End Sub
    ''' <summary>
    ''' Cancel path: Tag becomes "CIK" and the outputs are cleared, including ARA_TUR and ARA_DEG,
    ''' so a later activation falls back to focusing TextBox1.
    ''' </summary>
    Private Sub XCIK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles XCIK.Click
        Me.Tag = "CIK"
        KOD = "" : ADI = "" : TUR = "" : ID = "" : BARKOD = "" : ARA_TUR = "" : ARA_DEG = ""
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Runs on each activation, including each re-show of the hidden instance. "F3" and any
    ''' unrecognised value put the caret in TextBox1 with its text selected; the two preset-search
    ''' values move focus to the grid that Load filled.
    ''' </summary>
    Private Sub STOK_Y_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        TextBox1.Focus()
        TextBox1.SelectAll()
        Select Case ARA_TUR
            Case "F3"
                TextBox1.Focus()
                TextBox1.SelectAll()

            Case "F3, SHİFT"
                DGV1.Focus()
            Case "F3, CONTROL"
                DGV1.Focus()
            Case Else
                TextBox1.Focus()
                TextBox1.SelectAll()
        End Select

    End Sub

    ''' <summary>
    ''' Cancels every close and hides the form instead, so the instance, its grid contents and its
    ''' public fields outlive the user's close; the outputs are wiped here only when Tag is "CIK".
    ''' </summary>
    Private Sub STOK_Y_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.Tag = "CIK" Then KOD = "" : ADI = "" : TUR = "" : ID = "" : BARKOD = "" : ARA_DEG = "" : ARA_TUR = "" 'hatirlatici temizle
        Me.Visible = False : e.Cancel = True
    End Sub

    ''' <summary>
    ''' Alt+S selects, Alt+B searches and Alt+C cancels; unlike XCIK_Click, the Alt+C path leaves
    ''' ARA_TUR and ARA_DEG as they were.
    ''' </summary>
    Private Sub STOK_Y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Alt And e.KeyCode = Keys.S Then sec()
        If e.Alt And e.KeyCode = Keys.B Then STOK_ARA()
        If e.Alt And e.KeyCode = Keys.C Then Me.Tag = "CIK" : KOD = "" : ADI = "" : TUR = "" : ID = "" : BARKOD = "" : Me.Visible = False

    End Sub

    ''' <summary>
    ''' Lists brand names from the marka table, sorted by name, behind a blank first item. Clearing
    ''' the items drops SelectedIndex to -1, so setting it to 0 raises SelectedIndexChanged, and
    ''' ComboBox18_SelectedIndexChanged then reloads ComboBox19 for the now-selected blank item.
    ''' </summary>
    Public Sub Marka_Yukle()
        Dim SQL As String = ""
        Dim GT As New DataTable, X_ As Integer = 0

        ComboBox18.Items.Clear()
        ComboBox19.Items.Clear()

        SQL = ""
        SQL = "Select a_adi "
        SQL = SQL & " From " & KUL.tfrm & "marka"
        SQL = SQL & " Order By a_adi"
        GT = SQL_TABLO(B_SQL, SQL, "T", False, False, False)

        ComboBox18.Items.Add("")
        For X_ = 0 To GT.Rows.Count - 1
            ComboBox18.Items.Add(NULA(GT, X_, "a_adi"))
        Next X_
        ComboBox18.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Order matters: columns and combos are built first, then parameters set button visibility,
    ''' matching mode and layout, then a preset search may run, and ComboBox7 is filled last.
    ''' </summary>
    Private Sub STOK_Y_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim X_ As Long = 0
        Dim FILTRE_AC As String = ""
        Dim GRUP_LISTE_AC As String = ""
        If DGV1.GridView1.Columns.Count <= 0 Then Kolon_Yukle()
        form_ilkle()
        TextBox1.Focus()

        ' Parameter 015 equal to XL_Evet shows Button3, the campaign-list export.
        If Parametre(-1, "015") = XL_Evet Then
            Button3.Visible = True
        Else
            Button3.Visible = False
        End If

        ' Parameter 021 set to "1" makes Benzer searches match anywhere in the value (leading %)
        ' instead of only at the start.
        If Parametre(-1, "021") = "1" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If


        ' Parameters 036 and 071 pick one of four splitter layouts, with a blank 071 counting as
        ' "0". When 036 is "1" the category tree is also built at once through
        ' Button1.PerformClick. If 036 is neither "0" nor "1", none of the four branches runs and
        ' the designer layout stays.
        FILTRE_AC = Parametre(-1, "036")
        GRUP_LISTE_AC = Parametre(-1, "071")
        If GRUP_LISTE_AC = "" Then GRUP_LISTE_AC = "0"

        If FILTRE_AC = "1" And GRUP_LISTE_AC = "0" Then
            SplitContainer1.SplitterDistance = 275
            SplitContainer2.SplitterDistance = 415
            Button1.PerformClick()
        End If
        If FILTRE_AC = "1" And GRUP_LISTE_AC = "1" Then
            SplitContainer1.SplitterDistance = 275
            SplitContainer2.SplitterDistance = 260
            Button1.PerformClick()
        End If

        If FILTRE_AC = "0" And GRUP_LISTE_AC = "1" Then
            SplitContainer1.SplitterDistance = 275
            SplitContainer2.SplitterDistance = 5
        End If
        If FILTRE_AC = "0" And GRUP_LISTE_AC = "0" Then
            SplitContainer1.SplitterDistance = 25
            SplitContainer2.SplitterDistance = 415
        End If


        RENKLENDIR = Parametre(-1, "042")

        ' Preset searches from the caller: "F3, SHİFT" searches by name and "F3, CONTROL" by code,
        ' both with Benzer and ARA_DEG as text, then focus the grid. They run before ComboBox7 is
        ' filled below, so the status filter they apply depends on what ComboBox7 holds at that
        ' moment.
        Select Case ARA_TUR
            Case "F3"
            Case "F3, SHİFT"
                ComboBox1.Text = Sozlukde_Bul("Adı", L_LISAN)
                ComboBox4.Text = Sozlukde_Bul("Benzer", L_LISAN)
                TextBox1.Text = ARA_DEG
                STOK_ARA()
                DGV1.Focus()

            Case "F3, CONTROL"
                ComboBox1.Text = Sozlukde_Bul("Kodu", L_LISAN)
                ComboBox4.Text = Sozlukde_Bul("Benzer", L_LISAN)
                TextBox1.Text = ARA_DEG
                STOK_ARA()
                DGV1.Focus()

        End Select

        ComboBox7.Items.Clear()
        ComboBox7.Items.Add(XL_Tumu)
        ComboBox7.Items.Add(XL_Aktif)
        ComboBox7.Items.Add(XL_Pasif)

        ' Parameter 064 picks the default status by item position: 0 is XL_Tumu, 1 is XL_Aktif and
        ' 2 is XL_Pasif. Anything outside 0..2, including non-numeric text that Val turns into 0,
        ' ends at index 0; for example "2" selects XL_Pasif and "7" falls back to XL_Tumu.
        X_ = Val(Parametre(-1, "064"))
        If X_ > 2 Or X_ < 0 Then X_ = 0
        ComboBox7.SelectedIndex = X_

    End Sub

    Private Sub XSEC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles XSEC.Click
        sec()
    End Sub


    ''' <summary>
    ''' Selecting all on focus lets new typing replace the previous search text.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.SelectAll()
    End Sub
    ''' <summary>
    ''' Escape in TextBox1 behaves like the exit button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Escape
                XCIK_Click(sender, e)

        End Select
    End Sub
    ''' <summary>
    ''' Enter runs the search and hands focus to the grid, where a further Enter selects a row
    ''' through DGV1_XGrid_KeyDown; Handled keeps the key from reaching the text box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            XBUL_Click(sender, e)
            DGV1.Focus()
            DGV1.GridView1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter walks the row-1 controls in order: field combo, then operator combo, then the text
    ''' box, where Enter searches.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True : ComboBox4.Focus()
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True : TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Appends the grid's selected rows to tbl_fatklm as lines with a_gc 'X' for the current user,
    ''' each with a sale price looked up by stock code.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'kampanya listesine aktarma
        Dim SQL As String = ""
        Dim DT As New DataTable
        Dim ARA As Double = 0
        Dim NSIRA As Long = 0
        Dim X_ As Integer = 0

        FARE(Me, 1)
        SQL = ""
        ' The next sequence number is one past this user's highest a_sira among 'X' lines; a
        ' maximum of 7 gives 8 for the first inserted row and 9 for the next.
        SQL = "SELECT MAX(a_sira) AS EB"
        SQL = SQL & " FROM tbl_fatklm "
        SQL = SQL & " WHERE (a_gc = N'X') AND (a_user = " & KUL.KOD & ")"
        DT = SQL_TABLO(SQL)
        NSIRA = NULN(DT, 0, "EB") + 1

        ' Only rows flagged Selected are inserted, in grid order, and each takes the next NSIRA.
        For X_ = 0 To DGV1.Rows.Count - 1

            If DGV1.Rows(X_).Selected = True Then
                SQL = ""
                SQL = "INSERT INTO tbl_fatklm"
                SQL = SQL & " (a_gc, a_tur, a_id, a_sira, a_user, a_stok_id, a_brmfiy, a_isk)"
                SQL = SQL & " VALUES ("
                SQL = SQL & " 'X', "
                SQL = SQL & " 0, "
                SQL = SQL & " 0, "
                SQL = SQL & " " & NSIRA & ", "
                SQL = SQL & " " & KUL.KOD & ", "
                SQL = SQL & " " & Val(DGV1.Item("a_id", X_).Value) & ", "

                ' KUL.PRM_SFiyon picks the price-list argument: 0 passes "0" and any other n
                ' passes Str(n - 1). Str puts a leading space before non-negative numbers, so n =
                ' 3 passes " 2".
                If KUL.PRM_SFiyon = 0 Then
                    ARA = genel.FIYAT_BUL("0", DGV1.Item("a_kod", X_).Value, "", "01.01.1900", True)
                Else
                    ARA = genel.FIYAT_BUL(Str(KUL.PRM_SFiyon - 1), DGV1.Item("a_kod", X_).Value, "", "01.01.1900", True)
                End If
                SQL = SQL & " " & ARA & ", "
                ' The discount a_isk is inserted as 0, as are a_tur and a_id.
                SQL = SQL & " " & 0 & " "
                SQL = SQL & " )"
                SQL_KOS(SQL, False)

                NSIRA = NSIRA + 1
            End If
        Next X_
        FARE(Me, 0)
        ' The message is shown after the loop even when no row was selected.
        SORU("Uyarı", "Seçilen Stoklar Kampanya Duyuru Listesine Aktarıldı", "T")
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim SQL As String = ""
        Dim DT0 As New DataTable, DT1 As New DataTable, DT2 As New DataTable, DT3 As New DataTable
        Dim X0_ As Integer = 0, X1_ As Integer = 0, X2_ As Integer = 0, X3_ As Integer = 0
        Dim _KOD As String = "", _KOD1 As String = "", _KOD2 As String = "", _KOD3 As String = ""

        TV1.Nodes.Clear()
        TV1.Nodes.Add("0", "Ana")

        SQL = ""
        SQL = "SELECT a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "stoktur"
        SQL = SQL & " ORDER BY a_adi"
        DT0 = SQL_TABLO(SQL, "GR1", False, False, False)
        For X0_ = 0 To DT0.Rows.Count - 1
            _KOD = NULA(DT0, X0_, "a_id")
            TV1.Nodes("0").Nodes.Add(_KOD, NULA(DT0, X0_, "a_adi"))

            SQL = ""
            SQL = "SELECT a_gid, a_id, a_adi"
            SQL = SQL & " FROM " & KUL.tfrm & "stoktur1"
            SQL = SQL & " Where a_gid = " & _KOD & ""
            SQL = SQL & " ORDER BY a_adi"
            DT1 = SQL_TABLO(SQL, "GR2", False, False, False)

            For X1_ = 0 To DT1.Rows.Count - 1
                ' _KOD is reloaded from the child's a_gid, which equals the parent id because of
                ' the WHERE filter, so the key lookup reaches the node just added.
                _KOD = NULA(DT1, X1_, "a_gid")
                _KOD1 = NULA(DT1, X1_, "a_id")
                TV1.Nodes("0").Nodes(_KOD).Nodes.Add(_KOD & "." & _KOD1, NULA(DT1, X1_, "a_adi"))

                SQL = ""
                SQL = "SELECT a_gid, a_gid1, a_id, a_adi"
                SQL = SQL & " FROM " & KUL.tfrm & "stoktur2"
                SQL = SQL & " WHERE (a_gid = " & _KOD & ") AND (a_gid1 = " & _KOD1 & ")"
                SQL = SQL & " ORDER BY a_adi"
                DT2 = SQL_TABLO(SQL, "GR3", False, False, False)

                For X2_ = 0 To DT2.Rows.Count - 1
                    _KOD = NULA(DT2, X2_, "a_gid")
                    _KOD1 = NULA(DT2, X2_, "a_gid1")
                    _KOD2 = NULA(DT2, X2_, "a_id")
                    TV1.Nodes("0").Nodes(_KOD).Nodes(_KOD & "." & _KOD1).Nodes.Add(_KOD & "." & _KOD1 & "." & _KOD2, NULA(DT2, X2_, "a_adi"))

                    SQL = ""
                    SQL = "SELECT a_gid, a_gid1, a_gid2, a_id, a_adi"
                    SQL = SQL & " FROM " & KUL.tfrm & "stoktur3"
                    SQL = SQL & " WHERE (a_gid = " & _KOD & ") AND (a_gid1 = " & _KOD1 & ") AND (a_gid2 = " & _KOD2 & ")"
                    SQL = SQL & " ORDER BY a_adi"
                    DT3 = SQL_TABLO(SQL, "GR4", False, False, False)

                    For X3_ = 0 To DT3.Rows.Count - 1
                        _KOD = NULA(DT3, X3_, "a_gid")
                        _KOD1 = NULA(DT3, X3_, "a_gid1")
                        _KOD2 = NULA(DT3, X3_, "a_gid2")
                        _KOD3 = NULA(DT3, X3_, "a_id")
                        ' Level-4 keys have four parts, and all four nested lookups from the root
                        ' must find their nodes for the Add to run.
                        TV1.Nodes("0").Nodes(_KOD).Nodes(_KOD & "." & _KOD1).Nodes(_KOD & "." & _KOD1 & "." & _KOD2).Nodes.Add(_KOD & "." & _KOD1 & "." & _KOD2 & "." & _KOD3, NULA(DT3, X3_, "a_adi"))
                    Next X3_
                Next X2_
            Next X1_
        Next X0_
        ' Only the root is expanded; the deeper levels start collapsed.
        TV1.Nodes("0").Expand()
    End Sub


    ''' <summary>
    ''' Lists stocks for the chosen tree node by matching group names, not the ids used as node
    ''' keys: by depth, the node's text and its ancestors' texts are compared to a_grup1 through
    ''' a_grup4. The root "Ana" at level 0 adds no group condition. For example, choosing "Kalem"
    ''' under "Kırtasiye" at level 2 gives a_grup1 = N'Kırtasiye' AND a_grup2 = N'Kalem' and the
    ''' title "Stok Listesi  Kırtasiye-&gt;Kalem".
    ''' </summary>
    Private Sub TV1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV1.AfterSelect
        Dim SQL As String = ""
        Dim DT As New DataTable
        Dim STR1 As String = ""
        Dim X_ As Integer = 0

        ' Starts with a_id <> 0 so that each later condition can be appended with AND.
        STR1 = " WHERE " & KUL.tfrm & "stok.a_id <> 0 "
        Me.Text = "Stok Listesi  "

        If e.Node.Level = 1 Then
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup1 = N'" & SQL_Metin(e.Node.Text) & "' "
            Me.Text = "Stok Listesi  " & e.Node.Text
        End If
        If e.Node.Level = 2 Then
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup1 = N'" & SQL_Metin(e.Node.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup2 = N'" & SQL_Metin(e.Node.Text) & "' "
            Me.Text = "Stok Listesi  " & e.Node.Parent.Text & "->" & e.Node.Text
        End If
        If e.Node.Level = 3 Then
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup1 = N'" & SQL_Metin(e.Node.Parent.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup2 = N'" & SQL_Metin(e.Node.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup3 = N'" & SQL_Metin(e.Node.Text) & "' "
            Me.Text = "Stok Listesi  " & e.Node.Parent.Parent.Text & "->" & e.Node.Parent.Text & "->" & e.Node.Text
        End If
        If e.Node.Level = 4 Then
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup1 = N'" & SQL_Metin(e.Node.Parent.Parent.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup2 = N'" & SQL_Metin(e.Node.Parent.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup3 = N'" & SQL_Metin(e.Node.Parent.Text) & "' "
            STR1 = STR1 & "  AND " & KUL.tfrm & "stok.a_grup4 = N'" & SQL_Metin(e.Node.Text) & "' "
            Me.Text = "Stok Listesi  " & e.Node.Parent.Parent.Parent.Text & "->" & e.Node.Parent.Parent.Text & "->" & e.Node.Parent.Text & "->" & e.Node.Text
        End If

        ' Applies the same status filter as STOK_ARA; the criteria rows, dimensions, brand and
        ' model are not used on this path.
        If ComboBox7.Text <> XL_Tumu Then
            If ComboBox7.Text = XL_Aktif Then
                STR1 = STR1 & " AND " & KUL.tfrm & "stok.a_akpas = '" & XL_Aktif & "' "
            End If
            If ComboBox7.Text = XL_Pasif Then
                STR1 = STR1 & " AND " & KUL.tfrm & "stok.a_akpas = '" & XL_Pasif & "' "
            End If
        End If

        ' Same SELECT, joins and ordering as STOK_ARA; keep both in step with Kolon_Yukle.
        SQL = ""
        SQL = "SELECT "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_adi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_tur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_id, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kalan, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_barkod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_okod, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_afiyat, "
        SQL = SQL & " tbl_doviz_1.a_kod AS Al_Fiy_Kur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_sfiyat, "
        SQL = SQL & " tbl_doviz.a_kod AS Sat_Fiy_Kur, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup1, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup2, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup3, "
        SQL = SQL & " " & KUL.tfrm & "yazar.a_adi AS yazar_adi, "
        SQL = SQL & " " & KUL.tfrm & "yayinevi.a_adi AS yayin_adi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_aadi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_marka, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_model, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_raf, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup4, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup5, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_grup6, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_birim, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat1, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat2, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat3, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat4, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat5, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_ofiyat6, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_renkadi, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_beden, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_kavala, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_renk, "
        SQL = SQL & " " & KUL.tfrm & "stok.a_reftip "
        SQL = SQL & " FROM " & KUL.tfrm & "stok "
        SQL = SQL & " LEFT OUTER JOIN  tbl_doviz ON " & KUL.tfrm & "stok.a_sfkurid = tbl_doviz.a_id "
        SQL = SQL & " LEFT OUTER JOIN  tbl_doviz AS tbl_doviz_1 ON " & KUL.tfrm & "stok.a_afkurid = tbl_doviz_1.a_id LEFT OUTER JOIN"
        SQL = SQL & " " & KUL.tfrm & "yayinevi ON " & KUL.tfrm & "stok.a_yayinevi = " & KUL.tfrm & "yayinevi.a_id LEFT OUTER JOIN"
        SQL = SQL & " " & KUL.tfrm & "yazar ON " & KUL.tfrm & "stok.a_yazar = " & KUL.tfrm & "yazar.a_id"

        SQL = SQL & STR1

        SQL = SQL & " order by " & KUL.tfrm & "stok.a_kod"

        FARE(Me, 1)
        DT = SQL_TABLO(SQL, TABLO, False, False, False)
        If DGV1.ColumnCount <= 0 Then Kolon_Yukle()
        DGV1.DataSource = DT
        FARE(Me, 0)

        ' The row count is appended to the path title that was set above.
        Me.Text = Me.Text & " (Kayıt Sayısı : " & DT.Rows.Count & ") "
    End Sub

    ''' <summary>
    ''' After a yes/no prompt, deletes the saved column settings for this form's name, grid DGV1,
    ''' project T-SET and the current user's numeric id from tbl_DGV_COL_SET.
    ''' </summary>
    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        Dim SQL As String = ""

        If SORU("Uyarı", "Arama kolon ayarları sıfırlansın mı ? ", "HE") = XL_Hayir Then Exit Sub

        SQL = "DELETE FROM tbl_DGV_COL_SET"
        SQL = SQL & " WHERE "
        SQL = SQL & " (a_proje = N'T-SET') AND "
        SQL = SQL & " (a_form = N'" & Me.Name & "') AND "
        SQL = SQL & " (a_dgvname = N'DGV1') AND "
        SQL = SQL & " (a_userid = " & Val(KUL.KOD) & ")"
        SQL_KOS(SQL, False)
    End Sub

    Private Sub DGV1_XGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV1.XGrid_DoubleClick
        sec()
    End Sub

    ''' <summary>
    ''' Enter selects the focused row and hides the lookup; Escape returns to TextBox1 for a new
    ''' search.
    ''' </summary>
    Private Sub DGV1_XGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV1.XGrid_KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            XSEC_Click(sender, e)

        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Per-cell styling. a_renk is read as an integer colour, and Color.FromArgb(Int32) takes it as
    ''' 32-bit ARGB, so -65536 (0xFFFF0000) is opaque red and 255 is blue with alpha 0. A nonzero
    ''' value colours the text of a_renkadi and a_renk, and the a_renk cell also gets it as
    ''' background, making text and background the same colour there.
    ''' </summary>
    Private Sub DGV1_XGrid_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles DGV1.XGrid_RowCellStyle
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView
        Dim _Renk As Integer = 0
        view = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If e.Column.FieldName = "a_renkadi" Or e.Column.FieldName = "a_renk" Then
            _Renk = Val(view.GetRowCellDisplayText(e.RowHandle, view.Columns("a_renk")))
            If _Renk <> 0 Then
                e.Appearance.ForeColor = System.Drawing.Color.FromArgb(_Renk)
                If e.Column.FieldName = "a_renk" Then
                    e.Appearance.BackColor = System.Drawing.Color.FromArgb(_Renk)
                End If
            End If
        End If
        ' With RENKLENDIR on, the code and name cells of rows whose displayed a_kalan is below
        ' zero turn white on red. Val turns the display text into a Double and the Integer
        ' assignment rounds half to even, so a displayed -0.5 becomes 0 and is not highlighted,
        ' while -0.6 becomes -1 and is.
        If RENKLENDIR = XL_Evet Then
            Dim miktarix As Integer = 0
            Dim view1 As DevExpress.XtraGrid.Views.Grid.GridView
            view1 = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            If e.Column.FieldName = "a_kod" Or e.Column.FieldName = "a_adi" Then
                miktarix = Val(view1.GetRowCellDisplayText(e.RowHandle, view1.Columns("a_kalan")))
                If miktarix < 0 Then
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Red

                End If

            End If


        End If


    End Sub
    Private Sub DGV1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV1.Load

    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)

    End Sub


    Private Sub Tsayi3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsayi3.Load

    End Sub

    ''' <summary>
    ''' Reloads the models for the chosen brand from the model table, blank item first; setting
    ''' index 0 means the model filter starts blank after each brand change.
    ''' </summary>
    Private Sub ComboBox18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox18.SelectedIndexChanged
        Dim SQL As String = ""
        Dim GT As New DataTable, X As Long = 0

        ComboBox19.Items.Clear()

        SQL = ""
        SQL = "Select a_adi "
        SQL = SQL & " From " & KUL.tfrm & "model"
        SQL = SQL & " Where a_marka = N'" & SQL_Metin(ComboBox18.Text) & "'"
        SQL = SQL & " Order By a_adi"
        GT = SQL_TABLO(B_SQL, SQL, "T", False, False, False)

        ComboBox19.Items.Add("")
        For X = 0 To GT.Rows.Count - 1
            ComboBox19.Items.Add(NULA(GT, X, "a_adi"))
        Next X
        ComboBox19.SelectedIndex = 0

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Tsayi1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsayi1.Load

    End Sub
    ''' <summary>
    ''' Enter in any of the three dimension boxes searches and moves to the grid, the same as in
    ''' TextBox1.
    ''' </summary>
    Private Sub Tsayi1_xEYAZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tsayi1.xEYAZ_KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            XBUL_Click(sender, e)
            DGV1.Focus()
            DGV1.GridView1.Focus()
        End If
    End Sub


    Private Sub Tsayi2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsayi2.Load

    End Sub
    Private Sub Tsayi2_xEYAZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tsayi2.xEYAZ_KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            XBUL_Click(sender, e)
            DGV1.Focus()
            DGV1.GridView1.Focus()
        End If
    End Sub

    Private Sub Tsayi3_xEYAZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tsayi3.xEYAZ_KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            XBUL_Click(sender, e)
            DGV1.Focus()
            DGV1.GridView1.Focus()
        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

End Class
