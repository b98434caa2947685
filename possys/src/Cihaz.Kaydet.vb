' Saves, deletes and prepares device records in the sys_cihaz table, along with each device's rows
' in sys_kdvkisim. The form's mode lives on the L_KKON label. Its text picks insert or update, and
' its Tag holds the id of the record being edited. Button14 puts the form into new-record mode,
' and a successful insert switches it to the saved record so later saves update that row. After
' the main row is written or deleted, the device's sys_kdvkisim rows are cleared and, on save,
' rebuilt from TGrid1. Button5 wraps the query typed in V_SQL in a view definition and passes it
' to a report builder.
Imports eyaz.eyazdll4
Partial Public Class Cihaz
    Inherits Form

    ''' <summary>
    ''' Validates the form, then inserts or updates the device row depending on L_KKON.Text. On
    ''' success it replaces the device's sys_kdvkisim rows with the filled rows of TGrid1. Each
    ''' failed check shows a warning, focuses the control at fault and returns before any SQL runs,
    ''' so the first missing field in this order is the one reported.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim SORGUSTR As String = ""
        Dim DT As New DataTable
        Dim CLM As Integer = 0
        Dim yenikayıtid As Int64 = 0
        '-----------------------------------------------------------------------------------------
        If TextBox1.Text = "" Then
            ' Code and name are free text, so only an empty string is rejected; a single space
            ' passes.
            MKUTU("Cihaz Nosu Boş Olamaz.", "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            MKUTU("Cihaz Adı Boş Olamaz.", "T", "Uyarı")
            TextBox2.Focus()
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------------
        If Val(ComboBox5.SelectedValue) = 0 Then
            ' Val of an unselected SelectedValue gives 0, so a model, branch, store or cash box
            ' that is not chosen stops the save here. The same happens when the selected value is
            ' not numeric.
            MKUTU("Cihaz Modeli Boş Olamaz.", "T", "Uyarı")
            ComboBox5.Focus()
            Exit Sub
        End If
        If Val(ComboBox6.SelectedValue) = 0 Then
            MKUTU("Cihaz Şubesi Boş Olamaz.", "T", "Uyarı")
            ComboBox6.Focus()
            Exit Sub
        End If
        If Val(ComboBox7.SelectedValue) = 0 Then
            MKUTU("Cihaz Deposu Boş Olamaz.", "T", "Uyarı")
            ComboBox7.Focus()
            Exit Sub
        End If
        If Val(ComboBox9.SelectedValue) = 0 Then
            MKUTU("Cihaz Kasası Boş Olamaz.", "T", "Uyarı")
            ComboBox9.Focus()
            Exit Sub
        End If
        'a_carid
        If Val(TextBox6.Tag) = 0 Then
            ' The account is checked through TextBox6.Tag rather than its text, because the
            ' numeric id kept in the Tag is what is later written to a_carid.
            MKUTU("Perakende Carisi Boş Olamaz.", "T", "Uyarı")
            TextBox6.Focus()
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------------
        If L_KKON.Text = "YENİ KAYIT" Then
            ' New-record path: taken when Button14 has reset the label, or when the label has not
            ' yet been switched by a successful insert.
            SORGUSTR = ""
            SORGUSTR = "SELECT MAX(a_id) AS EBID"
            SORGUSTR = SORGUSTR & " FROM " & KUL.tfrm & "sys_cihaz"
            DT = eyaz.eyazdll4.SQL_TABLO(B_SQL, SORGUSTR, "T", False, False, False)
            ' The new id is one above the current maximum a_id. For example, if the table holds
            ' ids 1, 2 and 7, the new device gets 8.
            yenikayıtid = NULN(DT, 0, "EBID") + 1
            '----------------------------------------------------------------------------------------
            SORGUSTR = ""
            ' The column list and the value lines below must stay in the same order, since values
            ' are matched to columns by position only.
            SORGUSTR = "INSERT INTO " & KUL.tfrm & "sys_cihaz "
            SORGUSTR = SORGUSTR & " ("
            SORGUSTR = SORGUSTR & "  a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid,"
            SORGUSTR = SORGUSTR & "  a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, "
            SORGUSTR = SORGUSTR & "  a_bank11, a_bank12, a_bank13, a_bank14, a_bank15, a_bank16, a_bank17, a_bank18, a_bank19, a_bank20, "
            SORGUSTR = SORGUSTR & " a_oe_klo, a_oe_mik, a_fiyon, a_enton, a_entyen, a_ipadres, a_ipport, a_eknot "
            SORGUSTR = SORGUSTR & " )"
            SORGUSTR = SORGUSTR & " Values "
            SORGUSTR = SORGUSTR & " ("
            SORGUSTR = SORGUSTR & " " & yenikayıtid & " , "                     '      'a_id,
            ' Doubling single quotes keeps the text inside its SQL string literal. For example,
            ' a'b is sent as 'a''b'.
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox1.Text, "'", "''") & "' , "                 '      'a_kod,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox2.Text, "'", "''") & "' , "                 '      'a_adi,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox5.SelectedValue) & " , "    '      'a_chztur,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox6.SelectedValue) & " , "    '      'a_magaza,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox7.SelectedValue) & " , "    '          'a_depo,
            SORGUSTR = SORGUSTR & " '" & Replace(ComboBox8.Text, "'", "''") & "' , "                '      'a_port,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox3.Text, "'", "''") & "' , "                 '      'a_hiz,
            ' The limit amount from TNsayi1.D_Deger is placed unquoted, as a number.
            SORGUSTR = SORGUSTR & " " & TNsayi1.D_Deger() & " , "               '      'a_limtut,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox4.Text, "'", "''") & "' , "                 '      'a_cklas,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox5.Text, "'", "''") & "' , "                 '      'a_vklas,
            SORGUSTR = SORGUSTR & "  " & Val(TextBox6.Tag) & ",  "              '      'a_carid,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox9.SelectedValue) & " , "    '      'a_kasid,
            ' a_bank1 to a_bank10 come from ComboBox10 to ComboBox19, and a_bank11 to a_bank20
            ' from ComboBox22 to ComboBox31. ComboBox20 and ComboBox21 are used for a_fiyon and
            ' a_enton instead.
            SORGUSTR = SORGUSTR & " " & Val(ComboBox10.SelectedValue) & " , "   '      'a_bank1,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox11.SelectedValue) & " , "   '      'a_bank2,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox12.SelectedValue) & " , "   '      'a_bank3,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox13.SelectedValue) & " , "   '      'a_bank4,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox14.SelectedValue) & " , "   '      'a_bank5, 5
            SORGUSTR = SORGUSTR & " " & Val(ComboBox15.SelectedValue) & " , "   '      'a_bank6,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox16.SelectedValue) & " , "   '      'a_bank7,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox17.SelectedValue) & " , "   '      'a_bank8,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox18.SelectedValue) & " , "   '      'a_bank9,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox19.SelectedValue) & ",  "   '      'a_bank10, 10
            SORGUSTR = SORGUSTR & " " & Val(ComboBox22.SelectedValue) & " , "   '      'a_bank11,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox23.SelectedValue) & " , "   '      'a_bank12,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox24.SelectedValue) & " , "   '      'a_bank13,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox25.SelectedValue) & " , "   '      'a_bank14,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox26.SelectedValue) & " , "   '      'a_bank15, 15
            SORGUSTR = SORGUSTR & " " & Val(ComboBox27.SelectedValue) & " , "   '      'a_bank16,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox28.SelectedValue) & " , "   '      'a_bank17,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox29.SelectedValue) & " , "   '      'a_bank18,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox30.SelectedValue) & " , "   '      'a_bank19,
            SORGUSTR = SORGUSTR & " " & Val(ComboBox31.SelectedValue) & " , "   '      'a_bank20,20
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox7.Text, "'", "''") & "' , "                 '      'a_oe_klo,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox8.Text, "'", "''") & "' , "                 '      'a_oe_mik,
            ' a_fiyon takes Val of the combo's displayed text, not its SelectedValue, so only the
            ' leading digits of the text reach the database.
            SORGUSTR = SORGUSTR & " " & Val(ComboBox20.Text) & ",  "            '      'a_fiyon, 
            SORGUSTR = SORGUSTR & " '" & Replace(ComboBox21.Text, "'", "''") & "',  "              '      'a_enton, 
            SORGUSTR = SORGUSTR & " " & Val(TextBox9.Text) & ",  "             '      'a_entyen,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox10.Text, "'", "''") & "' , "               '      'a_ipadres,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox11.Text, "'", "''") & "' , "               '      'a_ipport,
            SORGUSTR = SORGUSTR & " '" & Replace(TextBox12.Text, "'", "''") & "'  "               '      'a_eknot
            SORGUSTR = SORGUSTR & " )"
            If eyaz.eyazdll4.SQL_KOS(SORGUSTR, True) Then
                ' Switching the label to ESKİ KAYIT, and storing the new id in the Tag, means the
                ' next click on this button updates the row just inserted instead of inserting it
                ' a second time.
                L_KKON.Text = "ESKİ KAYIT"
                L_KKON.ForeColor = Color.Red
                L_KKON.Tag = yenikayıtid
                ' Clears any sys_kdvkisim rows already keyed to this id before the grid rows are
                ' written, so the grid becomes the only source for this device's rows.
                SORGUSTR = "DELETE "
                SORGUSTR = SORGUSTR & " FROM " & KUL.tfrm & "sys_kdvkisim"
                SORGUSTR = SORGUSTR & " Where a_cihaz = " & yenikayıtid & ""
                eyaz.eyazdll4.SQL_KOS(SORGUSTR, False)
                ' Every grid row whose a_kisim is empty is skipped, so blank rows in TGrid1 create
                ' no records.
                For CLM = 0 To TGrid1.DGV.Rows.Count - 1
                    If NULA(TGrid1.DGV, CLM, "a_kisim") = "" Then Continue For
                    SORGUSTR = "INSERT INTO " & KUL.tfrm & "sys_kdvkisim (a_cihaz, a_oran, a_kisim, a_ack)"
                    SORGUSTR = SORGUSTR & " VALUES "
                    SORGUSTR = SORGUSTR & " ( "
                    SORGUSTR = SORGUSTR & " " & yenikayıtid & ", "
                    ' a_oran and a_kisim are placed unquoted as numbers; only a_ack is quoted,
                    ' with its single quotes doubled.
                    SORGUSTR = SORGUSTR & " " & NULD(TGrid1.DGV, CLM, "a_oran") & ", "
                    SORGUSTR = SORGUSTR & " " & NULD(TGrid1.DGV, CLM, "a_kisim") & ", "
                    SORGUSTR = SORGUSTR & " '" & Replace(NULA(TGrid1.DGV, CLM, "a_ack"), "'", "''") & "' "
                    SORGUSTR = SORGUSTR & " ) "
                    eyaz.eyazdll4.SQL_KOS(SORGUSTR, False)
                Next
                MKUTU("Kayıt Eklendi", "T", "Bilgi")
                TextBox1.Focus()
            Else
                MKUTU("Kayıt Eklenemedi", "T", "Uyarı")
                TextBox1.Focus()
            End If
            ' Leaving here matters: the label now reads ESKİ KAYIT, so without this exit the
            ' update block below would also run in the same click.
            Exit Sub
        End If
        If L_KKON.Text = "ESKİ KAYIT" Then
            '----------------------------------------------------------------------------------------
            SORGUSTR = ""
            ' a_id is not in the SET list. The row is chosen by the id held in L_KKON.Tag, which
            ' was set when the record was loaded or inserted.
            SORGUSTR = "UPDATE " & KUL.tfrm & "sys_cihaz "
            SORGUSTR = SORGUSTR & " SET "
            SORGUSTR = SORGUSTR & " a_kod     = '" & Replace(TextBox1.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_adi     = '" & Replace(TextBox2.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_carid   = " & Val(TextBox6.Tag) & ", "
            SORGUSTR = SORGUSTR & " a_chztur  = " & Val(ComboBox5.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_magaza  = " & Val(ComboBox6.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_depo    = " & Val(ComboBox7.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_ipadres  = '" & Replace(TextBox10.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_ipport   = '" & Replace(TextBox11.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_eknot    = '" & Replace(TextBox12.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_kasid   = " & Val(ComboBox9.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank1   = " & Val(ComboBox10.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank2   = " & Val(ComboBox11.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank3   = " & Val(ComboBox12.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank4   = " & Val(ComboBox13.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank5   = " & Val(ComboBox14.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank6   = " & Val(ComboBox15.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank7   = " & Val(ComboBox16.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank8   = " & Val(ComboBox17.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank9   = " & Val(ComboBox18.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank10  = " & Val(ComboBox19.SelectedValue) & ", "
            SORGUSTR = SORGUSTR & " a_bank11  = " & Val(ComboBox22.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank12  = " & Val(ComboBox23.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank13  = " & Val(ComboBox24.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank14  = " & Val(ComboBox25.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank15  = " & Val(ComboBox26.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank16  = " & Val(ComboBox27.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank17  = " & Val(ComboBox28.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank18  = " & Val(ComboBox29.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank19  = " & Val(ComboBox30.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_bank20  = " & Val(ComboBox31.SelectedValue) & " , "
            SORGUSTR = SORGUSTR & " a_fiyon   = " & Val(ComboBox20.Text) & ", "
            SORGUSTR = SORGUSTR & " a_enton   = '" & Replace(ComboBox21.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_entyen  = " & Val(TextBox9.Text) & ", "
            SORGUSTR = SORGUSTR & " a_oe_klo  = '" & Replace(TextBox7.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_oe_mik  = '" & Replace(TextBox8.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_port    = '" & Replace(ComboBox8.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_hiz     = '" & Replace(TextBox3.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_limtut  = " & TNsayi1.D_Deger() & ", "
            SORGUSTR = SORGUSTR & " a_cklas   = '" & Replace(TextBox4.Text, "'", "''") & "', "
            SORGUSTR = SORGUSTR & " a_vklas   = '" & Replace(TextBox5.Text, "'", "''") & "' "
            ' If the Tag is "0" or not numeric, Val gives 0 and the WHERE matches only a row whose
            ' a_id is 0.
            SORGUSTR = SORGUSTR & " WHERE (a_id = " & Val(L_KKON.Tag) & ")"
            If eyaz.eyazdll4.SQL_KOS(SORGUSTR, True) Then
                ' Rebuilds the child rows the same way as the insert path: delete everything for
                ' this device id, then insert each filled grid row again.
                SORGUSTR = "DELETE "
                SORGUSTR = SORGUSTR & " FROM " & KUL.tfrm & "sys_kdvkisim"
                SORGUSTR = SORGUSTR & " Where a_cihaz = " & Val(L_KKON.Tag) & ""
                eyaz.eyazdll4.SQL_KOS(SORGUSTR, False)
                For CLM = 0 To TGrid1.DGV.Rows.Count - 1
                    If NULA(TGrid1.DGV, CLM, "a_kisim") = "" Then Continue For
                    SORGUSTR = "INSERT INTO " & KUL.tfrm & "sys_kdvkisim (a_cihaz, a_oran, a_kisim, a_ack)"
                    SORGUSTR = SORGUSTR & " VALUES "
                    SORGUSTR = SORGUSTR & " ( "
                    SORGUSTR = SORGUSTR & " " & Val(L_KKON.Tag) & ", "
                    SORGUSTR = SORGUSTR & " " & NULD(TGrid1.DGV, CLM, "a_oran") & ", "
                    SORGUSTR = SORGUSTR & " " & NULD(TGrid1.DGV, CLM, "a_kisim") & ", "
                    SORGUSTR = SORGUSTR & " '" & Replace(NULA(TGrid1.DGV, CLM, "a_ack"), "'", "''") & "' "
                    SORGUSTR = SORGUSTR & " ) "
                    eyaz.eyazdll4.SQL_KOS(SORGUSTR, False)
                Next
                MKUTU("Kayıt Güncellendi", "T", "Bilgi")
                TextBox1.Focus()
            Else
                MKUTU("Kayıt Güncellenemedi", "T", "Uyarı")
                TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button3 and Button7 both go through DUZELT and differ only in the letter passed to it. A
    ''' double-click on DGV1 reuses Button3.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DUZELT("D")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        DUZELT("İ")
    End Sub

    ''' <summary>
    ''' Deletes the device selected in DGV1, together with its sys_kdvkisim rows, after checking
    ''' that the row still exists and asking the user to confirm.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SORGUSTR As String = ""
        Dim DT As New DataTable
        Dim BIR_KAYIT As New DataTable
        Dim KAYITID As Long = 0
        '-------------------------------------------------------------------
        Try
            ' When DGV1 has no current cell, reading RowIndex throws. The catch turns that into id
            ' 0, which is then reported as nothing selected.
            KAYITID = Val(DGV1.Item("a_id", DGV1.CurrentCell.RowIndex).Value)
        Catch ex As Exception
            KAYITID = 0
        End Try
        If KAYITID = 0 Then
            MKUTU("Silinecek kayıt seçilmemiş.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        '-------------------------------------------------------------------
        SORGUSTR = ""
        ' The record is read again just before deleting, so a row already removed elsewhere gets
        ' its own message instead of an attempt to delete nothing.
        SORGUSTR = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas"
        SORGUSTR = SORGUSTR & " FROM " & KUL.tfrm & "sys_cihaz"
        SORGUSTR = SORGUSTR & " WHERE(a_id = " & KAYITID & ")"
        BIR_KAYIT = SQL_TABLO(SORGUSTR, "cihaz", False, False, False)
        If BIR_KAYIT.Rows.Count = 0 Then
            MKUTU("Silinecek kayıt bulunamadı. Başka bir kullanıcı tarafından silinmiş olabilir.", "T", "Uyarı")
            ComboBox1.Focus()
            Exit Sub
        End If
        ' "HE" asks a yes/no question; a No answer ends the handler and nothing is deleted.
        If MKUTU("Kaydı Silmek İstiyormusunuz ?", "HE", "Uyarı") = XL_Hayir Then
            ComboBox1.Focus()
            Exit Sub
        End If
        '-------------------------------------------------------------------
        SORGUSTR = ""
        SORGUSTR = "DELETE FROM " & KUL.tfrm & "sys_cihaz"
        SORGUSTR = SORGUSTR & " WHERE(a_id = " & KAYITID & ")"
        ' Child rows are removed only after the main row's delete succeeds, so a failed delete
        ' leaves both tables as they were.
        If eyaz.eyazdll4.SQL_KOS(SORGUSTR, True) Then
            SORGUSTR = "DELETE "
            SORGUSTR = SORGUSTR & " FROM " & KUL.tfrm & "sys_kdvkisim"
            SORGUSTR = SORGUSTR & " Where a_cihaz = " & KAYITID & ""
            eyaz.eyazdll4.SQL_KOS(SORGUSTR, False)
            MKUTU("Kayıt başarı ile silindi", "T", "Bilgi")
            ' Runs Button1's Click handler after a successful delete.
            Button1.PerformClick()
            ComboBox1.Focus()
        Else
            MKUTU("Kayıt Silinemiyor.", "T", "Uyarı")
            ComboBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Puts the form in new-record mode. Tag "0" and the text YENİ KAYIT send the next Button9
    ''' click down the insert path, and the green colour sets it apart from the red used for a saved
    ''' record.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        L_KKON.Tag = "0"
        L_KKON.Text = "YENİ KAYIT"
        L_KKON.ForeColor = Color.Green
        '-------------------------------------------------------------------------------------------------------
        TEMIZLE()
        ' Button9 is re-enabled here so a new record can be saved even if it was disabled before.
        Button9.Enabled = True
        '-------------------------------------------------------------------------------------------------------
        TextBox1.Focus()
    End Sub

    Private Sub DGV1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV1.CellDoubleClick
        ' Double-clicking a grid cell behaves exactly like pressing Button3.
        Button3.PerformClick()
    End Sub

    Private Sub DGV1_Sorted(sender As Object, e As EventArgs) Handles DGV1.Sorted
    End Sub

    ''' <summary>
    ''' A second handler of ComboBox4. Enter moves focus to Button1, and e.Handled stays False,
    ''' so the key is not suppressed.
    ''' </summary>
    Private Sub ComboBox4_KeyPress_1(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = False
            Button1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds a CREATE VIEW statement for dbo.VIEW1 from the query in V_SQL and passes it to
    ''' RAPOR_YARAT.OLUSTUR. An empty box does nothing.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim RAPYAP As New RAPOR_YARAT
        Dim SORGUSTR As String = ""
        Dim sayac As Int64 = 0
        Dim BULSTR As String = ""
        '-----------------------------------------------------------------------------------------
        BULSTR = V_SQL.Text
        If BULSTR = "" Then
            Exit Sub
        End If
        ' The typed SELECT keyword is removed and written again after TOP 100 PERCENT. For
        ' example, "SELECT a_kod FROM t" becomes "CREATE VIEW dbo.VIEW1 AS SELECT TOP 100 PERCENT
        ' a_kod FROM t", with extra spaces.
        BULSTR = BULSTR.Replace("SELECT", "")
        SORGUSTR = "CREATE VIEW dbo.VIEW1"
        SORGUSTR = SORGUSTR & " AS"
        ' SQL Server accepts an ORDER BY inside a view only when TOP is present, so this prefix
        ' lets a query that ends in ORDER BY be wrapped as a view.
        SORGUSTR = SORGUSTR & " SELECT TOP 100 PERCENT   "
        SORGUSTR = SORGUSTR & " " & BULSTR & ""
        RAPYAP.OLUSTUR(SORGUSTR)
        '-----------------------------------------------------------------------------------------
        DGV1.Focus()
    End Sub


End Class
