' Stand-in for the eyaz library's session values (KUL), dates (TTAR), language constants (XL_*, L_LISAN,
' X_YENI_KAYIT/X_ESKI_KAYIT) and small utilities (Yasla, TURK, TIRNAK, V_SIL, VAR_MI, VT_BILGI,
' Sozlukde_Bul, sifre_uret, Kod_URET, BARKOD_URET, Hexd, Uygulama_Calisiyormu, Color/Font/Location/
' SizeFromString, LCD_doldur).
'
' KUL: the maker's sign-in and firm/period selection is not rebuilt. The values come from the plain
' settings file eyaz.ini beside the exe (key=value lines; written with the defaults below when missing):
'   FIRAD=DEMO FİRMA   tfrm=F001_   tper=F001_D<year>_   KOD=1   PERSONEL_ID=1
'   PRM_RaporDB=eyaz   PRM_RaporIP=   PRM_SFiyon=0   PRM_Tipi=Yerel Ağ Kullanıcısı
' tfrm is the firm's table prefix, tper the firm-and-period prefix (KUL.tfrm & "stok", KUL.tper & "stkcmas").
' Loading the session also sets the number format's decimal separator to "." (KUL.Sayi_Bicimi), since
' the program splices numbers into SQL text.
'
' TTAR: dates in the program are Turkish text "dd.MM.yyyy"; TR2UK turns one into the text the database
' stores and compares, "yyyy-MM-dd" (a time part is kept: "yyyy-MM-dd HH:mm"), so dates sort as text.
Imports System.IO

Namespace eyaz
    Partial Public Module eyazdll4
        Public L_LISAN As String = "TR"
        Public XL_Evet As String = "E"
        Public XL_Hayir As String = "H"
        Public XL_Aktif As String = "Aktif"
        Public XL_Pasif As String = "Pasif"
        Public XL_Tumu As String = "Tümü"
        Public XL_MALZEME As String = "MALZEME"
        Public X_YENI_KAYIT As String = "YENİ KAYIT"
        Public X_ESKI_KAYIT As String = "ESKİ KAYIT"

        Public Class KUL
            Public Shared FIRAD As String
            Public Shared Property tfrm As String
            Public Shared tper As String
            Public Shared KOD As String
            Public Shared PERSONEL_ID As Long
            Public Shared PRM_RaporDB As String
            Public Shared PRM_RaporIP As String
            Public Shared PRM_SFiyon As Integer
            Public Shared PRM_Tipi As String

            ''' <summary>The settings file (eyaz.ini beside the exe).</summary>
            Public Shared AYAR_DOSYASI As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eyaz.ini")

            Shared Sub New()
                Yukle()
            End Sub

            Private Shared Function Varsayilan() As Dictionary(Of String, String)
                Return New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
                    {"FIRAD", "DEMO FİRMA"}, {"tfrm", "F001_"}, {"tper", "F001_D" & Now.Year & "_"},
                    {"KOD", "1"}, {"PERSONEL_ID", "1"}, {"PRM_RaporDB", "eyaz"}, {"PRM_RaporIP", ""},
                    {"PRM_SFiyon", "0"}, {"PRM_Tipi", "Yerel Ağ Kullanıcısı"}}
            End Function

            ''' <summary>Reads the settings file (written with the defaults when it does not exist).</summary>
            Public Shared Sub Yukle()
                Dim d = Varsayilan()
                If File.Exists(AYAR_DOSYASI) Then
                    For Each satir In File.ReadAllLines(AYAR_DOSYASI, Text.Encoding.UTF8)
                        Dim e = satir.IndexOf("="c)
                        If e > 0 AndAlso Not satir.TrimStart().StartsWith(";") Then d(satir.Substring(0, e).Trim()) = satir.Substring(e + 1).Trim()
                    Next
                Else
                    Try
                        File.WriteAllLines(AYAR_DOSYASI, d.Select(Function(k) k.Key & "=" & k.Value), Text.Encoding.UTF8)
                    Catch
                    End Try
                End If
                FIRAD = d("FIRAD") : tfrm = d("tfrm") : tper = d("tper") : KOD = d("KOD")
                PERSONEL_ID = CLng(Val(d("PERSONEL_ID"))) : PRM_RaporDB = d("PRM_RaporDB") : PRM_RaporIP = d("PRM_RaporIP")
                PRM_SFiyon = CInt(Val(d("PRM_SFiyon"))) : PRM_Tipi = d("PRM_Tipi")
                Sayi_Bicimi()
            End Sub

            ''' <summary>
            ''' The session keeps the user's culture (Turkish dates, names) but writes numbers with a "."
            ''' decimal point: the program splices Doubles into SQL text (" " &amp; NULD(..) &amp; ", "), which
            ''' a "," decimal separator would break.
            ''' </summary>
            Public Shared Sub Sayi_Bicimi()
                Dim k = CType(Globalization.CultureInfo.CurrentCulture.Clone(), Globalization.CultureInfo)
                If k.NumberFormat.NumberDecimalSeparator = "." Then Return
                k.NumberFormat.NumberDecimalSeparator = "." : k.NumberFormat.NumberGroupSeparator = ","
                k.NumberFormat.CurrencyDecimalSeparator = "." : k.NumberFormat.CurrencyGroupSeparator = ","
                k.NumberFormat.PercentDecimalSeparator = "." : k.NumberFormat.PercentGroupSeparator = ","
                Globalization.CultureInfo.DefaultThreadCurrentCulture = k
                Threading.Thread.CurrentThread.CurrentCulture = k
            End Sub
        End Class

        Public Class TTAR
            ''' <summary>The working date ("dd.MM.yyyy"), today when the session starts.</summary>
            Public Shared TAR As String = Now.ToString("dd.MM.yyyy")

            ''' <summary>Today, "dd.MM.yyyy".</summary>
            Public Shared Function TARIH() As String
                Return Now.ToString("dd.MM.yyyy")
            End Function

            ''' <summary>Now, "HH:mm".</summary>
            Public Shared Function SAAT() As String
                Return Now.ToString("HH:mm")
            End Function

            Friend Shared Function Coz(tarih As Object, ByRef sonuc As Date, ByRef saatVar As Boolean) As Boolean
                saatVar = False
                If tarih Is Nothing OrElse IsDBNull(tarih) Then Return False
                If TypeOf tarih Is Date Then sonuc = CDate(tarih) : saatVar = sonuc.TimeOfDay.Ticks <> 0 : Return True
                Dim s = Trim(CStr(tarih))
                If s = "" Then Return False
                Dim m = Text.RegularExpressions.Regex.Match(s, "^(\d{1,4})[\.\-/](\d{1,2})[\.\-/](\d{1,4})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2}))?)?")
                If Not m.Success Then Return Date.TryParse(s, sonuc)
                Dim a = CInt(m.Groups(1).Value), b = CInt(m.Groups(2).Value), c = CInt(m.Groups(3).Value)
                Dim y, ay, g As Integer
                If m.Groups(1).Value.Length = 4 Then
                    y = a : ay = b : g = c
                ElseIf m.Groups(0).Value.Contains("/") AndAlso Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.StartsWith("M") Then
                    ' Date.ToShortDateString under a month-first culture (en-US, invariant).
                    ay = a : g = b : y = c
                Else
                    g = a : ay = b : y = c
                End If
                If y < 100 Then y += 2000
                If ay < 1 OrElse ay > 12 OrElse g < 1 OrElse g > Date.DaysInMonth(y, ay) Then Return False
                sonuc = New Date(y, ay, g)
                If m.Groups(4).Success Then
                    saatVar = True
                    sonuc = sonuc.Add(New TimeSpan(CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), CInt(Val(m.Groups(6).Value))))
                End If
                Return True
            End Function

            ''' <summary>Turkish-order date text ("dd.MM.yyyy", "dd.MM.yy", "dd/MM/yyyy", with an optional time)
            ''' into the database's text "yyyy-MM-dd" ("yyyy-MM-dd HH:mm:ss" with a time). Unreadable text is returned as given.</summary>
            Public Shared Function TR2UK(tarih As String) As String
                Dim d As Date, saat As Boolean
                If Not Coz(tarih, d, saat) Then Return If(tarih, "")
                Return d.ToString(If(saat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"))
            End Function

            ''' <summary>A date (Date or text in either order) for display: "dd.MM.yyyy".</summary>
            Public Shared Function KTAR(tarih As Object) As String
                Dim d As Date, saat As Boolean
                If Not Coz(tarih, d, saat) Then Return If(tarih Is Nothing OrElse IsDBNull(tarih), "", CStr(tarih))
                Return d.ToString("dd.MM.yyyy")
            End Function
        End Class

        ''' <summary>Pads or cuts text to exactly uzunluk characters: "SOL" left-aligned, "SAG" right-aligned.</summary>
        Public Function Yasla(metin As String, uzunluk As Integer, yon As String) As String
            metin = If(metin, "")
            If metin.Length > uzunluk Then metin = metin.Substring(0, uzunluk)
            If UCase(yon).StartsWith("SA") Then Return metin.PadLeft(uzunluk)
            Return metin.PadRight(uzunluk)
        End Function

        ''' <summary>Turkish letters to plain ASCII for devices: yon 0 keeps the case, yon 1 also upper-cases (Turkish rules).</summary>
        Public Function TURK(metin As String, yon As Integer) As String
            metin = If(metin, "")
            If yon = 1 Then metin = metin.ToUpper(New Globalization.CultureInfo("tr-TR"))
            Dim tr = "çÇğĞıİöÖşŞüÜ", en = "cCgGiIoOsSuU"
            Dim sb As New Text.StringBuilder(metin)
            For i = 0 To sb.Length - 1
                Dim k = tr.IndexOf(sb(i))
                If k >= 0 Then sb(i) = en(k)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Text made safe inside a SQL string literal (quotes doubled).</summary>
        Public Function TIRNAK(metin As String) As String
            Return Replace(If(metin, ""), "'", "''")
        End Function

        ''' <summary>Removes the commas (thousands separators) from a number text.</summary>
        Public Function V_SIL(metin As String) As String
            Return Replace(If(metin, ""), ",", "")
        End Function

        Public Function VAR_MI(dosya As String) As Boolean
            Return File.Exists(dosya)
        End Function

        ''' <summary>The value of donAlan in the first row of tablo where araAlan = deger ("" when none).</summary>
        Public Function VT_BILGI(tablo As String, araAlan As String, donAlan As String, deger As Object) As String
            Dim dt = SQL_TABLO_P("SELECT " & donAlan & " FROM " & tablo & " WHERE " & araAlan & " = @p0", deger)
            Return NULA(dt, 0, donAlan)
        End Function

        ''' <summary>The text in the session language (the program's own language, Turkish, needs no lookup).</summary>
        Public Function Sozlukde_Bul(metin As String, dil As String) As String
            Return metin
        End Function

        Private ReadOnly Rastgele As New Random()

        ''' <summary>A random password/file name of letters and digits.</summary>
        Public Function sifre_uret(uzunluk As Integer) As String
            Const h = "ABCDEFGHJKLMNPRSTUVYZ23456789"
            Dim sb As New Text.StringBuilder
            SyncLock Rastgele
                For i = 1 To uzunluk
                    sb.Append(h(Rastgele.Next(h.Length)))
                Next
            End SyncLock
            Return sb.ToString()
        End Function

        ''' <summary>The next free code after kod in tablo.alan: the number at its end goes up (keeping the
        ''' width) until no row has it; with kod empty, the largest code in the table is the start.</summary>
        Public Function Kod_URET(kod As String, tablo As String, alan As String) As String
            kod = Trim(If(kod, ""))
            If kod = "" Then kod = NULA(SQL_TABLO_P("SELECT MAX(" & alan & ") AS K FROM " & tablo, Nothing), 0, "K")
            If kod = "" Then kod = "0"
            Dim m = Text.RegularExpressions.Regex.Match(kod, "^(.*?)(\d*)$")
            Dim bas = m.Groups(1).Value, sayi = m.Groups(2).Value
            Dim n As Long = If(sayi = "", 0, CLng(Val(sayi)))
            Do
                n += 1
                Dim yeni = bas & n.ToString().PadLeft(sayi.Length, "0"c)
                If SQL_TABLO_P("SELECT 1 AS V FROM " & tablo & " WHERE " & alan & " = @p0", yeni).Rows.Count = 0 Then Return yeni
            Loop
        End Function

        ''' <summary>A new in-store EAN-13 barcode ("2" + 11 digits + check digit) not used by any stock card.</summary>
        Public Function BARKOD_URET(tip As String) As String
            Do
                Dim g As String
                SyncLock Rastgele
                    g = "2" & Rastgele.Next(0, 100000).ToString("00000") & Rastgele.Next(0, 1000000).ToString("000000")
                End SyncLock
                Dim t = 0
                For i = 0 To 11
                    t += CInt(g(i).ToString()) * If(i Mod 2 = 0, 1, 3)
                Next
                g &= ((10 - t Mod 10) Mod 10).ToString()
                If B_SQL Is Nothing Then Return g
                If SQL_TABLO_P("SELECT 1 AS V FROM " & KUL.tfrm & "stok WHERE a_barkod = @p0", g).Rows.Count = 0 Then Return g
            Loop
        End Function

        Public Function Hexd(b As Byte) As String
            Return b.ToString("X2")
        End Function

        Public Function Uygulama_Calisiyormu(ad As String) As Boolean
            Return Process.GetProcessesByName(ad).Length > 0
        End Function

        Public Function ColorFromString(s As String) As Color
            s = Trim(If(s, ""))
            If s = "" Then Return Color.Empty
            Dim m = Text.RegularExpressions.Regex.Match(s, "A=(\d+),\s*R=(\d+),\s*G=(\d+),\s*B=(\d+)")
            If m.Success Then Return Color.FromArgb(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value), CInt(m.Groups(4).Value))
            m = Text.RegularExpressions.Regex.Match(s, "^Color \[(.+)\]$")
            If m.Success Then s = m.Groups(1).Value
            If s.StartsWith("#") Then Return ColorTranslator.FromHtml(s)
            Dim n As Integer
            If Integer.TryParse(s, n) Then Return Color.FromArgb(n)
            Dim p = s.Split(","c)
            If p.Length >= 3 AndAlso p.All(Function(x) IsNumeric(x)) Then
                If p.Length = 3 Then Return Color.FromArgb(CInt(p(0)), CInt(p(1)), CInt(p(2)))
                Return Color.FromArgb(CInt(p(0)), CInt(p(1)), CInt(p(2)), CInt(p(3)))
            End If
            Return Color.FromName(s)
        End Function

        ''' <summary>A font as Ozellik saves it: "Name=..;Size=..;Italic=..;Bold=..;Underline=..;Strikeout=..",
        ''' the size with either decimal separator.</summary>
        Public Function FontFromString(s As String) As Font
            Dim d As New Dictionary(Of String, String)
            For Each p In If(s, "").Split(";"c)
                Dim i = p.IndexOf("="c)
                If i > 0 Then d(p.Substring(0, i).Trim()) = p.Substring(i + 1).Trim()
            Next
            If Not d.ContainsKey("Name") OrElse Not d.ContainsKey("Size") Then Return Nothing
            Dim st = FontStyle.Regular
            For Each k In {FontStyle.Italic, FontStyle.Bold, FontStyle.Underline, FontStyle.Strikeout}
                If d.ContainsKey(k.ToString()) AndAlso d(k.ToString()) = "True" Then st = st Or k
            Next
            Return New Font(d("Name"), CSng(Val(d("Size").Replace(",", "."))), st)
        End Function

        Private Function Iki(s As String) As Integer()
            Dim l = Text.RegularExpressions.Regex.Matches(If(s, ""), "-?\d+")
            If l.Count < 2 Then Return New Integer() {0, 0}
            Return New Integer() {CInt(l(0).Value), CInt(l(1).Value)}
        End Function

        Public Function LocationFromString(s As String) As Point
            Dim a = Iki(s)
            Return New Point(a(0), a(1))
        End Function

        Public Function SizeFromString(s As String) As Size
            Dim a = Iki(s)
            Return New Size(a(0), a(1))
        End Function

        ''' <summary>Fills a ComboBox from a table (value/text columns) with a first entry (ilkDeger, ilkMetin).</summary>
        Public Sub LCD_doldur(tablo As DataTable, degerAlani As String, metinAlani As String, cb As ComboBox, ilkDeger As String, ilkMetin As String)
            Dim dt As New DataTable
            dt.Columns.Add(degerAlani, GetType(String))
            dt.Columns.Add(metinAlani, GetType(String))
            dt.Rows.Add(ilkDeger, ilkMetin)
            If tablo IsNot Nothing Then
                For i = 0 To tablo.Rows.Count - 1
                    dt.Rows.Add(NULA(tablo, i, degerAlani), NULA(tablo, i, metinAlani))
                Next
            End If
            cb.DataSource = Nothing
            cb.DisplayMember = metinAlani
            cb.ValueMember = degerAlani
            cb.DataSource = dt
        End Sub
    End Module
End Namespace
