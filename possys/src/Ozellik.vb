' Lets a user with form design rights restyle the controls of another form F at runtime, and
' stores each change per user in tbl_ozellikler. Load collects F's named controls up to five
' nesting levels into OX and lists their names in ComboBox1. Picking a name copies that control's
' properties into an oz1 object shown in PropertyGrid1. Editing a value in the grid writes the oz1
' values back onto the matching control and then calls KAYIT, which replaces the stored row. F
' must be assigned before this window loads, since Load reads its name and controls.
Imports eyaz.eyazdll4
Public Class Ozellik
    ''' <summary>
    ''' The form being edited. If callers do not assign it before showing this window, the empty
    ''' default Form is used and no controls are listed.
    ''' </summary>
    Public F As New Form
    ''' <summary>
    ''' Holds the controls found during Load, in the same order as the names in ComboBox1. Lookups
    ''' elsewhere match by Name and stop at the first hit, so with duplicate names only the earliest
    ''' control is edited.
    ''' </summary>
    Public OX As New ArrayList
    ''' <summary>
    ''' Set by KAYIT when the insert throws or reports failure. Button1_Click reads it to decide
    ''' whether to show the success message.
    ''' </summary>
    Private KAYIT_HATA As Boolean = False

    Public Sub KAYIT()
        Dim K As Integer = 0
        Dim SQL As String = ""
        Dim FN As String = ""
        Dim H As oz1 = PropertyGrid1.SelectedObject
        KAYIT_HATA = False
        ' When the grid holds nothing, H is Nothing and reading H.Adi throws. The Catch then gives
        ' the same warning as an empty name.
        Try
            If H.Adi = "" Then
                SORU("Uyarı", "Kaydedilecek Nesne Seçilmemiş.", "T")
                Exit Sub
            End If
        Catch ex As Exception


            SORU("Uyarı", "Kaydedilecek Nesne Seçilmemiş.", "T")
            Exit Sub
        End Try


        ' Delete then insert keeps one row per user, form and control. If the insert fails, the
        ' old row is written back and the error is shown.
        Dim ESKI As DataTable = SQL_TABLO_P("SELECT * FROM tbl_ozellikler WHERE a_proje = 'T-SET' AND a_userid = @p0 AND a_fadi = @p1 AND a_Name = @p2", Val(KUL.KOD), F.Name, H.Adi)
        SQL = "DELETE "
        SQL &= " FROM tbl_ozellikler"
        SQL &= " WHERE "
        SQL &= " a_proje = 'T-SET' AND  "
        SQL &= " a_userid = " & Val(KUL.KOD) & " AND  "
        SQL &= " a_fadi = '" & Replace(F.Name, "'", "''") & "' AND "
        SQL &= " a_Name = '" & Replace(H.Adi, "'", "''") & "' "
        SQL_KOS(SQL, False)


        FN = ""
        ' The font is saved as semicolon-separated pairs. For example, a bold 9-point font gives
        ' Name=...;Size=9;Italic=False;Bold=True;Underline=False;Strikeout=False.
        FN = "Name=" & H.YaziFontu.Name
        FN &= ";Size=" & H.YaziFontu.Size
        FN &= ";Italic=" & H.YaziFontu.Italic
        FN &= ";Bold=" & H.YaziFontu.Bold
        FN &= ";Underline=" & H.YaziFontu.Underline
        FN &= ";Strikeout=" & H.YaziFontu.Strikeout

        Try


            SQL = "INSERT INTO tbl_ozellikler (a_proje, a_userid, a_fadi, a_Name, a_Enabled, a_Visible, a_BackColor, a_Font, a_ForeColor, a_Text, a_TextAlign, a_Location, a_Size )"
            SQL &= " VALUES "
            SQL &= " ("
            SQL &= " 'T-SET', "
            SQL &= " " & Val(KUL.KOD) & ", "
            SQL &= " '" & Replace(F.Name, "'", "''") & "', "
            SQL &= " '" & Replace(H.Adi, "'", "''") & "', "
            ' Booleans, colors, points and sizes are saved as their ToString text. For example,
            ' Color.Red becomes Color [Red] and a Point becomes {X=10,Y=20}.
            SQL &= " '" & H.Gecerli.ToString & "', "
            SQL &= " '" & H.Gorunur.ToString & "', "
            SQL &= " '" & H.ZeminRengi.ToString & "', "
            SQL &= " '" & Replace(FN, "'", "''") & "', "
            SQL &= " '" & H.YaziRengi.ToString & "', "
            SQL &= " '" & Replace(H.Yazi, "'", "''") & "', "
            ' Val saves the alignment as its numeric enum value rather than its name.
            SQL &= " '" & Val(H.YaziHiza) & "', "
            SQL &= " '" & H.Yeri.ToString & "', "
            SQL &= " '" & H.Ebat.ToString & "' "
            SQL &= " )"
            ' A False return from SQL_KOS counts as a failed save, the same as an exception.
            KAYIT_HATA = Not SQL_KOS(SQL, True)

        Catch ex As Exception
            KAYIT_HATA = True
            SORU("Uyarı", "Kayıt yapılamadı: " & ex.Message, "T")
        End Try
        ' On failure, each row read into ESKI is inserted again with its saved values. If ESKI was
        ' empty, nothing is restored and the control is left with no saved row.
        If KAYIT_HATA Then
            For Each R As DataRow In ESKI.Rows
                SQL_KOS_P("INSERT INTO tbl_ozellikler (a_proje, a_userid, a_fadi, a_Name, a_Enabled, a_Visible, a_BackColor, a_Font, a_ForeColor, a_Text, a_TextAlign, a_Location, a_Size) VALUES ('T-SET', @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", False,
                          Val(KUL.KOD), R("a_fadi"), R("a_Name"), R("a_Enabled"), R("a_Visible"), R("a_BackColor"), R("a_Font"), R("a_ForeColor"), R("a_Text"), R("a_TextAlign"), R("a_Location"), R("a_Size"))
            Next
        End If

    End Sub
    Private Sub Ozellik_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    Private Sub Ozellik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim K As Integer = 0
        Dim SQL As String = ""
        Dim DT As New DataTable

        Text = "Program Özellikleri ( " & F.Name & " )"
        ComboBox1.Items.Clear()


        SQL = ""
        SQL = "SELECT a_id,  a_frmdiz"
        SQL &= " FROM tbl_user"
        SQL &= " WHERE a_id = " & Val(KUL.KOD) & ""
        ' Permission comes from the current user's a_frmdiz column. Any value other than Evet
        ' disables the editing controls and exits before OX is filled, so the combo stays empty.
        DT = SQL_TABLO(SQL, "T", False, False, False)
        If NULA(DT, 0, "a_frmdiz") <> "Evet" Then
            SORU("Uyarı", "Kullanıcı olarak form tasarımı yetkiniz yok.", "T")
            ComboBox1.Enabled = False
            PropertyGrid1.Enabled = False
            Button1.Enabled = False
            Button3.Enabled = False
            Exit Sub
        End If

        ' Walks five levels, from F's direct children down to their great-great-grandchildren;
        ' deeper controls are not listed. A control with a blank name is skipped together with
        ' everything inside it.
        Dim G0, G1, G2, G3, G4 As Object
        For Each G0 In F.Controls
            If Trim(G0.NAME) <> "" Then
                ComboBox1.Items.Add(G0.NAME)
                OX.Add(G0)
                For Each G1 In G0.Controls
                    If Trim(G1.NAME) <> "" Then
                        ComboBox1.Items.Add(G1.NAME)
                        OX.Add(G1)
                        For Each G2 In G1.Controls
                            If Trim(G2.NAME) <> "" Then
                                ComboBox1.Items.Add(G2.NAME)
                                OX.Add(G2)
                                For Each G3 In G2.Controls
                                    If Trim(G3.NAME) <> "" Then
                                        ComboBox1.Items.Add(G3.NAME)
                                        OX.Add(G3)
                                        For Each G4 In G3.Controls
                                            If Trim(G4.NAME) <> "" Then
                                                ComboBox1.Items.Add(G4.NAME)
                                                OX.Add(G4)

                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
        Me.Location = New Point(0, 0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Repeats KAYIT's selection check. Without it, KAYIT would exit early with KAYIT_HATA
        ' still False, and the success message would appear even though nothing was saved.
        Try
            Dim H As oz1 = PropertyGrid1.SelectedObject
            If H.Adi = "" Then
                SORU("Uyarı", "Kaydedilecek Nesne Seçilmemiş.", "T")
                Exit Sub
            End If
        Catch ex As Exception


            SORU("Uyarı", "Kaydedilecek Nesne Seçilmemiş.", "T")
            Exit Sub
        End Try


        KAYIT()
        If Not KAYIT_HATA Then SORU("Bilgi", "Kayıt Tamamlandı", "T")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes and releases this window only; the edited form F keeps its changes.
        Dispose()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim K As Integer = 0
        ' Builds a fresh oz1 from the first control in OX whose name equals the chosen text, then
        ' shows it in the grid.
        Dim H As New oz1
        For K = 0 To OX.Count - 1
            If OX(K).NAME = ComboBox1.Text Then
                H.Adi = OX(K).Name
                H.Gecerli = OX(K).Enabled
                H.Gorunur = OX(K).Visible
                H.ZeminRengi = OX(K).BackColor
                H.YaziFontu = OX(K).font
                H.YaziRengi = OX(K).ForeColor
                H.Yazi = OX(K).Text
                ' Controls without a TextAlign property throw under late binding. The error is
                ' ignored, and YaziHiza keeps the value the new oz1 started with.
                Try
                    H.YaziHiza = OX(K).TextAlign


                Catch ex As Exception

                End Try

                H.Yeri = OX(K).Location
                H.Ebat = OX(K).Size
                PropertyGrid1.SelectedObject = H
                Exit For
            End If
        Next
    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        Dim SQL As String = ""
        Dim K As Integer = 0
        Dim H As oz1 = PropertyGrid1.SelectedObject

        ' Copies every grid value to the control, not just the one that changed, and then saves
        ' immediately. Each edit in the grid therefore costs one delete-and-insert.
        For K = 0 To OX.Count - 1
            If OX(K).NAME = H.Adi Then
                OX(K).Enabled = H.Gecerli
                OX(K).Visible = H.Gorunur
                OX(K).BackColor = H.ZeminRengi
                OX(K).font = H.YaziFontu
                OX(K).ForeColor = H.YaziRengi
                OX(K).Text = H.Yazi
                Try
                    OX(K).TextAlign = H.YaziHiza


                Catch ex As Exception

                End Try
                OX(K).Location = H.Yeri
                OX(K).Size = H.Ebat
                ' KAYIT runs here without a success message, but its own warning still appears if
                ' the insert throws.
                KAYIT()
                Exit For
            End If
        Next


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim SQL As String = ""
        ' Reset only deletes this user's saved rows for F. The open form keeps its current look,
        ' which is why the message tells the user to close and reopen it.
        If SORU("Uyarı", "Formu ilk haline almak istiyor musunuz?", "HE") = XL_Hayir Then
            PropertyGrid1.Focus()
            Exit Sub
        End If

        SQL = "DELETE "
        SQL &= " FROM tbl_ozellikler"
        SQL &= " WHERE "
        SQL &= " a_proje = 'T-SET' AND  "
        SQL &= " a_userid = " & Val(KUL.KOD) & " AND  "
        SQL &= " a_fadi = '" & Replace(F.Name, "'", "''") & "' "
        SQL_KOS(SQL, False)

        SORU("Bilgi", "Formu ilk haline alındı. Kapatıp Tekrar Açınız.", "T")
        PropertyGrid1.Focus()
    End Sub

    Private Sub PropertyGrid1_Click(sender As Object, e As EventArgs) Handles PropertyGrid1.Click

    End Sub
End Class
