' Lists the reports of one class in DGV1 and opens the chosen one in an FR_Goster viewer. Load
' filters TBL_FR_RAPOR by X_SINIF, so callers set it before showing the form. Button23 passes the
' selected a_id to FR_Show. FR_Show rebuilds the .frx file from a hex-encoded gzip column under
' the configured report folder, then opens the viewer.
Imports System.IO
Imports System.IO.Compression
Imports eyaz
Public Class Fr_rapor_Sec

    ''' <summary>
    ''' Each FR_Show call writes this value into a_deg1 of the report's a_sira = 1 row in
    ''' TBL_FR_RAPKR; it defaults to 0.
    ''' </summary>
    Public X_Tur As Int64 = 0
    Public X_Id As Int64 = 0
    Public X_SINIF As Int64 = 0

    Public Sub FR_Show(ByVal IDD As Int64)


        Dim TSQL As String = ""
        Dim X_SQL As String = ""
        Dim Tablo As New DataTable
        Dim DOSYA As String = ""
        Dim DA_TA As String = ""
        Dim TMPS As String = ""
        Dim BSQ() As Byte
        Dim SS As Int64 = 0
        Dim SAYAC As Int64 = 0
        Dim SAYAC1 As Int64 = 0
        Dim A_ip As String = ""
        Dim A_user As String = ""
        Dim a_passw As String = ""
        Dim a_dataname As String = ""
        Dim a_yolx As String = ""

        TSQL = ""
        TSQL = "SELECT a_ip, a_user, a_pas, a_dataname, a_rapyol"
        TSQL += " FROM tbl_psraserver"
        Tablo = SQL_TABLO(B_SQL, TSQL, "T", False, False, False)
        ' The first tbl_psraserver row supplies the report folder a_rapyol. A blank a_ip counts as
        ' no settings, so the method resets the cursor, warns and stops before touching any
        ' report.
        If Trim(eyaz.NULA(Tablo, 0, "a_ip")) <> "" Then
            A_ip = Trim(eyaz.NULA(Tablo, 0, "a_ip").ToString)
            A_user = Trim(eyaz.NULA(Tablo, 0, "a_user").ToString)
            a_passw = Trim(eyaz.NULA(Tablo, 0, "a_pas").ToString)
            a_dataname = Trim(eyaz.NULA(Tablo, 0, "a_dataname").ToString)
            a_yolx = Trim(eyaz.NULA(Tablo, 0, "a_rapyol").ToString)
            ' When KUL.PRM_Tipi equals this user type, a non-empty KUL.PRM_RaporIP replaces the
            ' stored IP.
            If KUL.PRM_Tipi = "Uzak İnternet (ADSL) Kullanıcısı" Then
                If KUL.PRM_RaporIP <> "" Then
                    A_ip = KUL.PRM_RaporIP
                End If
            End If
        Else
            FARE(Me, 0)
            SORU("Dikkat!!", "Rapor Tanımları Yapılmamış..!!", "T")
            Exit Sub
        End If
        TSQL = "UPDATE TBL_FR_RAPKR "
        TSQL += " SET a_deg1 = '" & X_Id & "'"
        TSQL += " WHERE a_id = " & IDD & " AND a_sira = 1"
        SQL_KOS(B_SQL, TSQL, False)


        TSQL = ""
        TSQL = "SELECT a_id, a_adi, a_g1_id, a_g2_id, a_fadi, a_file, a_sql"
        TSQL += " FROM TBL_FR_RAPOR"
        TSQL += " WHERE(a_id = " & IDD & ")"
        Tablo = SQL_TABLO(TSQL, "Tablo", False, False, False)
        If Tablo.Rows.Count = 0 Then
            MKUTU("Gösterilmek İstenilen Rapor Kaydı Bulunamıyor. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If

        ' a_sql is kept so it can be handed to the viewer as its query.
        DOSYA = eyaz.sifre_uret(8) & ".frx"
        X_SQL = eyaz.NULA(Tablo, 0, "a_sql")
        TMPS = eyaz.NULA(Tablo, 0, "a_file")

        'dosya olusturma
        SS = Len(TMPS)
        Try
            File.Delete(a_yolx & DOSYA)
        Catch ex As Exception
        End Try
        ' a_file holds two hex digits per byte, so SS/2 slots are needed. Eight characters give
        ' upper bound 3, which is four bytes; an empty column gives bound -1, which is an empty
        ' array.
        ReDim BSQ(SS / 2 - 1)
        SAYAC1 = 0
        For SAYAC = 1 To SS Step 2
            ' Each pair is parsed through Val with an &H prefix, so "FF" becomes 255.
            BSQ(SAYAC1) = Val("&H" & Mid(TMPS, SAYAC, 2))
            SAYAC1 += 1
        Next
        ' TMP.ZIP is removed first because WriteAllBytes below appends, which would leave old
        ' bytes ahead of the new ones.
        Try
            File.Delete(a_yolx & "TMP.ZIP")
        Catch ex As Exception
        End Try
        Try
            My.Computer.FileSystem.WriteAllBytes(a_yolx & "TMP.ZIP", BSQ, True)
        Catch ex As Exception
            SORU("Uyarı", ex.Message, "T")
            Exit Sub
        End Try

        ' The bytes are read back as a gzip stream and the text is written over the .frx file as
        ' UTF-8. Any failure warns and stops before the viewer opens.
        Try
            Using fileStream As New FileStream(a_yolx & "TMP.ZIP", FileMode.Open),
                  unzippingStream As New GZipStream(fileStream, CompressionMode.Decompress),
                  streamReader As New StreamReader(unzippingStream)
                My.Computer.FileSystem.WriteAllText(a_yolx & DOSYA, streamReader.ReadToEnd, False, System.Text.Encoding.UTF8)
            End Using
        Catch ex As Exception
            SORU("Uyarı", ex.Message, "T")
            Exit Sub
        End Try


        ' The viewer receives the id, file name and SQL and opens inside F_ANA. Three of its
        ' buttons are disabled only after Show.
        Dim FORM1 As New FR_Goster
        FORM1.R_ID = IDD
        FORM1.R_DOSYA = DOSYA
        FORM1.R_TUR = "SQL"
        FORM1.R_SQL = X_SQL
        FORM1.MdiParent = F_ANA
        FORM1.Show()
        FORM1.Button3.Enabled = False
        FORM1.Button5.Enabled = False
        FORM1.Button6.Enabled = False

    End Sub

    Private Sub Fr_rapor_Sec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TSQL As String = ""
        Dim TABLO As New DataTable
        Dim fnt As New Font("Arial", 8, FontStyle.Bold)
        Dim BAK1 As New eyaz.IZGARA2

        BAK1.Kolon_Ekle(DGV1, "T", 0, "Rapor Id", "a_id", 0, 10, "", "", 0, False, False, Color.WhiteSmoke, Color.Blue, DataGridViewColumnSortMode.Automatic, fnt)
        BAK1.Kolon_Ekle(DGV1, "T", 1, "Rapor Adı", "a_adi", 400, 20, "", "", 0, True, True, Color.WhiteSmoke, Color.DarkBlue, DataGridViewColumnSortMode.Automatic, fnt)

        TSQL = "SELECT a_id, a_adi"
        TSQL += " FROM TBL_FR_RAPOR"
        TSQL += " WHERE a_sinif = " & X_SINIF & ""
        TABLO = eyaz.SQL_TABLO(TSQL, "T", False, False, False)
        DGV1.DataSource = TABLO
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Dispose()
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim X_Id As Int64 = 0

        Try
            ' CurrentCell is Nothing when the grid is empty; that exception and a zero id both end
            ' the click. This local X_Id is separate from the field that FR_Show writes.
            X_Id = eyaz.NULN(DGV1, DGV1.CurrentCell.RowIndex, "a_id")
        Catch ex As Exception
            X_Id = 0
        End Try
        If X_Id = 0 Then
            Exit Sub
        End If
        FR_Show(X_Id)
        Me.Dispose()
    End Sub
End Class
