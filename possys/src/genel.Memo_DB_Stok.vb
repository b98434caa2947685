' Holds shared helpers: a reachability check by ping, reading and deleting licence values under a
' registry key, a lookup of a running process by id, and building and filling in-memory stock and
' customer tables. Memo_DB_Stok has to run first, because it replaces the shared DataTables and
' defines the columns that db_STOKEKLE later writes by name. db_STBUL tests whether a barcode
' already has a row in a given table, and db_STOKEKLE appends a row to D_Stok copied from a source
' table row with caller-supplied overrides. The oz1 class exposes design properties for a
' PropertyGrid.
Imports Microsoft.Win32
Imports eyaz.eyazdll4

Partial Module genel

    'PINGLE
    Public Function Pingle(ByVal IpAdr As String) As Boolean
        ' Sends five echo requests with a 1000 ms timeout each and counts successes in CX. The
        ' host counts as reachable when at least three replies succeed, so 3 of 5 returns True and
        ' 2 of 5 returns False. A string that IPAddress.Parse cannot read throws before any
        ' request is sent.
        Dim X As Int32 = 0
        Dim CX As Int32 = 0
        Dim Ip As System.Net.IPAddress = Net.IPAddress.Parse(IpAdr)
        Dim SndPing As System.Net.NetworkInformation.Ping = New System.Net.NetworkInformation.Ping
        Dim SndPingReply As System.Net.NetworkInformation.PingReply

        ' All five sends run even after three successes, so a host that never answers costs about
        ' five seconds of timeouts.
        For X = 1 To 5
            SndPingReply = SndPing.Send(Ip, 1000)
            If (SndPingReply.Status = System.Net.NetworkInformation.IPStatus.Success) Then
                CX = CX + 1
            End If
        Next
        SndPing.Dispose()

        If CX >= 3 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Plain value holder for the four registry strings; as a structure it is returned by value, so
    ''' each caller gets its own copy.
    ''' </summary>
    Public Structure LisansAnahtari
        Public Property LisansKodu As String
        Public Property LisansSifresi As String
        Public Property Tescil As String
        Public Property Terminal As String
    End Structure
    Public Function GetLisansAnahtari() As LisansAnahtari
        Dim mKey As RegistryKey = Registry.LocalMachine
        Dim LisansAnahtari As New LisansAnahtari
        Try
            ' OpenSubKey returns Nothing when the key is absent, so the first GetValue call then
            ' throws and the Catch supplies the DEMO values.
            mKey = mKey.OpenSubKey("SOFTWARE\\LANNOLIX\\SYSPOS")
            LisansAnahtari.LisansKodu = CStr(mKey.GetValue("Lisans_Kodu"))
            LisansAnahtari.LisansSifresi = CStr(mKey.GetValue("Lisans_Sifre"))
            LisansAnahtari.Terminal = CStr(mKey.GetValue("Terminal"))
            LisansAnahtari.Tescil = CStr(mKey.GetValue("Tescil"))
        Catch ex As Exception 'Key yoksa err
            ' Any exception, whether from a missing key or a denied read, resets all four fields,
            ' so a partly read key never mixes registry values with defaults.
            LisansAnahtari.LisansKodu = "DEMO"
            LisansAnahtari.LisansSifresi = "DEMO"
            LisansAnahtari.Terminal = String.Empty
            LisansAnahtari.Tescil = String.Empty
        End Try
        Return LisansAnahtari
    End Function
    Public Function DelLisansAnahtari() As Boolean
        Dim mKey As RegistryKey = Registry.LocalMachine
        Try
            ' DeleteSubKeyTree removes the key with all its subkeys and values; it throws when the
            ' key is absent as well as when access is denied, and both cases end in the message
            ' below and False.
            mKey.DeleteSubKeyTree("SOFTWARE\\LANNOLIX\\SYSPOS")
            Return True
        Catch ex As Exception
            MKUTU("Eski lisans anahtarını kaldırmak için programı yönetici olarak başlatmanız gerekmektedir.", "T", "Hata")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Three 32-bit fields in declaration order; all are Private and there is no constructor, so
    ''' code outside the structure cannot set them.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Private nLength As Int32
        Private lpSecurityDescriptor As Int32
        Private bInheritHandle As Int32
    End Structure
    Public Function LANNOLIXProc_Id_Durum(ByVal Id As Int32) As Int32
        ' Scans the current process list and returns Id when a process with that id is running,
        ' otherwise 0; for example 4321 returns 4321 while that process runs and 0 once it has
        ' exited. Because 0 also means not found, an Id of 0 cannot be told apart from a missing
        ' process.
        Dim procesid As Integer = 0
        Dim localByName As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses()
        procesid = 0
        Dim i As Int16
        For i = 0 To localByName.Length - 1
            If localByName(i).Id = Id Then
                procesid = Id
                Exit For
            End If
        Next i

        Return procesid
    End Function

    Sub Memo_DB_Stok()

        ' Assigning new tables drops every row the shared tables held, so calling this again
        ' clears all cached stock and customer data.
        D_Stok = New DataTable
        D_Stok_Plu = New DataTable
        D_Stok_Barkod = New DataTable
        D_Cari = New DataTable
        D_Cari_Plu = New DataTable
        D_Cari_Kod = New DataTable
        X_URUN = New DataTable
        X_PLUNO = New DataTable
        X_BARKOD = New DataTable

        ' D_Cari holds the customer columns; D_Cari_Plu and D_Cari_Kod below share one six-column
        ' layout.
        D_Cari.Columns.Add("a_user", GetType(Int64))
        D_Cari.Columns.Add("SIRA", GetType(Int64))
        D_Cari.Columns.Add("a_id", GetType(Int64))
        D_Cari.Columns.Add("a_kod", GetType(String))
        D_Cari.Columns.Add("a_adi", GetType(String))
        D_Cari.Columns.Add("a_fadres1", GetType(String))
        D_Cari.Columns.Add("a_fadres2", GetType(String))
        D_Cari.Columns.Add("a_fadres3", GetType(String))
        D_Cari.Columns.Add("a_vd", GetType(String))
        D_Cari.Columns.Add("a_vn", GetType(String))
        D_Cari.Columns.Add("a_iskoran", GetType(Double))
        D_Cari.Columns.Add("a_grup1", GetType(String))
        D_Cari.Columns.Add("a_grup2", GetType(String))
        D_Cari.Columns.Add("a_grup3", GetType(String))
        D_Cari.Columns.Add("a_barkod", GetType(String))

        D_Cari.Columns.Add("a_fsehir", GetType(String))
        D_Cari.Columns.Add("a_fpkod", GetType(String))
        D_Cari.Columns.Add("a_ftel", GetType(String))
        D_Cari.Columns.Add("a_fgsm", GetType(String))
        D_Cari.Columns.Add("a_ffax", GetType(String))
        D_Cari.Columns.Add("a_femail", GetType(String))
        D_Cari.Columns.Add("a_fweb", GetType(String))

        D_Cari_Plu.Columns.Add("a_user", GetType(Int64))
        D_Cari_Plu.Columns.Add("a_id", GetType(Int64))
        D_Cari_Plu.Columns.Add("a_sira", GetType(Int64))
        D_Cari_Plu.Columns.Add("a_kod", GetType(String))
        D_Cari_Plu.Columns.Add("a_bar", GetType(String))
        D_Cari_Plu.Columns.Add("a_adi", GetType(String))

        D_Cari_Kod.Columns.Add("a_user", GetType(Int64))
        D_Cari_Kod.Columns.Add("a_id", GetType(Int64))
        D_Cari_Kod.Columns.Add("a_sira", GetType(Int64))
        D_Cari_Kod.Columns.Add("a_kod", GetType(String))
        D_Cari_Kod.Columns.Add("a_bar", GetType(String))
        D_Cari_Kod.Columns.Add("a_adi", GetType(String))

        ' These are the columns db_STOKEKLE sets by name; a name used there but missing here makes
        ' that assignment throw, and each value must convert to its column type, such as Int64 for
        ' a_sid.
        D_Stok.Columns.Add("a_user", GetType(Int64))
        D_Stok.Columns.Add("SIRA", GetType(Int64))
        D_Stok.Columns.Add("a_id", GetType(Int64))
        D_Stok.Columns.Add("a_sid", GetType(Int64))
        D_Stok.Columns.Add("a_kod", GetType(String))
        D_Stok.Columns.Add("a_adi", GetType(String))
        D_Stok.Columns.Add("a_birim", GetType(String))
        D_Stok.Columns.Add("a_tur", GetType(String))
        D_Stok.Columns.Add("a_okod", GetType(String))
        D_Stok.Columns.Add("a_barkod", GetType(String))
        D_Stok.Columns.Add("a_sakdvor", GetType(Double))
        D_Stok.Columns.Add("a_sisk", GetType(Double))
        D_Stok.Columns.Add("a_sfiyat", GetType(Double))
        D_Stok.Columns.Add("a_grup1", GetType(String))
        D_Stok.Columns.Add("a_grup2", GetType(String))
        D_Stok.Columns.Add("a_grup3", GetType(String))
        D_Stok.Columns.Add("a_grup4", GetType(String))
        D_Stok.Columns.Add("a_grup5", GetType(String))
        D_Stok.Columns.Add("a_grup6", GetType(String))
        D_Stok.Columns.Add("a_son", GetType(Int64))
        D_Stok.Columns.Add("a_ofiyat1", GetType(Double))
        D_Stok.Columns.Add("a_ofiyat2", GetType(Double))
        D_Stok.Columns.Add("a_ofiyat3", GetType(Double))
        D_Stok.Columns.Add("a_ofiyat4", GetType(Double))
        D_Stok.Columns.Add("a_ofiyat5", GetType(Double))
        D_Stok.Columns.Add("a_ofiyat6", GetType(Double))
        D_Stok.Columns.Add("a_tplu", GetType(String))
        D_Stok.Columns.Add("a_ykasa", GetType(String))
        D_Stok.Columns.Add("a_bartip", GetType(String))
        D_Stok.Columns.Add("a_stokbirim", GetType(String))
        D_Stok.Columns.Add("a_carpan", GetType(Double))
        D_Stok.Columns.Add("a_ykfiydeg", GetType(String))

        ' D_Stok_Plu and D_Stok_Barkod have the same eight columns.
        D_Stok_Plu.Columns.Add("a_user", GetType(Int64))
        D_Stok_Plu.Columns.Add("a_id", GetType(Int64))
        D_Stok_Plu.Columns.Add("a_sid", GetType(Int64))
        D_Stok_Plu.Columns.Add("a_sira", GetType(Int64))
        D_Stok_Plu.Columns.Add("a_kod", GetType(String))
        D_Stok_Plu.Columns.Add("a_bar", GetType(String))
        D_Stok_Plu.Columns.Add("a_adi", GetType(String))
        D_Stok_Plu.Columns.Add("a_bartip", GetType(String))

        D_Stok_Barkod.Columns.Add("a_user", GetType(Int64))
        D_Stok_Barkod.Columns.Add("a_id", GetType(Int64))
        D_Stok_Barkod.Columns.Add("a_sid", GetType(Int64))
        D_Stok_Barkod.Columns.Add("a_sira", GetType(Int64))
        D_Stok_Barkod.Columns.Add("a_kod", GetType(String))
        D_Stok_Barkod.Columns.Add("a_bar", GetType(String))
        D_Stok_Barkod.Columns.Add("a_adi", GetType(String))
        D_Stok_Barkod.Columns.Add("a_bartip", GetType(String))

        ' X_URUN repeats the a_sakdvor, a_ofiyat1 to a_ofiyat6, a_stokbirim, a_carpan and
        ' a_ykfiydeg columns of D_Stok and adds a_fiy, a_dep and a_brm.
        X_URUN.Columns.Add("a_user", GetType(Int64))
        X_URUN.Columns.Add("a_sira", GetType(Int64))
        X_URUN.Columns.Add("a_id", GetType(Int64))
        X_URUN.Columns.Add("a_sid", GetType(Int64))
        X_URUN.Columns.Add("a_bar", GetType(String))
        X_URUN.Columns.Add("a_kod", GetType(String))
        X_URUN.Columns.Add("a_adi", GetType(String))
        X_URUN.Columns.Add("a_fiy", GetType(Double))
        X_URUN.Columns.Add("a_dep", GetType(String))
        X_URUN.Columns.Add("a_brm", GetType(String))
        X_URUN.Columns.Add("a_bartip", GetType(String))
        X_URUN.Columns.Add("a_sakdvor", GetType(Double))

        X_URUN.Columns.Add("a_ofiyat1", GetType(Double))
        X_URUN.Columns.Add("a_ofiyat2", GetType(Double))
        X_URUN.Columns.Add("a_ofiyat3", GetType(Double))
        X_URUN.Columns.Add("a_ofiyat4", GetType(Double))
        X_URUN.Columns.Add("a_ofiyat5", GetType(Double))
        X_URUN.Columns.Add("a_ofiyat6", GetType(Double))
        X_URUN.Columns.Add("a_stokbirim", GetType(String))
        X_URUN.Columns.Add("a_carpan", GetType(Double))
        X_URUN.Columns.Add("a_ykfiydeg", GetType(String))

        ' X_PLUNO and X_BARKOD are two-column tables pairing an id or a barcode with a_sira.
        X_PLUNO.Columns.Add("a_id", GetType(Int64))
        X_PLUNO.Columns.Add("a_sira", GetType(Int64))

        X_BARKOD.Columns.Add("a_bar", GetType(String))
        X_BARKOD.Columns.Add("a_sira", GetType(Int64))

    End Sub

    ''' <summary>
    ''' Reports whether the given table has a row whose a_barkod equals BARKOD. A blank or
    ''' whitespace-only barcode returns True without searching, so it reads as already present. The
    ''' parameter D_Stok shadows the shared table of the same name, so the lookup uses whatever
    ''' table the caller passes.
    ''' </summary>
    Function db_STBUL(ByRef BARKOD As String, ByRef D_Stok As DataTable) As Boolean
        Dim dbsto() As DataRow
        If Trim(BARKOD) = "" Then
            Return True
        End If

        ' Single quotes are doubled to fit DataTable.Select filter syntax, so O'Neil becomes
        ' 'O''Neil'. The Trim above only guards the blank case; the filter uses the untrimmed
        ' value, so ' 123' does not match a stored '123'.
        dbsto = D_Stok.Select("a_barkod = '" & BARKOD.Replace("'", "''") & "'")
        If dbsto.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Appends one row to the shared D_Stok built from row X of DTS. Barcode, price, unit, barcode
    ''' type, stock type and multiplier come from the arguments instead of DTS, and every other
    ''' column is taken from DTS.
    ''' </summary>
    Sub db_STOKEKLE(ByRef ID As Int64, ByRef LN As Int64, ByRef BARKOD As String, ByRef X As Int64, ByRef Fiyat As Double, ByRef Bar_Tip As String, ByRef Birim As String, ByRef Stok_Tip As String, ByRef Carpan As Double, ByRef DTS As DataTable, ByRef sonID As Int64)

        ' ID and LN are ByRef counters advanced before use; LN becomes SIRA, so an LN of 4 gives a
        ' row with SIRA 5 and leaves the caller's LN at 5. ID is only advanced here.
        ID += 1
        LN += 1
        ' RG is a shared row field that each call overwrites with a fresh row of D_Stok.
        RG = D_Stok.NewRow
        ' Val reads the leading numeric part of KUL.KOD, so "12" gives 12, "12AB" gives 12 and a
        ' code starting with a letter gives 0.
        RG("a_user") = Val(KUL.KOD)
        RG("SIRA") = LN
        RG("a_id") = NULN(DTS, X, "a_id")
        ' An ANA row takes its own source a_id as a_sid. Any other type takes the current sonID
        ' and then advances it, so starting from sonID 1000 two non-ANA calls produce a_sid 1000
        ' and 1001 and leave sonID at 1002.
        If Stok_Tip = "ANA" Then
            RG("a_sid") = NULN(DTS, X, "a_id")
        Else
            RG("a_sid") = sonID
            sonID += 1
        End If
        RG("a_kod") = NULA(DTS, X, "a_kod")
        RG("a_adi") = NULA(DTS, X, "a_adi")
        RG("a_birim") = Birim
        RG("a_tur") = NULA(DTS, X, "a_tur")
        RG("a_okod") = NULA(DTS, X, "a_okod")
        RG("a_barkod") = BARKOD
        RG("a_sakdvor") = NULD(DTS, X, "a_sakdvor")
        RG("a_sisk") = NULD(DTS, X, "a_sisk")
        RG("a_sfiyat") = Fiyat
        RG("a_grup1") = NULA(DTS, X, "a_grup1")
        RG("a_grup2") = NULA(DTS, X, "a_grup2")
        RG("a_grup3") = NULA(DTS, X, "a_grup3")
        RG("a_grup4") = NULA(DTS, X, "a_grup4")
        RG("a_grup5") = NULA(DTS, X, "a_grup5")
        RG("a_grup6") = NULA(DTS, X, "a_grup6")
        RG("a_son") = NULN(DTS, X, "a_son")
        RG("a_ofiyat1") = NULD(DTS, X, "a_ofiyat1")
        RG("a_ofiyat2") = NULD(DTS, X, "a_ofiyat2")
        RG("a_ofiyat3") = NULD(DTS, X, "a_ofiyat3")
        RG("a_ofiyat4") = NULD(DTS, X, "a_ofiyat4")
        RG("a_ofiyat5") = NULD(DTS, X, "a_ofiyat5")
        RG("a_ofiyat6") = NULD(DTS, X, "a_ofiyat6")
        RG("a_tplu") = NULA(DTS, X, "a_tplu")
        RG("a_ykasa") = NULA(DTS, X, "a_ykasa")
        RG("a_bartip") = Bar_Tip
        ' The stock type string is stored in a_stokbirim, the same value that chose the a_sid
        ' branch above.
        RG("a_stokbirim") = Stok_Tip
        RG("a_carpan") = Carpan
        RG("a_ykfiydeg") = NULA(DTS, X, "a_ykfiydeg")
        D_Stok.Rows.Add(RG)
    End Sub

