' Stand-in for the data layer of the eyaz helper library (eyazdll4: B_SQL, SQL_TABLO, SQL_TABLO_NoMsg,
' SQL_KOS, SQL_TUR, SQL_Tracert, X_SQL_HATASI, SQL_Hatalari). The real library talks to SQL Server;
' this one runs the same SQL on a SQLite file through Mono.Data.Sqlite (the system libsqlite3), after the
' small T-SQL translation in TSQL.vb.
'
' Connection: SQL_BAGLAN(baglantiMetni) opens the database named by a connection string as A_BAGLANTI
' writes it ("Provider=...;Data Source=...;Initial Catalog=eyaz;..."): the catalog name <ad> becomes the
' file <ad>.db in the folder VERI_KLASORU (default: "data" beside the exe). "Data Source=<file>.db" (a path
' ending in .db) is used as the file itself. B_SQL is the open connection; SQL_TABLO(sql)/SQL_KOS(sql)
' use it.
'
' With the environment variable EYAZ_SQL_LOG set to a file, each failing statement and its error are
' appended there.
' Errors: a failing statement fills X_SQL_HATASI (read by genel.SQL_Hatalarini_Yakala) and, where the
' real library shows it, a message box (MKUTU): SQL_TABLO always, SQL_TABLO_NoMsg never, SQL_KOS when
' its Boolean argument is True. SQL_TABLO's trailing Boolean flags are accepted and not used here.
Imports Mono.Data.Sqlite

