' Edits database connection strings kept in dbcon.ini, where each connection is a pair of lines
' (name, then content) passed through Kripto. Dosya_oku fills DGV1 from the file. Selecting a DGV1
' row runs Parcala, which splits the content on ";" into property/value rows in DGV2, masks
' Password and keeps its real value in Sifre. Button1 runs Uygula to rebuild the string from DGV2
' into the current DGV1 row, rewrites the whole file, reloads it and selects the row again. SIL is
' raised only during a delete to skip both parsing and rebuilding, and reading and writing share
' file number 1.
Imports eyaz.eyazdll4

Public Class A_BAGLANTI
    ''' <summary>
    ''' Real password of the connection shown in DGV2, since the grid only shows the mask; set by
    ''' Parcala, Button3 and by Uygula when a new password is typed.
    ''' </summary>
    Public Sifre As String = ""
    ''' <summary>
    ''' True only inside Button5_Click; Uygula then skips validation and rebuilding, and
    ''' DGV1_CurrentCellChanged skips Parcala.
    ''' </summary>
    Public SIL As Boolean = False
    ''' <summary>
    ''' Returns False and focuses the offending control on an empty name or a new password
    ''' containing "*". Otherwise it returns True after two passes: the first stores any newly typed
    ''' password in Sifre, the second restores Sifre into masked cells and joins "property=value;"
    ''' pairs. Example: rows (User ID, sa) and (Password, **********) with Sifre "x" give "User
    ''' ID=sa;Password=x".
    ''' </summary>
    Function Uygula() As Boolean
        Dim S As Integer
        Dim BN, Sayac, Kodt As String
        S = 0
        BN = ""
        Kodt = ""
        Sayac = ""
        If SIL = False Then
            If TextBox1.Text = "" Then
                MKUTU("Bağlantı Adı boş olamaz.", "T", "Uyarı")
                Uygula = False
                TextBox1.Focus()
                Exit Function
            End If

            For S = 0 To DGV2.Rows.Count - 1
                Kodt = DGV2("a_ozellik", S).Value
                If Kodt = "Password" Then
                    Sayac = DGV2("a_deger", S).Value
                    ' The mask means the password was left unchanged, so a new value must not
                    ' contain "*" or it could be mistaken for the mask.
                    If Sayac <> "**********" Then
                        If InStr(Sayac, "*") > 0 Then
                            MKUTU("Şifre İçinde * (Yıldız) karekteri olmamalıdır.", "T", "Uyarı")
                            DGV1.Focus()
                            Uygula = False
                            Exit Function
                        Else
                            Sifre = Sayac
                        End If
                    End If
                End If
            Next
            For S = 0 To DGV2.Rows.Count - 1
                Kodt = DGV2("a_ozellik", S).Value
                ' Rows with an empty property, such as those Parcala makes from empty segments,
                ' are dropped from the rebuilt string.
                If Kodt <> "" Then
                    If Kodt = "Password" Then
                        Sayac = DGV2("a_deger", S).Value
                        If Sayac = "**********" Then
                            ' The real password goes back into the grid cell. It is masked again
                            ' only when Parcala runs on the saved row.
                            DGV2("a_deger", S).Value = Sifre
                        End If
                    End If
                    BN = BN & DGV2("a_ozellik", S).Value & "=" & DGV2("a_deger", S).Value & ";"
                End If

            Next
            If Len(BN) > 1 Then BN = Mid(BN, 1, Len(BN) - 1)  '= sona gelen ; kaldýrýlýyor.,,
            ' Writes into the selected row of DGV1, or into row 0 when no cell is current.
            If DGV1.RowCount > 0 Then
                S = If(DGV1.CurrentCell Is Nothing, 0, DGV1.CurrentCell.RowIndex)
                DGV1("a_kod", S).Value = TextBox1.Text
                DGV1("a_adi", S).Value = BN
            End If
        End If
        Uygula = True
    End Function


    ''' <summary>
    ''' Clears DGV2 and splits the a_adi text of row Sira on ";". Each segment is trimmed and cut at
    ''' its first "=", so a value may itself contain "=". A segment without "=" becomes a property
    ''' with an empty value. Example: "A=1=2;B" gives (A, 1=2) and (B, "").
    ''' </summary>
    Sub Parcala(ByVal Sira As Integer)
        Dim BN, BZ, Sayac, Deger As String
        Dim S, BD As Integer

        S = 0
        BN = ""
        Sayac = ""
        Deger = ""
        BD = 0

        DGV2.RowCount = 0
        BN = DGV1("a_adi", Sira).Value
        BZ = ""
        For S = 1 To Len(BN)
            If Mid(BN, S, 1) <> ";" Then
                BZ = BZ & Mid(BN, S, 1)
            Else
                BZ = Trim(BZ)
                BD = InStr(BZ, "=")
                If BD > 0 Then
                    Sayac = Mid(BZ, 1, BD - 1)
                    Deger = Mid(BZ, BD + 1, Len(BZ))
                    If Sayac = "Password" Then
                        Sifre = Deger
                        Deger = "**********"
                    End If
                    DGV2.Rows.Add(Sayac, Deger)
                Else
                    ' An empty segment between two ";" also lands here and adds a blank row.
                    DGV2.Rows.Add(BZ, "")
                End If
                BZ = ""
            End If
        Next
        ' The last segment has no trailing ";" and is handled after the loop. Unlike inside the
        ' loop, an empty one is skipped here.
        BZ = Trim(BZ)
        If BZ <> "" Then
            BD = InStr(BZ, "=")
            If BD > 0 Then
                Sayac = Mid(BZ, 1, BD - 1)
                Deger = Mid(BZ, BD + 1, Len(BZ))
                If Sayac = "Password" Then
                    Sifre = Deger
                    Deger = "**********"
                End If
                DGV2.Rows.Add(Sayac, Deger)
            Else
                DGV2.Rows.Add(BZ, "")
            End If
            BZ = ""
        End If
        TextBox1.Text = DGV1("a_kod", Sira).Value

    End Sub
    ''' <summary>
    ''' Leaves DGV1 empty if dbcon.ini cannot be opened. Each name line is read with the content
    ''' line after it, both passed through Kripto with 0 and trimmed. A pair whose reading throws is
    ''' skipped, and it is not counted.
    ''' </summary>
    Sub Dosya_oku()
        Dim Ad, Icerik, Onek As String
        Dim say As Int64
        DGV1.RowCount = 0
        Try
            FileOpen(1, "dbcon.ini", OpenMode.Input)
        Catch ex As Exception
            Exit Sub
        End Try
        While EOF(1) = False
            Try
                Ad = LineInput(1)
                Ad = Kripto(Ad, 0)
                Ad = Trim(Ad)
                Icerik = LineInput(1)
                Icerik = Kripto(Icerik, 0)
                Icerik = Trim(Icerik)
                ' say rises only after both lines are read, so the numbers in a_sira count only
                ' the pairs that were loaded.
                say += 1
                ' Str adds a leading space, so say=1 gives "A01", say=10 gives "A10" and say=100
                ' gives "A100".
                Onek = "A" + New String("0", Math.Max(0, 3 - (Len(Str(say)))))
                DGV1.Rows.Add(Onek & say, Ad, Icerik)
            Catch ex As Exception
            End Try
        End While
        FileClose(1)

    End Sub

    ''' <summary>
    ''' The grid columns must exist before Dosya_oku adds rows by column name.
    ''' </summary>
    Private Sub A_BAGLANTI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim IZ As New IZGARA2, FENT As New Font("Arial", 9, FontStyle.Bold)
        Dim d As IZGARA2, FENT4 As Font
        IZ.Kolon_Ekle(DGV1, "T", 0, "Sıra", "a_sira", 60, 50, "", "", 0, False, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FENT)
        IZ.Kolon_Ekle(DGV1, "T", 1, "Bağlantı Adı", "a_kod", 200, 512, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FENT)
        IZ.Kolon_Ekle(DGV1, "T", 2, "Bağlantı İçeriği", "a_adi", 200, 512, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FENT)

        d = New IZGARA2
        FENT4 = New Font("Arial", 8, FontStyle.Regular)
        d.Kolon_Ekle(DGV2, "T", 0, "Özellik", "a_ozellik", 240, 512, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FENT4)
        d.Kolon_Ekle(DGV2, "T", 1, "Değeri", "a_deger", 150, 512, "", "", 0, False, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FENT)

        Dosya_oku()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes the form without saving.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a row holding a default SQL Server OLE DB connection string. Sifre is preset to the
    ''' password in that string so the masked cell can be resolved by Uygula.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Sayac As Int64 = 0, BN As String = "", SIRA As Integer = 0
        DGV1.RowCount = DGV1.RowCount + 1
        BN = ""
        BN = BN & "Auto Translate=True;"
        BN = BN & "User ID=sa;"
        BN = BN & "Tag with column collation when possible=False;"
        BN = BN & "Data Source=.;"
        BN = BN & "Password=sa;"
        BN = BN & "Initial Catalog=eyaz;"
        BN = BN & "Use Procedure for Prepare=1;"
        BN = BN & "Provider=""SQLOLEDB.1"";"
        BN = BN & "Persist Security Info=True;"
        BN = BN & "Workstation ID=127.0.0.1;"
        BN = BN & "Use Encryption for Data=False;"
        BN = BN & "Packet Size=4096;"
        Sifre = "sa"
        ' This stores a plain number, unlike the "A01" form from Dosya_oku. The row is renumbered
        ' after the next save and reload.
        DGV1("a_sira", DGV1.RowCount - 1).Value = DGV1.RowCount
        DGV1("a_kod", DGV1.RowCount - 1).Value = "[Yeni SQL Bağlantısı " & DGV1.RowCount & "]"
        DGV1("a_adi", DGV1.RowCount - 1).Value = BN
        TextBox1.Text = "[Yeni SQL Bağlantısı " & DGV1.RowCount & "]"
        Try
            ' Setting CurrentCell also raises CurrentCellChanged, which parses the row. The
            ' explicit Parcala call then parses it a second time.
            DGV1.CurrentCell = DGV1("a_kod", DGV1.RowCount - 1)
            SIRA = DGV1.RowCount - 1
            Parcala(SIRA)
        Catch ex As Exception
        End Try
        TextBox1.Text = "[Yeni SQL Bağlantısı " & DGV1.RowCount & "]"
    End Sub

    ''' <summary>
    ''' Blanks the row's name and content rather than removing the row. Button1 writes only rows
    ''' with both fields filled, so the connection disappears from the file and from the reload.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If DGV1.CurrentCell Is Nothing OrElse DGV1.CurrentCell.RowIndex < 0 Then
            MKUTU("Silinmek istenilen kayıt seçilmemiş", "T", "Uyarı")
            DGV1.Focus()
            Exit Sub
        End If
        If MKUTU(DGV1("a_kod", DGV1.CurrentCell.RowIndex).Value & " kaydı silinsin mi ?", "HE", "Uyarı") = XL_Hayir Then
            DGV1.Focus()
            Exit Sub
        End If
        SIL = True
        TextBox1.Text = ""
        DGV1("a_kod", DGV1.CurrentCell.RowIndex).Value = ""
        DGV1("a_adi", DGV1.CurrentCell.RowIndex).Value = ""
        DGV2.RowCount = 0
        Button1.PerformClick()
        DGV1.Focus()
        SIL = False
    End Sub

    ''' <summary>
    ''' The row index is read before Uygula, falling back to 0 when no cell is current. Rows with an
    ''' empty name or content are not written and cause a beep.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim POS As Integer = 0
        Dim SIRA As Integer
        Dim a, B As String
        a = ""
        B = ""
        SIRA = 0
        Try
            SIRA = DGV1.CurrentCell.RowIndex
        Catch ex As Exception
            SIRA = 0
        End Try
        If Uygula() = False Then Exit Sub

        ' Output mode recreates dbcon.ini, so every row must be written out again on each save.
        FileOpen(1, "dbcon.ini", OpenMode.Output)
        For POS = 0 To DGV1.RowCount - 1
            a = DGV1("a_kod", POS).Value
            B = DGV1("a_adi", POS).Value
            If a <> "" And B <> "" Then
                PrintLine(1, Kripto(a, 1))
                PrintLine(1, Kripto(B, 1))
            Else
                Beep()
            End If
        Next
        FileClose(1)
        ' The reload renumbers the rows. The same index is selected again, or row 0 if that index
        ' no longer exists and any row is left.
        Dosya_oku()
        Try
            DGV1.CurrentCell = DGV1("a_kod", SIRA)
            Parcala(SIRA)
        Catch ex As Exception
            If DGV1.RowCount > 0 Then
                DGV1.CurrentCell = DGV1("a_kod", 0)
                Parcala(0)
            End If
        End Try

        MKUTU("Kayıt Tamamlandı.", "T", "Bilgi")
        ' Clears the name that Parcala just filled in.
        TextBox1.Text = ""
        TextBox1.Focus()
    End Sub

    Private Sub DGV1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV1.CellContentClick
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed, for example when CurrentCell is Nothing after the grid is cleared.
    ''' </summary>
    Private Sub DGV1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV1.CurrentCellChanged
        Try
            If SIL = False Then
                Parcala(DGV1.CurrentCell.RowIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