End Module



''' <summary>
''' These properties appear under the LannoLix_Tasarim category in a PropertyGrid. Adi is shown
''' there as read-only, and it stays settable from code.
''' </summary>
Public Class oz1

    ''' <summary>
    ''' DefaultValue only tells the designer which value counts as default for resetting and for
    ''' showing the value in bold; it does not initialise the property, so Adi starts as Nothing,
    ''' not "...".
    ''' </summary>
    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(True),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue("..."),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Nesne Adı")>
    Public Property Adi As String

    ''' <summary>
    ''' Gecerli and Gorunur start as False, the Boolean default, whatever the attribute states;
    ''' DesignOnly(False) lets these values be changed at run time as well as in the designer.
    ''' </summary>
    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Nesne Geçerli Muktedir Olacak mı? ")>
    Public Property Gecerli As Boolean

    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Nesne Ekranda Gözükecek mi?")>
    Public Property Gorunur As Boolean

    ''' <summary>
    ''' ZeminRengi and YaziRengi start as Color.Empty and YaziFontu as Nothing until code or the
    ''' grid sets them.
    ''' </summary>
    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Zemin Arka Plan Rengi")>
    Public Property ZeminRengi As Color

    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Yazı Şekli")>
    Public Property YaziFontu As Font

    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Yazı Rengi")>
    Public Property YaziRengi As Color

    ''' <summary>
    ''' Yazi starts as Nothing, not an empty string, until it is set.
    ''' </summary>
    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Metin Değeri")>
    Public Property Yazi As String

    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Yazı Hizalaması")>
    Public Property YaziHiza As ContentAlignment


    ''' <summary>
    ''' Yeri and Ebat are value types that start at 0,0 and a 0 by 0 size until set.
    ''' </summary>
    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Ekrandaki Yeri x,y Koordinat")>
    Public Property Yeri As Point

    <System.ComponentModel.Category("LannoLix_Tasarim"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.Description("Nesne Ebati Genişlik, Yükseklik")>
    Public Property Ebat As Size

End Class
