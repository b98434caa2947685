' Implements record locking through a kilit table, plus an info-dialog launcher, a demo-mode row
' limit and a price-list lookup. A lock is one row keyed by form name, type, id and sequence.
' Belge_Kilitle refuses if that row exists, inserts one owned by the current user and then
' re-reads it. Belge_Kilitli_mi only tests whether the row exists. Belge_Ac deletes it, but only
' for the same owner. Table names are built by prefixing KUL.tfrm or KUL.tper, so every query runs
' against the current firm's or period's tables.
Imports eyaz.eyazdll4

Partial Module genel
    ''' <summary>
    ''' Returns True if any user holds a lock on the given key, the caller included, since a_user is
    ''' not filtered here.
    ''' </summary>
    Public Function Belge_Kilitli_mi(ByVal AD As String, ByVal tur As Long, ByVal id As Long, ByVal sira As Long) As Boolean
        Dim SQLSTR As String
        Dim TABLO As New DataTable
        SQLSTR = ""
        SQLSTR = "SELECT a_form, a_tur, a_id, a_sira, a_user, a_tarih, a_saat"
        SQLSTR &= " FROM " & KUL.tfrm & "kilit"
        ' Single quotes in AD are doubled so the name stays inside its literal, for example a'b
        ' becomes 'a''b'; the numeric keys are concatenated directly.
        SQLSTR &= " WHERE (a_form = '" & Replace(AD, "'", "''") & "') AND (a_tur = " & tur & ") AND (a_id = " & id & ") AND (a_sira = " & sira & ")"
        TABLO = SQL_TABLO(B_SQL, SQLSTR, "T", False, False, False)
        ' Rows.Count converts implicitly to Boolean, so any nonzero count means locked.
        If TABLO.Rows.Count Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns True only when this user's lock row exists after the insert; every failure path
    ''' returns False, some after showing a warning.
    ''' </summary>
    Public Function Belge_Kilitle(ByVal AD As String, ByVal tur As Long, ByVal id As Long, ByVal sira As Long) As Boolean
        Dim SQLSTR As String
        Dim TABLO As New DataTable
        SQLSTR = ""
        SQLSTR = "SELECT a_form, a_tur, a_id, a_sira, a_user, a_tarih, a_saat"
        SQLSTR &= " FROM " & KUL.tfrm & "kilit"
        SQLSTR &= " WHERE (a_form = '" & Replace(AD, "'", "''") & "') AND (a_tur = " & tur & ") AND (a_id = " & id & ") AND (a_sira = " & sira & ")"
        TABLO = SQL_TABLO(B_SQL, SQLSTR, "T", False, False, False)
        ' An existing row for this key, whoever owns it, blocks locking; the warning is shown and
        ' nothing is inserted.
        If TABLO.Rows.Count Then
            SORU("Uyarı", "Belge başka bir kullanıcı tarafından kullanılıyor. Lütfen tekrar deneyin", "T")
            Return False
        End If
        SQLSTR = ""
        SQLSTR = "INSERT INTO " & KUL.tfrm & "kilit"
        SQLSTR &= " (a_form, a_tur, a_id, a_sira, a_user, a_tarih, a_saat)"
        ' The owner is KUL.KOD, and the lock's date and time come from the local clock as quoted
        ' text.
        SQLSTR &= " VALUES  ('" & Replace(AD, "'", "''") & "', " & tur & ", " & id & ", " & sira & ", " & KUL.KOD & ", '" & TTAR.TR2UK(Date.Now.ToShortDateString).ToString & "', '" & Date.Now.ToShortTimeString & "')"
        ' If the insert fails, the method returns False without showing a warning of its own.
        If Not SQL_KOS(SQLSTR, False) Then Return False
        SQLSTR = ""
        SQLSTR = "SELECT a_form, a_tur, a_id, a_sira, a_user, a_tarih, a_saat"
        SQLSTR &= " FROM " & KUL.tfrm & "kilit"
        ' The re-read adds a_user, so it finds only a row owned by the current user.
        SQLSTR &= " WHERE (a_form = '" & Replace(AD, "'", "''") & "') AND (a_tur = " & tur & ") AND (a_id = " & id & ") AND (a_sira = " & sira & ") AND (a_user = " & KUL.KOD & ")"
        TABLO = SQL_TABLO(B_SQL, SQLSTR, "T", False, False, False)
        If TABLO.Rows.Count = 0 Then Return False
        ' The stored form name is compared with AD using a VB string comparison; a mismatch is
        ' treated as the document being held by someone else.
        If NULA(TABLO, 0, "a_form") <> AD Then
            SORU("Uyarı", "Belge başka bir kullanıcı tarafından kullanılıyor. Lütfen tekrar deneyin", "T")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Removes only the caller's own lock row, so a lock held by another user on the same key
    ''' stays.
    ''' </summary>
    Public Function Belge_Ac(ByVal AD As String, ByVal tur As Long, ByVal id As Long, ByVal sira As Long) As Boolean
        Dim SQLSTR As String = ""
        SQLSTR = "DELETE FROM " & KUL.tfrm & "kilit"
        SQLSTR &= " WHERE (a_form = '" & Replace(AD, "'", "''") & "') AND (a_tur = " & tur & ") AND (a_id = " & id & ") AND (a_sira = " & sira & ") AND (a_user = " & KUL.KOD & ")"
        If SQL_KOS(SQLSTR) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' TIP_KH "K" opens the card view and "H" opens the movement view, each as a modal dialog; any
    ''' other value shows nothing.
    ''' </summary>
    Public Sub INFO_GORSER(ByVal TBL As String, ByVal TIP_KH As String, ByVal TUR As Long, ByVal ID As Long)
        Dim ifrm As New A_INFO
        If TIP_KH = "K" Then
            ifrm.Kart_Bilgi(TBL, ID)
            ifrm.ShowDialog()
        End If
        If TIP_KH = "H" Then
            ifrm.Hareket_Bilgi(TBL, TUR, ID)
            ifrm.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Returns False whenever demo_mod is off; otherwise it returns True once the module's table
    ''' holds more than 10 rows, for example 11 rows gives True and 10 gives False. A module name
    ''' not listed falls through to False.
    ''' </summary>
    Public Function demo(ByVal modul As String) As Boolean
        If demo_mod = False Then Return False
        Dim SQLSTR As String
        Dim TABLO As New DataTable
        Select Case modul
            Case "STOK"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_id) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "stok"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "CARİ"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_id) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "cari"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "PERSONEL"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_id) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "personel"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "MUHASEBE"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_id) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "muhpln"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            ' From here the counts read period tables prefixed with KUL.tper, except the TEKLİF
            ' and ÇEKSENET cases, which read firm tables.
            Case "NAKİT"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "nakitgc"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "FATURA"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_gc) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "stkhmas"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "DEFTER"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "idefter"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "MUHFİŞ"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "mizmas"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "TEKLİF"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "Teklifmas"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "SMMB"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_id) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "smm"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "SİPARİŞ"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tper & "sipmas"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
            Case "ÇEKSENET"
                SQLSTR = ""
                SQLSTR = "SELECT COUNT(a_tur) AS adet "
                SQLSTR &= " FROM " & KUL.tfrm & "bordro"
                TABLO = SQL_TABLO(SQLSTR)
                If NULN(TABLO, 0, "adet") > 10 Then Return True
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Looks up the price-list row for the given list and stock id and reads only its first row.
    ''' </summary>
    Public Function FIYAT_BUL_Liste(ByVal Liste_Id As Long, ByVal Stok_Id As Long, ByVal Fiyat_Tur As String) As Double
        Dim SQLSTR As String = ""
        Dim TABLO As New DataTable
        FIYAT_BUL_Liste = 0
        SQLSTR = ""
        SQLSTR = "SELECT a_fid, a_sid, a_afiyat, a_sfiyat"
        SQLSTR &= " FROM " & KUL.tfrm & "flisted"
        SQLSTR &= " WHERE (a_fid = " & Liste_Id & ") AND (a_sid = " & Stok_Id & ")"
        TABLO = SQL_TABLO(B_SQL, SQLSTR, "T", False, False, False)
        ' Fiyat_Tur "A" returns a_afiyat and "S" returns a_sfiyat; any other value leaves the
        ' result at 0.
        If Fiyat_Tur = "A" Then
            FIYAT_BUL_Liste = NULD(TABLO, 0, "a_afiyat")
        End If
        If Fiyat_Tur = "S" Then
            FIYAT_BUL_Liste = NULD(TABLO, 0, "a_sfiyat")
        End If
    End Function
End Module
