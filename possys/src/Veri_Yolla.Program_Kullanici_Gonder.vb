' Builds the text files that devices listed in Gonder_Tanim pick up, and fills the form's lookup
' boxes. Button8 dispatches on ComboBox5 to Program_Gonder or Kullanici_Gonder. Both act only on
' Gonder_Tanim rows whose a_chztur is 300. For those rows Program_Gonder writes a single flag line
' to the a_cklas path. Kullanici_Gonder writes fixed-width records for active personnel into
' KASIYER.DAT in the a_vklas folder, then writes its own flag line to a_cklas. Every file write
' goes through VB file number 1, so each file must be closed before the next one is opened.
Imports eyaz.eyazdll4

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Dispatch matches the exact caption text, Turkish letters included, so a renamed
        ' ComboBox5 item no longer triggers its sender.
        Select Case ComboBox5.Text
            Case "Program Dosyası"
                Program_Gonder()
            Case "Fiş Tasarımı"
            Case "Kullanıcı Bilgileri"
                Kullanici_Gonder()
            Case "Mesaj Dosyası"
            Case "KDV Kısım Bilgisi"
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub DGV1_DoubleClick(sender As Object, e As EventArgs) Handles DGV1.DoubleClick
        ' Double-clicking the grid runs Button5's handler, so both share the same behaviour.
        Button5.PerformClick()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' ShowDialog blocks until the picker closes. An empty KOD is treated as no selection, and
        ' the dialog's fields must be read before Dispose.
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox1.Text = FRM5.KOD
        FRM5.Dispose()
        TextBox1.Focus()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox2.Text = FRM5.KOD
        FRM5.Dispose()
        TextBox2.Focus()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        ' Selection is still detected through KOD even though BARKOD is the value copied.
        If FRM5.KOD <> "" Then TextBox3.Text = FRM5.BARKOD
        FRM5.Dispose()
        TextBox3.Focus()
    End Sub


    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox4.Text = FRM5.BARKOD
        FRM5.Dispose()
        TextBox4.Focus()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox5.Text = FRM5.ADI
        FRM5.Dispose()
        TextBox5.Focus()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim FRM5 As STOK_Y = New STOK_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox6.Text = FRM5.ADI
        FRM5.Dispose()
        TextBox6.Focus()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim FRM5 As CARI_Y = New CARI_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox7.Text = FRM5.KOD
        FRM5.Dispose()
        TextBox7.Focus()
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim FRM5 As CARI_Y = New CARI_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox8.Text = FRM5.KOD
        FRM5.Dispose()
        TextBox8.Focus()
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim FRM5 As CARI_Y = New CARI_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox9.Text = FRM5.ADI
        FRM5.Dispose()
        TextBox9.Focus()
    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim FRM5 As CARI_Y = New CARI_Y
        FRM5.ShowDialog()
        If FRM5.KOD <> "" Then TextBox10.Text = FRM5.ADI
        FRM5.Dispose()
        TextBox10.Focus()
    End Sub

    Public Sub Program_Gonder()

        Dim i As Integer = 0
        Dim tur As String = "0"

        ' With no device rows there is nothing to write, so the user is warned and focus goes back
        ' to TextBox1.
        If Gonder_Tanim.Rows.Count = 0 Then
            MKUTU("Lütfen Verileri Göndereceğiniz Cihazları Seçiniz.", "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If

        For i = 0 To Gonder_Tanim.Rows.Count - 1
            Select Case NULN(Gonder_Tanim, i, "a_chztur")
                Case 300
                Case 301
                Case 302
                Case 303
                Case 304
            End Select
        Next

        For i = 0 To Gonder_Tanim.Rows.Count - 1
            Select Case NULN(Gonder_Tanim, i, "a_chztur")
                Case 300
                    tur = "1"
                    Try
                        ' a_cklas holds a full file path, not a folder. Output mode overwrites any
                        ' earlier contents.
                        FileOpen(1, NULA(Gonder_Tanim, i, "a_cklas"), OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)
                        ' With tur set to "1" the written line begins "1141", followed by zeros.
                        PrintLine(1, "114" + tur + "000000000000000000000000000000")
                        FileClose(1)
                    Catch ex As Exception
                        ' Label1 keeps only the most recent error, and the loop goes on to the
                        ' next device.
                        Label1.Text = ex.Message
                    End Try
                Case 301
                Case 302
                Case 303
                Case 304
            End Select
        Next
        MsgBox("Program Dosyası Gönderildi.")
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Dim TRC As String = ""
        Dim A_TABLE As DataTable = New DataTable
        Dim I As Integer = 0
        Dim YeniKod As String = ""

        TRC = ""


        ' Only stock rows whose a_bartip is 'TERAZİ' are rewritten.
        TRC = "SELECT  a_id, a_kod, a_adi, a_okod, a_barkod, a_tplu, a_ykasa, a_bartip"
        TRC += " FROM " & KUL.tfrm & "stok"
        TRC += " WHERE (a_bartip = N'TERAZİ')"
        A_TABLE = SQL_TABLO(TRC, "T", False, False, False)

        For I = 0 To A_TABLE.Rows.Count - 1
            YeniKod = NULA(A_TABLE, I, "a_kod")
            ' Drops the first two characters, for example "27123" becomes "123". Codes shorter
            ' than three characters become empty. Running the button again strips two more
            ' characters each time.
            YeniKod = Mid(YeniKod, 3, Len(YeniKod))
            TRC = "UPDATE "
            TRC += " " & KUL.tfrm & "stok "
            TRC += " SET "
            ' The shortened code goes into both a_kod and a_barkod, with single quotes doubled so
            ' the SQL literal stays intact.
            TRC += " a_kod    = '" & Replace(YeniKod, "'", "''") & "' ,"
            TRC += " a_barkod = '" & Replace(YeniKod, "'", "''") & "' "
            TRC += " WHERE a_id = " & NULN(A_TABLE, I, "a_id") & ""
            SQL_KOS(TRC, False)
        Next
        MessageBox.Show("Bitti")
    End Sub

    Private Sub Kullanici_Gonder()


        Dim TRC As String = ""
        Dim A_TABLE As DataTable = New DataTable
        Dim I As Integer = 0
        Dim tur As String = ""
        Dim SiraAlan As String = ""
        Dim Cikti As String = ""
        Dim KodAlan As String = ""
        Dim AdAlan As String = ""

        ' Same guard as Program_Gonder: with no target devices, no personnel query is run.
        If Gonder_Tanim.Rows.Count = 0 Then
            MKUTU("Lütfen Verileri Göndereceğiniz Cihazları Seçiniz.", "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If


        Cikti = ""
        TRC = ""

        TRC = "SELECT  a_kod, a_adi, a_sirano"
        TRC += " FROM " & KUL.tfrm & "personel"
        TRC += " WHERE (a_statu = N'Aktif')"
        A_TABLE = SQL_TABLO(TRC, "T", False, False, False)

        For I = 0 To A_TABLE.Rows.Count - 1
            If Len(NULA(A_TABLE, I, "a_kod")) < 4 Then
                ' KodAlan is always "1" plus exactly four characters. For example "27" becomes
                ' "10027", and "123456" is cut to "11234".
                KodAlan = "1" & New String("0"c, 4 - Len(NULA(A_TABLE, I, "a_kod"))) & NULA(A_TABLE, I, "a_kod")
            Else
                KodAlan = "1" & Mid(NULA(A_TABLE, I, "a_kod"), 1, 4)
            End If
            AdAlan = Yasla(NULA(A_TABLE, I, "a_adi"), 20, "SOL")

            ' The sequence number is zero-padded or cut to six characters and then ends in "Z".
            ' For example "45" becomes "000045Z".
            If Len(NULA(A_TABLE, I, "a_sirano")) < 6 Then
                SiraAlan = New String("0"c, 6 - Len(NULA(A_TABLE, I, "a_sirano"))) & NULA(A_TABLE, I, "a_sirano") & "Z"
            Else
                SiraAlan = Mid(NULA(A_TABLE, I, "a_sirano"), 1, 6) & "Z"
            End If
            ' Each record is KodAlan, then AdAlan, then SiraAlan, ending in CRLF. PrintLine later
            ' adds one more line end after the last record.
            Cikti = Cikti & KodAlan & AdAlan & SiraAlan & vbCrLf
        Next
        Cikti = TURK(Cikti, 1)
        '*** GÖNDERMELER TBLSİNDEN BAYİ BİLGİLERİ KULLANILIR.
        '******************TERAZİ PERSONELİ GÖNDERİYOR
        For I = 0 To Gonder_Tanim.Rows.Count - 1
            ' The whole built text goes unchanged to every type-300 device.
            Select Case NULN(Gonder_Tanim, I, "a_chztur")
                Case 300
                    ' a_vklas is joined to the file name directly, so it must already end with a
                    ' path separator. Output mode replaces any earlier file. A folder that can't
                    ' be written shows its error in Label1, as the flag files below do.
                    Try
                        FileOpen(1, NULA(Gonder_Tanim, I, "a_vklas") & "KASIYER.DAT", OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)
                        PrintLine(1, Cikti)
                    Catch ex As Exception
                        Label1.Text = ex.Message
                    Finally
                        ' Closing in Finally frees file number 1 even after a failed write, so the
                        ' next device and the flag loop can reuse it.
                        FileClose(1)
                    End Try
            End Select
        Next
        '******************CASH GÖNDERİYOR MUAVİN BTCH SERVİS ÇİZİGİDE
        For I = 0 To Gonder_Tanim.Rows.Count - 1
            Select Case NULN(Gonder_Tanim, I, "a_chztur")
                Case 300
                    tur = "1"
                    Try
                        FileOpen(1, NULA(Gonder_Tanim, I, "a_cklas"), OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)
                        ' This flag line begins "109" rather than the "114" header written by
                        ' Program_Gonder.
                        PrintLine(1, "1090000000000000000000000000000000")
                        FileClose(1)
                    Catch ex As Exception
                        Label1.Text = ex.Message
                    End Try
            End Select
        Next
        MKUTU("Kasiyer Bilgileri Oluşturuldu", "T", "Bilgi")
    End Sub

End Class