Namespace eyaz
    ''' <summary>An open SQLite database (what B_SQL holds).</summary>
    Public Class SQL_Baglanti
        Friend Baglanti As SqliteConnection
        Public ReadOnly Property Dosya As String
        Public ReadOnly Property Ad As String
        Friend ReadOnly Kilit As New Object

        Public Sub New(dosyaYolu As String, Optional adi As String = "")
            Dosya = IO.Path.GetFullPath(dosyaYolu)
            Ad = If(adi = "", IO.Path.GetFileNameWithoutExtension(Dosya), adi)
            Dim klasor = IO.Path.GetDirectoryName(Dosya)
            If klasor <> "" AndAlso Not IO.Directory.Exists(klasor) Then IO.Directory.CreateDirectory(klasor)
            TSQL.Kaydet()
            Baglanti = New SqliteConnection("Data Source=" & Dosya & ";Version=3")
            Baglanti.Open()
        End Sub

        Public Sub Kapat()
            SyncLock Kilit
                If Baglanti IsNot Nothing Then Baglanti.Close() : Baglanti.Dispose()
                Baglanti = Nothing
            End SyncLock
        End Sub
    End Class

    Partial Public Module eyazdll4
        Public B_SQL As SQL_Baglanti
        Public SQL_TUR As String = ""
        Public SQL_Tracert As Boolean = False
        Public X_SQL_HATASI As SQL_Hatalari = New SQL_Hatalari
        ''' <summary>Folder of the database files named by a catalog (default: "data" beside the exe).</summary>
        Public VERI_KLASORU As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

        Private Hata_Sayaci As Long = 0

        ''' <summary>The SQLite file a connection string points at (see the top of this file).</summary>
        Public Function VT_DOSYASI(baglantiMetni As String) As String
            Dim katalog As String = "", kaynak As String = ""
            For Each parca In Split(baglantiMetni & "", ";")
                Dim e = InStr(parca, "=")
                If e = 0 Then Continue For
                Dim k = Trim(Mid(parca, 1, e - 1)).ToLowerInvariant(), d = Trim(Mid(parca, e + 1)).Trim(""""c)
                If k = "initial catalog" OrElse k = "database" Then katalog = d
                If k = "data source" Then kaynak = d
            Next
            If kaynak.ToLowerInvariant().EndsWith(".db") Then Return kaynak
            If katalog = "" Then katalog = "eyaz"
            For Each c In IO.Path.GetInvalidFileNameChars()
                katalog = katalog.Replace(c, "_"c)
            Next
            Return IO.Path.Combine(VERI_KLASORU, katalog & ".db")
        End Function

        ''' <summary>Opens (creating when missing) the database of a connection string and makes it B_SQL.</summary>
        Public Function SQL_BAGLAN(baglantiMetni As String) As SQL_Baglanti
            If B_SQL IsNot Nothing Then B_SQL.Kapat()
            B_SQL = New SQL_Baglanti(VT_DOSYASI(baglantiMetni))
            Return B_SQL
        End Function

        Private Sub Hata_Yaz(baglanti As SQL_Baglanti, sql As String, ex As Exception)
            Dim kod As Object = 0
            If TypeOf ex Is SqliteException Then kod = CInt(DirectCast(ex, SqliteException).ErrorCode)
            Hata_Sayaci += 1
            SyncLock X_SQL_HATASI
                X_SQL_HATASI.Hata_Id = Hata_Sayaci
                X_SQL_HATASI.Hata_Kodu = kod
                X_SQL_HATASI.Hata_Metni = ex.Message
                X_SQL_HATASI.Hata_SQL_Baglantisi = If(baglanti Is Nothing, "(bağlantı yok)", baglanti.Ad)
                X_SQL_HATASI.Hata_SQL_Cumlesi = sql
                ' Set last: the collector takes an entry once this text is not empty.
                X_SQL_HATASI.Hata_SQL_Hata_SYNC = Now.ToString("yyyyMMddHHmmssfff") & "-" & Hata_Sayaci
            End SyncLock
            Dim Gunluk = Environment.GetEnvironmentVariable("EYAZ_SQL_LOG")
            If Gunluk <> "" Then
                Try
                    IO.File.AppendAllText(Gunluk, ex.Message & vbLf & sql & vbLf & "--" & vbLf)
                Catch
                End Try
            End If
        End Sub

        Private Sub Hata_Goster(ex As Exception, sql As String)
            MKUTU("SQL Hatası : " & ex.Message & vbCrLf & vbCrLf & sql, "T", "Hata")
        End Sub

        ''' <summary>Runs translated statements; the last one that returns rows fills the table.</summary>
        Private Function Calistir(baglanti As SQL_Baglanti, sql As String, tablo As String, ByRef etkilenen As Integer, Optional degerler() As Object = Nothing) As DataTable
            If baglanti Is Nothing OrElse baglanti.Baglanti Is Nothing Then Throw New InvalidOperationException("Veritabanı bağlantısı yok.")
            Dim dt As New DataTable(If(tablo = "", "T", tablo))
            SyncLock baglanti.Kilit
                Dim adimlar = TSQL.Cevir(sql)
                Dim tr As SqliteTransaction = Nothing
                If adimlar.Count > 1 Then tr = baglanti.Baglanti.BeginTransaction()
                Try
                    For Each adim In adimlar
                        If adim.Kosul <> "" Then
                            Using k As New SqliteCommand(adim.Kosul, baglanti.Baglanti, tr)
                                Using r = k.ExecuteReader()
                                    If Not r.Read() Then Continue For
                                End Using
                            End Using
                        End If
                        If adim.Sql = "" Then Continue For
                        Using cmd As New SqliteCommand(adim.Sql, baglanti.Baglanti, tr)
                            If degerler IsNot Nothing Then
                                For p = 0 To degerler.Length - 1
                                    If adim.Sql.Contains("@p" & p) Then cmd.Parameters.AddWithValue("@p" & p, If(degerler(p), DBNull.Value))
                                Next
                            End If
                            Using r = cmd.ExecuteReader()
                                If r.FieldCount > 0 Then
                                    dt = Oku(r, dt.TableName)
                                Else
                                    etkilenen += Math.Max(r.RecordsAffected, 0)
                                End If
                            End Using
                        End Using
                    Next
                    If tr IsNot Nothing Then tr.Commit()
                Catch
                    If tr IsNot Nothing Then tr.Rollback()
                    Throw
                End Try
            End SyncLock
            Return dt
        End Function

        Private Function Oku(r As SqliteDataReader, ad As String) As DataTable
            Dim dt As New DataTable(ad)
            Dim turler(r.FieldCount - 1) As Type
            For i = 0 To r.FieldCount - 1
                Dim ad1 = r.GetName(i), n = 1
                While dt.Columns.Contains(ad1) : ad1 = r.GetName(i) & n : n += 1 : End While
                dt.Columns.Add(ad1, GetType(Object))
            Next
            While r.Read()
                Dim satir(r.FieldCount - 1) As Object
                For i = 0 To r.FieldCount - 1
                    Try
                        ' Date columns are read as the text stored (Mono.Data.Sqlite would parse "datetime"/"date"
                        ' columns into DateTime and fail on other layouts); "smalldatetime" ones already are.
                        If r.IsDBNull(i) Then
                            satir(i) = DBNull.Value
                        ElseIf r.GetFieldType(i) Is GetType(Date) Then
                            satir(i) = r.GetString(i)
                        Else
                            satir(i) = r.GetValue(i)
                        End If
                    Catch
                        satir(i) = DBNull.Value
                    End Try
                    If turler(i) Is Nothing AndAlso Not IsDBNull(satir(i)) Then turler(i) = satir(i).GetType()
                    If turler(i) IsNot Nothing AndAlso Not IsDBNull(satir(i)) AndAlso satir(i).GetType() IsNot turler(i) Then turler(i) = GetType(Object)
                Next
                dt.Rows.Add(satir)
            End While
            ' Give each column the one type its values have (numbers as Double/Long, text as String), so grids
            ' sort and format them; a column with mixed or no values stays Object.
            Dim sonuc = dt.Clone()
            For i = 0 To dt.Columns.Count - 1
                Dim t = turler(i)
                If t Is Nothing Then
                    t = GetType(String)
                    Try
                        Dim f = r.GetFieldType(i)
                        If f IsNot Nothing AndAlso f IsNot GetType(Object) AndAlso f IsNot GetType(Date) Then t = f
                    Catch
                    End Try
                End If
                If t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then t = GetType(Long)
                If t Is GetType(Single) OrElse t Is GetType(Decimal) Then t = GetType(Double)
                sonuc.Columns(i).DataType = t
            Next
            For Each s As DataRow In dt.Rows
                Dim v = s.ItemArray
                For i = 0 To v.Length - 1
                    If Not IsDBNull(v(i)) AndAlso sonuc.Columns(i).DataType IsNot GetType(Object) Then v(i) = Convert.ChangeType(v(i), sonuc.Columns(i).DataType, Globalization.CultureInfo.InvariantCulture)
                Next
                sonuc.Rows.Add(v)
            Next
            sonuc.AcceptChanges()
            Return sonuc
        End Function

        Private Function Tablo_Getir(baglanti As SQL_Baglanti, sql As String, tablo As String, mesaj As Boolean) As DataTable
            Try
                Return Calistir(baglanti, sql, tablo, 0)
            Catch ex As Exception
                Hata_Yaz(baglanti, sql, ex)
                If mesaj Then Hata_Goster(ex, sql)
                Return New DataTable(If(tablo = "", "T", tablo))
            End Try
        End Function

        Public Function SQL_TABLO(sql As String, Optional tablo As String = "T", Optional p3 As Boolean = False, Optional p4 As Boolean = False, Optional p5 As Boolean = False) As DataTable
            Return Tablo_Getir(B_SQL, sql, tablo, True)
        End Function

        Public Function SQL_TABLO(baglanti As SQL_Baglanti, sql As String, Optional tablo As String = "T", Optional p4 As Boolean = False, Optional p5 As Boolean = False, Optional p6 As Boolean = False) As DataTable
            Return Tablo_Getir(baglanti, sql, tablo, True)
        End Function

        Public Function SQL_TABLO_NoMsg(baglanti As SQL_Baglanti, sql As String, tablo As String, p4 As Boolean, p5 As Boolean, p6 As Boolean) As DataTable
            Return Tablo_Getir(baglanti, sql, tablo, False)
        End Function

        ''' <summary>Runs a statement; True when it ran without error. mesaj: show the error to the user.</summary>
        Public Function SQL_KOS(sql As String, Optional mesaj As Boolean = False) As Boolean
            Return SQL_KOS(B_SQL, sql, mesaj)
        End Function

        Public Function SQL_KOS(baglanti As SQL_Baglanti, sql As String, mesaj As Boolean) As Boolean
            Try
                Calistir(baglanti, sql, "T", 0)
                Return True
            Catch ex As Exception
                Hata_Yaz(baglanti, sql, ex)
                If mesaj Then Hata_Goster(ex, sql)
                Return False
            End Try
        End Function

        ''' <summary>For SQL written for this stand-in (not the program's own): a query with values as
        ''' parameters @p0, @p1, ... Errors are recorded like SQL_TABLO_NoMsg's.</summary>
        Public Function SQL_TABLO_P(sql As String, ParamArray degerler() As Object) As DataTable
            Try
                Return Calistir(B_SQL, sql, "T", 0, degerler)
            Catch ex As Exception
                Hata_Yaz(B_SQL, sql, ex)
                Return New DataTable("T")
            End Try
        End Function

        ''' <summary>A statement with values as parameters @p0, @p1, ...; True when it ran. mesaj: show an error.</summary>
        Public Function SQL_KOS_P(sql As String, mesaj As Boolean, ParamArray degerler() As Object) As Boolean
            Try
                Calistir(B_SQL, sql, "T", 0, degerler)
                Return True
            Catch ex As Exception
                Hata_Yaz(B_SQL, sql, ex)
                If mesaj Then Hata_Goster(ex, sql)
                Return False
            End Try
        End Function

        ''' <summary>One SQL error as the library records it (X_SQL_HATASI; genel.SQL_RC keeps copies).</summary>
        Public Class SQL_Hatalari
            Public Hata_Id As Object
            Public Hata_Kodu As Object
            Public Hata_Metni As Object
            Public Hata_SQL_Baglantisi As String
            Public Hata_SQL_Cumlesi As Object
            Public Hata_SQL_Hata_SYNC As String

            Public Sub New()
                Temizle()
            End Sub

            Public Sub Temizle()
                Hata_Id = 0
                Hata_Kodu = 0
                Hata_Metni = ""
                Hata_SQL_Baglantisi = ""
                Hata_SQL_Cumlesi = ""
                Hata_SQL_Hata_SYNC = ""
            End Sub
        End Class
    End Module
End Namespace
