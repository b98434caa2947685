' Holds application-wide state shared across the program: cached DataTables and DataRows, form
' instances, license objects and Win32 printing declarations, next to a set of helper routines. A
' polling loop copies each new error record from X_SQL_HATASI into the SQL_RC list every 100 ms.
' Ozellik_Yukle reads saved per-user, per-form control settings from tbl_ozellikler and applies
' them to a form, and Ajanda_Kayit appends a row to tbl_user_not. Kripto is a single-key XOR
' transform whose mode 1 output is read back by mode 0, and duzelt is a fixed integer lookup.
' Module fields are initialized on first access to the module, so the forms and license objects
' declared here are created then.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports eyaz
Imports eyaz.eyazdll4
Imports ELisansController
Imports ELisansExtensions

Partial Module genel
    Public SQL_TH As Thread

#Region "Slip Yazici"
    ''' <summary>
    ''' ANSI CreateFile import for opening a device or file by name; the handle comes back as an
    ''' Integer and is later released through CloseHandle declared below.
    ''' </summary>
    Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Public Const GENERIC_WRITE = &H40000000
    Public Const OPEN_EXISTING = 3
    Public Const FILE_SHARE_WRITE = &H2
    ''' <summary>
    ''' Module-level state shared by code that uses the CreateFile/CloseHandle declarations; these
    ''' fields keep their values between calls.
    ''' </summary>
    Dim hPort As Integer, retval As Integer, LPTPORT As String
    Dim hPortP As IntPtr
    Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
#End Region

    Public RC As DataRow
    Public RO_D_Cari_Plu As DataRow
    Public RO_D_cari_Barkod As DataRow
    Public RG As DataRow
    Public RO_D_Stok_Plu As DataRow
    Public RO_D_Stok_Barkod As DataRow
    Public RG_urun As DataRow
    Public RG_plu As DataRow
    Public RG_bar As DataRow

    Public FirmaLisansBil As LicenseInfo = New LicenseInfo
    ''' <summary>
    ''' GetLisansAnahtari runs once, during module initialization, so its result is fixed for the
    ''' rest of the process.
    ''' </summary>
    Public RegLisans As LisansAnahtari = GetLisansAnahtari()

    ''' <summary>
    ''' Never returns: the GoTo loop repeats forever with a 100 ms sleep, so it has to run on its
    ''' own thread rather than on a caller that expects it to finish.
    ''' </summary>
    Public Sub SQL_Hatalarini_Yakala()

        Dim SQL_HT As SQL_Hatalari

