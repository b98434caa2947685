Imports System.Threading
Imports eyaz.eyazdll4

''' <summary>
''' The program's start, run by My.Application before Ana shows (My Project/ApplicationEvents.vb):
''' the licence dialog, the database connection from dbcon.ini, the schema (schema.sql, then
''' genel.db_create) and the SQL error collector.
''' </summary>
Public Module Baslangic

    ''' <summary>
    ''' Shows the licence dialog unless its constructor already accepted the licence and closed it.
    ''' Lisanslama sets paket_mod when the program may run (licence or demo mode); with the dialog closed
    ''' any other way it stays empty and the program ends.
    ''' </summary>
    Public Function Lisans_Kontrol() As Boolean
        Dim L As New Lisanslama
        If Not L.IsDisposed AndAlso genel.paket_mod = "" Then L.ShowDialog()
        Return genel.paket_mod <> ""
    End Function

    ''' <summary>
    ''' The first connection in dbcon.ini (name line, content line, each written with Kripto by
    ''' A_BAGLANTI), or "" when the file is missing or empty.
    ''' </summary>
    Public Function Ilk_Baglanti() As String
        Dim N As Integer = FreeFile()
        Dim Ad As String = "", Icerik As String = ""
        If Not IO.File.Exists("dbcon.ini") Then Return ""
        Try
            FileOpen(N, "dbcon.ini", OpenMode.Input)
            If Not EOF(N) Then Ad = Trim(genel.Kripto(LineInput(N), 0))
            If Not EOF(N) Then Icerik = Trim(genel.Kripto(LineInput(N), 0))
        Catch ex As Exception
            Icerik = ""
        Finally
            FileClose(N)
        End Try
        Return Icerik
    End Function

    ''' <summary>
    ''' Opens the database of the first connection in dbcon.ini. With none, A_BAGLANTI opens so that
    ''' one can be made; False when there is still none.
    ''' </summary>
    Public Function Veritabani_Ac() As Boolean
        Dim B As String = Ilk_Baglanti()
        If B = "" Then
            Dim F As New A_BAGLANTI
            F.ShowDialog()
            B = Ilk_Baglanti()
            If B = "" Then Return False
        End If
        SQL_BAGLAN(B)
        Return True
    End Function

    ''' <summary>
    ''' Creates the tables the program uses but never creates (schema.sql beside the exe, with {tfrm}
    ''' and {tper} replaced by the session's prefixes), then runs genel.db_create on a database it has not yet run on.
    ''' </summary>
    Public Sub Sema_Kur()
        Dim Dosya As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")
        Dim Metin As String = IO.File.ReadAllText(Dosya)
        Metin = Text.RegularExpressions.Regex.Replace(Metin, "^\s*--.*$", "", Text.RegularExpressions.RegexOptions.Multiline)
        Metin = Metin.Replace("{tfrm}", KUL.tfrm).Replace("{tper}", KUL.tper)
        ' {exe}: the exe's folder (the report folder row is seeded under it; Mono maps backslashes in absolute paths only).
        Metin = Metin.Replace("{exe}", AppDomain.CurrentDomain.BaseDirectory)
        For Each Komut As String In Text.RegularExpressions.Regex.Split(Metin, ";\s*(?:\r?\n|$)")
            If Trim(Komut) <> "" Then SQL_KOS(Komut, True)
        Next
        ' db_create creates and upgrades the schema; its price-list migration adds ' 23:59:00' to every list's
        ' end, so it runs once per database (while its first table, sys_onent, is missing), not at every start.
        If SQL_TABLO_P("SELECT Name FROM sysobjects WHERE Name = @p0", KUL.tfrm & "sys_onent").Rows.Count = 0 Then genel.db_create()
    End Sub

    ''' <summary>Starts genel.SQL_Hatalarini_Yakala on a background thread (it never returns).</summary>
    Public Sub Hata_Toplayici_Baslat()
        If genel.SQL_TH IsNot Nothing AndAlso genel.SQL_TH.IsAlive Then Exit Sub
        genel.SQL_TH = New Thread(AddressOf genel.SQL_Hatalarini_Yakala)
        genel.SQL_TH.IsBackground = True
        genel.SQL_TH.Start()
    End Sub

    ''' <summary>The whole start; False when the program is to end (no licence or no database).</summary>
    Public Function Baslat() As Boolean
        ' dbcon.ini and the program's other relative files live beside the exe.
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        ' Under Mono, a dialog that hides itself would leave the other forms disabled (eyaz.ModalUyum).
        eyaz.ModalUyum.Kur()
        If Not Lisans_Kontrol() Then Return False
        If Not Veritabani_Ac() Then Return False
        Hata_Toplayici_Baslat()
        Sema_Kur()
        Return True
    End Function

End Module