Bas:
        ' Bounds memory by dropping the whole history once it passes 4096 entries, instead of
        ' trimming old ones.
        If SQL_RC.Count > 4096 Then SQL_RC.Clear()

        ' A fresh object is created on each pass, so the entries already stored in SQL_RC are
        ' never changed by later copies.
        SQL_HT = New SQL_Hatalari
        SQL_HT.Temizle()

        SQL_HT.Hata_Id = X_SQL_HATASI.Hata_Id
        SQL_HT.Hata_Kodu = X_SQL_HATASI.Hata_Kodu
        SQL_HT.Hata_Metni = X_SQL_HATASI.Hata_Metni
        SQL_HT.Hata_SQL_Baglantisi = X_SQL_HATASI.Hata_SQL_Baglantisi
        SQL_HT.Hata_SQL_Cumlesi = X_SQL_HATASI.Hata_SQL_Cumlesi
        SQL_HT.Hata_SQL_Hata_SYNC = X_SQL_HATASI.Hata_SQL_Hata_SYNC

        ' In trace mode the connection text is replaced with "Trc", which also makes it non-empty
        ' and lets the record pass the check below.
        If SQL_Tracert = True Then SQL_HT.Hata_SQL_Baglantisi = "Trc"

        ' A record is kept only when both the sync value and the connection text are filled.
        ' Otherwise X_SQL_HATASI is left as it is.
        If SQL_HT.Hata_SQL_Hata_SYNC <> "" And SQL_HT.Hata_SQL_Baglantisi <> "" Then
            If SQL_RC.Count = 0 Then
                SQL_RC.Add(SQL_HT)
                X_SQL_HATASI.Temizle()
            Else
                ' Suppresses consecutive duplicates by comparing only with the last stored entry.
                ' A repeat is not added and X_SQL_HATASI is not cleared, so it is read again on
                ' every pass until a different sync value arrives.
                If SQL_HT.Hata_SQL_Hata_SYNC <> SQL_RC(SQL_RC.Count - 1).Hata_SQL_Hata_SYNC Then
                    SQL_RC.Add(SQL_HT)
                    X_SQL_HATASI.Temizle()
                End If
            End If
        End If

        ' Şimdi beklet....
        Thread.Sleep(100)

        ' Başa dön.
        GoTo Bas

    End Sub

    Public SQL_RC As List(Of SQL_Hatalari) = New List(Of SQL_Hatalari)
    Public D_Stok As DataTable = New DataTable
    Public D_Stok_Plu As DataTable = New DataTable
    Public D_Stok_Barkod As DataTable = New DataTable

    Public X_URUN As DataTable = New DataTable
    Public X_PLUNO As DataTable = New DataTable
    Public X_BARKOD As DataTable = New DataTable

    Public D_Cari As DataTable = New DataTable
    Public D_Cari_Plu As DataTable = New DataTable
    Public D_Cari_Kod As DataTable = New DataTable

    Public U_YONET As A_YONET = New A_YONET
    Public F_ANA As Ana = New Ana
    Public OZEL As Ozellik = New Ozellik
    Public paket_mod As String = ""
    Public F_mpan As A_MPANO = New A_MPANO
    Public F_STOK As STOK_Y = New STOK_Y

    ''' <summary>
    ''' Linear scan that returns the index of the first row whose trimmed cell matches the trimmed
    ''' search value, or -1. Example: rows "A01 " and "A01" searched with " A01" return 0. Cost
    ''' grows with row count.
    ''' </summary>
    Public Function Arama_Yap(ByRef DT As DataTable, Alan As String, Deger As String) As Integer

        Dim I As Integer = 0

        For I = 0 To DT.Rows.Count - 1
            Dim KODD As String = Trim(EyazDLL4.NULA(DT, I, Alan))
            If KODD = Trim(Deger) Then Return I
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Gathers every named control up to five nesting levels, then overwrites their properties from
    ''' saved rows for this project, user and form.
    ''' </summary>
    Public Sub Ozellik_Yukle(Proje As String, ByRef F As Form)
        Dim SQL As String = "", DT As DataTable = New DataTable
        Dim D As Integer = 0, E As Integer = 0
        Dim AR As ArrayList = New ArrayList

        ' Forum uzerindeki kontrolleri alalim..
        For Each CNT In F.Controls
            ' Only named controls are descended into, so the children of an unnamed container are
            ' never collected, even if they have names themselves.
            If Trim(CNT.NAME) <> "" Then
                AR.Add(CNT)
                For Each CNX In CNT.Controls
                    If Trim(CNX.NAME) <> "" Then
                        AR.Add(CNX)
                        For Each CNS In CNX.Controls
                            If Trim(CNS.NAME) <> "" Then
                                AR.Add(CNS)
                                For Each CNK In CNS.Controls
                                    If Trim(CNK.NAME) <> "" Then
                                        AR.Add(CNK)
                                        For Each CNKK In CNK.Controls
                                            If Trim(CNKK.NAME) <> "" Then AR.Add(CNKK)
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next

        SQL = ""
        SQL = "SELECT a_proje, a_userid, a_fadi, a_Name, a_Enabled, a_Visible, a_BackColor, a_Font, a_ForeColor, a_Text, a_TextAlign, a_Location, a_Size"
        SQL = SQL & " FROM tbl_ozellikler"
        SQL = SQL & " WHERE "
        ' Single quotes are doubled so text values stay inside their SQL string literals. The user
        ' id goes through Val, which gives 0 for non-numeric text.
        SQL = SQL & " (a_proje = '" & Replace(Proje, "'", "''") & "') AND "
        SQL = SQL & " (a_userid = " & Val(KUL.KOD) & ") AND "
        SQL = SQL & " (a_fadi = '" & Replace(F.Name, "'", "''") & "')"

        ' The result is iterated directly, so the caller relies on SQL_TABLO_NoMsg returning a
        ' table here rather than Nothing.
        DT = SQL_TABLO_NoMsg(B_SQL, SQL, "T", False, False, False)

        For D = 0 To DT.Rows.Count - 1
            For E = 0 To AR.Count - 1
                ' Late-bound property access on Object items; a control without one of these
                ' properties raises at run time.
                If AR(E).NAME = NULA(DT, D, "a_Name") Then
                    ' Enabled and Visible change only for the exact strings "True" or "False"; any
                    ' other stored value leaves the current state unchanged.
                    If NULA(DT, D, "a_Enabled") = "True" Then AR(E).Enabled = True
                    If NULA(DT, D, "a_Enabled") = "False" Then AR(E).Enabled = False
                    If NULA(DT, D, "a_Visible") = "True" Then AR(E).Visible = True
                    If NULA(DT, D, "a_Visible") = "False" Then AR(E).Visible = False
                    ' Unlike Enabled and Visible, Text, colors, font, location and size are always
                    ' overwritten from the row, even when the stored value is empty.
                    AR(E).Text = NULA(DT, D, "a_Text")
                    AR(E).BackColor = ColorFromString(NULA(DT, D, "a_BackColor"))
                    AR(E).ForeColor = ColorFromString(NULA(DT, D, "a_ForeColor"))

                    ' Only TextAlign is guarded, because not every control type has it; failures
                    ' in the other assignments propagate to the caller.
                    Try : AR(E).TextAlign = NULN(DT, D, "a_TextAlign") : Catch ex As Exception : End Try

                    AR(E).font = FontFromString(NULA(DT, D, "a_Font"))
                    AR(E).Location = LocationFromString(NULA(DT, D, "a_Location"))
                    AR(E).Size = SizeFromString(NULA(DT, D, "a_Size"))
                    ' Stops at the first control with a matching name, so when names repeat, only
                    ' the earliest collected one (outer levels come first) gets the settings.
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Inserts one note row for the current user, computing the new id inside the same statement.
    ''' </summary>
    Public Sub Ajanda_Kayit(xTarih As String, xSaat As Long, xNotlar As String)

        Dim SQL As String = ""

        SQL = "INSERT INTO tbl_user_not"
        SQL = SQL & " (a_id, a_userid, a_tarih, a_saat, a_not)"
        SQL = SQL & " SELECT"
        ' The next id is MAX+1, and 0+1 = 1 on an empty table. The UPDLOCK, HOLDLOCK hints on the
        ' source read make concurrent inserts wait on the range, so two callers do not compute the
        ' same id.
        SQL = SQL & " ISNULL(MAX(a_id), 0) + 1, "
        SQL = SQL & " " & Val(KUL.KOD) & ", "
        ' The date is converted by TTAR.TR2UK before quoting. The time is inserted as a bare
        ' number and the note text is escaped by TIRNAK.
        SQL = SQL & " '" & Replace(TTAR.TR2UK(xTarih), "'", "''") & "', "
        SQL = SQL & " " & xSaat & ", "
        SQL = SQL & " '" & TIRNAK(xNotlar) & "'"
        SQL = SQL & " FROM tbl_user_not WITH (UPDLOCK, HOLDLOCK)"

        SQL_KOS(SQL, False)

    End Sub

    ''' <summary>
    ''' Islem 1 encodes and Islem 0 decodes; any other Islem value returns an empty string.
    ''' </summary>
    Public Function Kripto(ByVal veri As String, Islem As Long) As String

        Dim i As Long = 0
        Dim c As Long = 0
        Dim M As String = ""
        Dim C1 As String = ""
        Dim C2 As String = ""

        Dim Key As Long
        Dim SIFRE As String = ""

skip_mode:
        ' Reseeds from the system timer on every call and on every retry, so repeated encodes of
        ' the same text usually pick different keys.
        Randomize()

        If Islem = 1 Then

            ' Rnd() is in [0,1), so the key is 33 to 126 after rounding: a printable character
            ' that is stored as the first character of the output.
            Key = Rnd() * 93 + 33
            M = veri
            C2 = Chr(Key)

            SIFRE = C2

            ' Each character is XORed with the key. Example with key "!" (33): "A" (65) becomes 96
            ' "`", so "A" encodes to "!`".
            For I = 1 To Len(M)
                C1 = Mid(M, I, 1)
                C1 = Chr(Asc(C1) Xor Asc(C2))
                ' When the XOR would give NUL, LF or CR, the original character is kept instead.
                ' Decoding applies the same test, so such characters are passed through unchanged
                ' in both directions.
                If C1 = Chr(0) Then C1 = Mid(M, I, 1)
                If C1 = Chr(10) Then C1 = Mid(M, I, 1)
                If C1 = Chr(13) Then C1 = Mid(M, I, 1)
                SIFRE = SIFRE + C1
            Next

            ' A result containing LF or CR is thrown away and the whole encode restarts with a new
            ' random key.
            If InStr(SIFRE, Chr(10)) > 0 Then GoTo skip_mode
            If InStr(SIFRE, Chr(13)) > 0 Then GoTo skip_mode

        End If

        If Islem = 0 Then
            ' Splits the input into its first character (the key) and the rest. Decoding "!`" XORs
            ' 96 with 33 and gives back "A".
            M = Mid(veri, 2, Len(veri))
            C2 = Mid(veri, 1, 1)
            SIFRE = ""
            For I = 1 To Len(M)
                C1 = Mid(M, I, 1)
                C1 = Chr(Asc(C1) Xor Asc(C2))
                If C1 = Chr(0) Then C1 = Mid(M, I, 1)
                If C1 = Chr(10) Then C1 = Mid(M, I, 1)
                If C1 = Chr(13) Then C1 = Mid(M, I, 1)
                SIFRE = SIFRE + C1
            Next

        End If

        Kripto = SIFRE
    End Function

    ''' <summary>
    ''' Passes fixed strings to SORU; nothing else is done here.
    ''' </summary>
    Public Sub main()

        SORU("Karavel", "Karavel Teknoloji A.Ş.", "T")

    End Sub

    ''' <summary>
    ''' Fixed Select Case lookup from one integer to another. Inputs with no case, such as negatives
    ''' or values above 255, fall through and return 0, which is also what input 0 gives.
    ''' </summary>
    Public Function duzelt(ByVal G As Integer) As Integer
        duzelt = 0
        Select Case G
            Case 0 : duzelt = 0
            Case 105 : duzelt = 1
            Case 10 : duzelt = 10
            Case 13 : duzelt = 13
            Case 123 : duzelt = 41
            Case 81 : duzelt = 15
            Case 201 : duzelt = 11
            Case 134 : duzelt = 12
            Case 212 : duzelt = 14
            Case 50 : duzelt = 16
            Case 113 : duzelt = 17
            Case 147 : duzelt = 18
            Case 171 : duzelt = 19
            Case 177 : duzelt = 2
            Case 209 : duzelt = 20
            Case 241 : duzelt = 21
            Case 52 : duzelt = 22
            Case 40 : duzelt = 23
            Case 210 : duzelt = 24
            Case 15 : duzelt = 25
            Case 204 : duzelt = 26
            Case 215 : duzelt = 27
            Case 100 : duzelt = 28
            Case 82 : duzelt = 29
            Case 35 : duzelt = 3
            Case 191 : duzelt = 30
            Case 133 : duzelt = 31
            Case 135 : duzelt = 32
            Case 29 : duzelt = 33
            Case 117 : duzelt = 34
            Case 184 : duzelt = 35
            Case 107 : duzelt = 36
            Case 195 : duzelt = 37
            Case 139 : duzelt = 38
            Case 142 : duzelt = 39
            Case 25 : duzelt = 4
            Case 16 : duzelt = 40
            Case 3 : duzelt = 42
            Case 188 : duzelt = 43
            Case 51 : duzelt = 44
            Case 221 : duzelt = 45
            Case 234 : duzelt = 46
            Case 206 : duzelt = 47
            Case 186 : duzelt = 48
            Case 12 : duzelt = 49
            Case 128 : duzelt = 5
            Case 59 : duzelt = 50
            Case 192 : duzelt = 51
            Case 112 : duzelt = 52
            Case 130 : duzelt = 53
            Case 232 : duzelt = 54
            Case 151 : duzelt = 55
            Case 182 : duzelt = 56
            Case 163 : duzelt = 57
            Case 27 : duzelt = 58
            Case 148 : duzelt = 59
            Case 62 : duzelt = 6
            Case 89 : duzelt = 60
            Case 26 : duzelt = 61
            Case 216 : duzelt = 62
            Case 83 : duzelt = 63
            Case 20 : duzelt = 64
            Case 96 : duzelt = 65
            Case 247 : duzelt = 66
            Case 126 : duzelt = 67
            Case 150 : duzelt = 68
            Case 6 : duzelt = 69
            Case 129 : duzelt = 7
            Case 222 : duzelt = 70
            Case 74 : duzelt = 71
            Case 169 : duzelt = 72
            Case 131 : duzelt = 73
            Case 63 : duzelt = 74
            Case 193 : duzelt = 75
            Case 235 : duzelt = 76
            Case 86 : duzelt = 77
            Case 78 : duzelt = 78
            Case 207 : duzelt = 79
            Case 213 : duzelt = 8
            Case 233 : duzelt = 80
            Case 253 : duzelt = 81
            Case 239 : duzelt = 82
            Case 1 : duzelt = 83
            Case 205 : duzelt = 84
            Case 69 : duzelt = 85
            Case 87 : duzelt = 86
            Case 5 : duzelt = 87
            Case 248 : duzelt = 88
            Case 122 : duzelt = 89
            Case 84 : duzelt = 9
            Case 246 : duzelt = 90
            Case 223 : duzelt = 91
            Case 224 : duzelt = 92
            Case 97 : duzelt = 93
            Case 91 : duzelt = 94
            Case 44 : duzelt = 95
            Case 102 : duzelt = 96
            Case 178 : duzelt = 97
            Case 198 : duzelt = 98
            Case 118 : duzelt = 99
            Case 85 : duzelt = 100
            Case 146 : duzelt = 101
            Case 136 : duzelt = 102
            Case 70 : duzelt = 103
            Case 219 : duzelt = 104
            Case 160 : duzelt = 105
            Case 227 : duzelt = 106
            Case 214 : duzelt = 107
            Case 161 : duzelt = 108
            Case 33 : duzelt = 109
            Case 66 : duzelt = 110
            Case 144 : duzelt = 111
            Case 30 : duzelt = 112
            Case 37 : duzelt = 113
            Case 73 : duzelt = 114
            Case 108 : duzelt = 115
            Case 190 : duzelt = 116
            Case 111 : duzelt = 117
            Case 196 : duzelt = 118
            Case 240 : duzelt = 119
            Case 243 : duzelt = 120
            Case 79 : duzelt = 121
            Case 8 : duzelt = 122
            Case 200 : duzelt = 123
            Case 208 : duzelt = 124
            Case 157 : duzelt = 125
            Case 125 : duzelt = 126
            Case 114 : duzelt = 127
            Case 138 : duzelt = 128
            Case 61 : duzelt = 129
            Case 152 : duzelt = 130
            Case 172 : duzelt = 131
            Case 173 : duzelt = 132
            Case 183 : duzelt = 133
            Case 176 : duzelt = 134
            Case 11 : duzelt = 135
            Case 254 : duzelt = 136
            Case 47 : duzelt = 137
            Case 143 : duzelt = 138
            Case 17 : duzelt = 139
            Case 71 : duzelt = 140
            Case 92 : duzelt = 141
            Case 217 : duzelt = 142
            Case 149 : duzelt = 143
            Case 181 : duzelt = 144
            Case 65 : duzelt = 145
            Case 255 : duzelt = 146
            Case 48 : duzelt = 147
            Case 53 : duzelt = 148
            Case 90 : duzelt = 149
            Case 57 : duzelt = 150
            Case 228 : duzelt = 151
            Case 22 : duzelt = 152
            Case 252 : duzelt = 153
            Case 249 : duzelt = 154
            Case 75 : duzelt = 155
            Case 38 : duzelt = 156
            Case 14 : duzelt = 157
            Case 80 : duzelt = 158
            Case 211 : duzelt = 159
            Case 202 : duzelt = 160
            Case 162 : duzelt = 161
            Case 24 : duzelt = 162
            Case 42 : duzelt = 163
            Case 120 : duzelt = 164
            Case 187 : duzelt = 165
            Case 127 : duzelt = 166
            Case 21 : duzelt = 167
            Case 115 : duzelt = 168
            Case 225 : duzelt = 169
            Case 244 : duzelt = 170
            Case 94 : duzelt = 171
            Case 189 : duzelt = 172
            Case 116 : duzelt = 173
            Case 64 : duzelt = 174
            Case 95 : duzelt = 175
            Case 49 : duzelt = 176
            Case 39 : duzelt = 177
            Case 170 : duzelt = 178
            Case 43 : duzelt = 179
            Case 18 : duzelt = 180
            Case 76 : duzelt = 181
            Case 237 : duzelt = 182
            Case 93 : duzelt = 183
            Case 197 : duzelt = 184
            Case 55 : duzelt = 185
            Case 101 : duzelt = 186
            Case 124 : duzelt = 187
            Case 179 : duzelt = 188
            Case 229 : duzelt = 189
            Case 28 : duzelt = 190
            Case 194 : duzelt = 191
            Case 140 : duzelt = 192
            Case 174 : duzelt = 193
            Case 230 : duzelt = 194
            Case 238 : duzelt = 195
            Case 158 : duzelt = 196
            Case 231 : duzelt = 197
            Case 34 : duzelt = 198
            Case 242 : duzelt = 199
            Case 185 : duzelt = 200
            Case 141 : duzelt = 201
            Case 167 : duzelt = 202
            Case 245 : duzelt = 203
            Case 236 : duzelt = 204
            Case 164 : duzelt = 205
            Case 156 : duzelt = 206
            Case 145 : duzelt = 207
            Case 218 : duzelt = 208
            Case 137 : duzelt = 209
            Case 7 : duzelt = 210
            Case 109 : duzelt = 211
            Case 58 : duzelt = 212
            Case 132 : duzelt = 213
            Case 2 : duzelt = 214
            Case 4 : duzelt = 215
            Case 98 : duzelt = 216
            Case 199 : duzelt = 217
            Case 32 : duzelt = 218
            Case 88 : duzelt = 219
            Case 106 : duzelt = 220
            Case 110 : duzelt = 221
            Case 226 : duzelt = 222
            Case 203 : duzelt = 223
            Case 67 : duzelt = 224
            Case 45 : duzelt = 225
            Case 166 : duzelt = 226
            Case 9 : duzelt = 227
            Case 23 : duzelt = 228
            Case 121 : duzelt = 229
            Case 175 : duzelt = 230
            Case 46 : duzelt = 231
            Case 41 : duzelt = 232
            Case 250 : duzelt = 233
            Case 99 : duzelt = 234
            Case 168 : duzelt = 235
            Case 180 : duzelt = 236
            Case 56 : duzelt = 237
            Case 36 : duzelt = 238
            Case 153 : duzelt = 239
            Case 54 : duzelt = 240
            Case 68 : duzelt = 241
            Case 165 : duzelt = 242
            Case 31 : duzelt = 243
            Case 159 : duzelt = 244
            Case 77 : duzelt = 245
            Case 154 : duzelt = 246
            Case 60 : duzelt = 247
            Case 103 : duzelt = 248
            Case 119 : duzelt = 249
            Case 155 : duzelt = 250
            Case 251 : duzelt = 251
            Case 72 : duzelt = 252
            Case 19 : duzelt = 253
            Case 220 : duzelt = 254
            Case 104 : duzelt = 255
        End Select
    End Function

    ''' <summary>
    ''' Shared form reference and settings read and set by code elsewhere; they start as Nothing and
    ''' False until assigned.
    ''' </summary>
    Public F As Form
    Public RAP_YOL As String
    Public demo_mod As Boolean

End Module
