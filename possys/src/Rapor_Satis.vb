' Builds a per-product sales and collections report for one device over a date range and opens it
' in a report viewer. Load fills the device list and sets both date boxes. Button1 runs
' Urun_Satis_Tahsil, which reads the device's ten bank ids into a lookup table, then walks the
' stock items, filtered by the group code in TextBox9 when one is set. For each item it sums the
' sale lines in the range, and it spreads each line's amount over the cash and card payments of
' its receipt, in proportion to each payment's share of the receipt total. Button6 picks that
' group code through a dialog.
Imports DevExpress.XtraEditors
Imports eyaz.eyazdll4
Public Class Rapor_Satis
    '-------------------------------------------------------------
#Region "KAPAT KAYDET VB"
    '-------------------------------------------------------------
    Private Sub B_CIK_Click(sender As Object, e As EventArgs) Handles B_CIK.Click
        ' Dispose closes the form and releases it; nothing is written to the database here.
        Me.Dispose()
    End Sub
#End Region
    '-------------------------------------------------------------
#Region "FORM ACILIS VB"
    '-------------------------------------------------------------
    Private Sub Rapor_Satis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lists every device by id and name so the user can pick which one the report covers.
        Dim SQL As String = ""
        Dim DT1 As New DataTable
        Dim DT2 As New DataTable
        SQL = ""
        SQL = "SELECT   a_id, a_adi"
        SQL = SQL & " FROM " & KUL.tfrm & "sys_cihaz"
        DT2 = SQL_TABLO(SQL, "T", False, False, False)
        '-------------------------------------------------------------------------------------
        TbTarih1.TextBox1.Text = TTAR.TARIH()
        TbTarih2.TextBox1.Text = TTAR.TARIH()
        '-------------------------------------------------------------------------------------
        ComboBox1.ValueMember = "a_id"
        ComboBox1.DisplayMember = "a_adi"
        ComboBox1.DataSource = DT2
    End Sub
#End Region
    '-------------------------------------------------------------
#Region "URUN SATIS TAHSILAT VB"
    '-------------------------------------------------------------
    Public Sub Urun_Satis_Tahsil()
        ' The method runs one query for the device, one per bank slot and one per stock item, plus
        ' two more for every matching sale line. The cost grows with items times lines.
        Dim DT          As New DataTable
        Dim DT_STK      As New DataTable
        Dim DT_BNK      As New DataTable
        Dim DT_SDT      As New DataTable
        Dim DT_FIS_MAS  As New DataTable
        Dim DT_FIS_DET  As New DataTable
        Dim DT_Cihaz    As New DataTable
        Dim I           As Integer = 0
        Dim S           As Integer = 0
        Dim F           As Integer = 0
        Dim Sat_Tutar   As Double = 0.0
        Dim Tah_Tutar   As Double = 0.0
        Dim Tah_Yuzde   As Double = 0.0
        Dim SQL         As String = ""
        Dim Z_Id        As Int64 = 0
        Dim T_Kodu      As String = ""
        Dim T_Alanlar   As String = ""
        Dim DD1         As String = ""
        Dim DD2         As String = ""
        Dim KK1         As String = ""
        Dim KK2         As String = ""
        Dim KK3         As String = ""
        Dim KK6         As String = ""
        ' Declared with upper bound 10, so indices 0 to 10 exist; only 1 to 10 are filled, one per
        ' a_bank column of the device.
        Dim Ban(10)      As Integer
        Dim K As Integer = 0
        ' An empty TextBox9 adds no filter. Otherwise the group text has its quotes doubled and is
        ' added as an N'' literal on stok.a_grup6.
        If TextBox9.Text = "" Then
            KK6 = ""
        Else
            KK6 = " AND (" & KUL.tfrm & "stok.a_grup6 =N'" & Replace(TextBox9.Text, "'", "''") & "')"
        End If
        '-------------------------------------
        SQL = ""
        SQL = "SELECT a_id, a_kod, a_adi, a_chztur, a_magaza, a_depo, a_port, a_hiz, a_limtut, a_cklas, a_vklas, a_carid, a_kasid, "
        SQL = SQL & " a_bank1, a_bank2, a_bank3, a_bank4, a_bank5, a_bank6, a_bank7, a_bank8, a_bank9, a_bank10, a_oe_mik, a_oe_klo"
        SQL = SQL & " FROM " & KUL.tfrm & "sys_cihaz"
        SQL = SQL & " WHERE(a_id = " & Val(ComboBox1.SelectedValue) & ")"
        DT_Cihaz = SQL_TABLO(SQL, "T", False, False, False)
        ' All ten bank ids come from row 0 of the device result, the row whose a_id matches the
        ' selected value.
        Ban(1) = NULN(DT_Cihaz, 0, "a_bank1")
        Ban(2) = NULN(DT_Cihaz, 0, "a_bank2")
        Ban(3) = NULN(DT_Cihaz, 0, "a_bank3")
        Ban(4) = NULN(DT_Cihaz, 0, "a_bank4")
        Ban(5) = NULN(DT_Cihaz, 0, "a_bank5")
        Ban(6) = NULN(DT_Cihaz, 0, "a_bank6")
        Ban(7) = NULN(DT_Cihaz, 0, "a_bank7")
        Ban(8) = NULN(DT_Cihaz, 0, "a_bank8")
        Ban(9) = NULN(DT_Cihaz, 0, "a_bank9")
        Ban(10) = NULN(DT_Cihaz, 0, "a_bank10")
        '-------------------------------------
        DT_BNK.Columns.Add("a_id", GetType(System.Int32))
        DT_BNK.Columns.Add("a_kod", GetType(System.String))
        DT_BNK.Columns.Add("a_adi", GetType(System.String))
        For I = 1 To 10
            SQL = "SELECT a_id, a_kod, a_adi"
            SQL = SQL & " FROM " & KUL.tfrm & "banka"
            SQL = SQL & " WHERE a_id = " & Ban(I) & ""
            DT = SQL_TABLO(SQL, "T", False, False, False)
            Dim DR As DataRow = DT_BNK.NewRow
            DR("a_id") = NULN(DT, 0, "a_id")
            DR("a_kod") = NULA(DT, 0, "a_kod")
            DR("a_adi") = NULA(DT, 0, "a_adi")
            DT_BNK.Rows.Add(DR)
        Next

        '-------------------------------------
        SQL = ""
        ' The constant columns are per-item accumulators, all starting at 0.00. Ban1_id to Ban3_id
        ' start at 1, 2 and 3, and Ban4_id and Ban5_id at 0, until a card payment for that slot
        ' replaces them with the device's bank id.
        SQL = "SELECT " & KUL.tfrm & "stok.a_id, " & KUL.tfrm & "stok.a_kod, " & KUL.tfrm & "stok.a_adi, " & KUL.tfrm & "stok.a_birim, " & KUL.tfrm & "stok.a_barkod , "
        SQL = SQL & " 0.00 As Sat_Mik, 0.00 As Sat_Tut, 0.00 As Nak_Tah, "
        SQL = SQL & " 0.00 As Ban1_Tah, 0.00 As Ban2_Tah, 0.00 As Ban3_Tah, 0.00 As Ban4_Tah, 0.00 As Ban5_Tah, "
        SQL = SQL & " 1 As Ban1_id, 2 As Ban2_id, 3 As Ban3_id, 0 As Ban4_id, 0 As Ban5_id "
        SQL = SQL & " FROM " & KUL.tfrm & "stok"
        ' Rows with a_id 0 are always excluded; KK6 adds the optional group filter.
        SQL = SQL & " WHERE " & KUL.tfrm & "stok.a_id <> 0 " & KK6 & " "
        '----------------------------------------------------------------------------------------
        DT_STK = SQL_TABLO(SQL, "VERI", True, True, True)
        ' For each stock item, its sale detail lines are found by barcode, by a date between the
        ' two boxes (their TarihUk form) and by the selected device.
        For S = 0 To DT_STK.Rows.Count - 1
            SQL = "SELECT   a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar"
            SQL = SQL & " FROM " & KUL.tfrm & "sys_hrsdet "
            SQL = SQL & " WHERE "
            SQL = SQL & " (a_sbar = '" & Replace(NULA(DT_STK, S, "a_barkod"), "'", "''") & "') "
            SQL = SQL & " AND (a_tarih BETWEEN '" & TbTarih1.TarihUk & "' AND '" & TbTarih2.TarihUk & "') "
            SQL = SQL & " AND (a_cihaz = " & Val(ComboBox1.SelectedValue) & ") "
            DT_SDT = SQL_TABLO(SQL, "VERI", True, True, True)
            For K = 0 To DT_SDT.Rows.Count - 1
                ' SAT and FAT lines add their quantity and amount, and IPT lines subtract them.
                ' Lines of any other type leave the totals unchanged, including the payment
                ' columns below, which also act only on these three types.
                If NULA(DT_SDT, K, "a_tur") = "SAT" Or NULA(DT_SDT, K, "a_tur") = "FAT" Then
                    DT_STK.Rows(S)("Sat_Mik") = NULD(DT_STK, S, "Sat_Mik") + NULD(DT_SDT, K, "a_miktar")
                    DT_STK.Rows(S)("Sat_Tut") = NULD(DT_STK, S, "Sat_Tut") + NULD(DT_SDT, K, "a_tutar")
                End If
                If NULA(DT_SDT, K, "a_tur") = "IPT" Then
                    DT_STK.Rows(S)("Sat_Mik") = NULD(DT_STK, S, "Sat_Mik") - NULD(DT_SDT, K, "a_miktar")
                    DT_STK.Rows(S)("Sat_Tut") = NULD(DT_STK, S, "Sat_Tut") - NULD(DT_SDT, K, "a_tutar")
                End If
                ' The line's receipt is matched by device, by the line's date passed through
                ' TTAR.TR2UK, and by the line's time. The header's a_tutar is renamed a_tuttop to
                ' serve as the receipt total.
                SQL = "SELECT a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar As a_tuttop, a_entegre"
                SQL = SQL & " FROM " & KUL.tfrm & "sys_hrmas"
                SQL = SQL & " WHERE "
                SQL = SQL & " (a_cihaz = " & Val(ComboBox1.SelectedValue) & ") AND "
                SQL = SQL & " (a_tarih = '" & TTAR.TR2UK(NULA(DT_SDT, K, "a_tarih")) & "') AND "
                SQL = SQL & " (a_saat  = '" & Replace(NULA(DT_SDT, K, "a_saat"), "'", "''") & "')"
                DT_FIS_MAS = SQL_TABLO(SQL, "VERI", True, True, True)
                SQL = "SELECT a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar"
                SQL = SQL & " FROM " & KUL.tfrm & "sys_hrndet"
                SQL = SQL & " WHERE "
                SQL = SQL & " (a_cihaz = " & Val(ComboBox1.SelectedValue) & ") AND "
                SQL = SQL & " (a_tarih = '" & TTAR.TR2UK(NULA(DT_SDT, K, "a_tarih")) & "') AND "
                SQL = SQL & " (a_saat  = '" & Replace(NULA(DT_SDT, K, "a_saat"), "'", "''") & "')"
                DT_FIS_DET = SQL_TABLO(SQL, "VERI", True, True, True)
                For F = 0 To DT_FIS_DET.Rows.Count - 1
                    If NULA(DT_FIS_DET, F, "a_tur") = "NAK" Then
                        ' Only positive payment amounts are shared out; a zero or negative payment
                        ' gives the line nothing.
                        If NULD(DT_FIS_DET, F, "a_tutar") > 0 Then
                            ' Worked example: a cash payment of 30 on a receipt whose total is 120
                            ' gives 30*100/120 = 25 percent, and a sale line of 40 then gets
                            ' 40/100*25 = 10 added to Nak_Tah. The total always comes from row 0
                            ' of the header result.
                            Tah_Yuzde = NULD(DT_FIS_DET, F, "a_tutar") * 100 / NULD(DT_FIS_MAS, 0, "a_tuttop")
                            Tah_Tutar = NULD(DT_SDT, K, "a_tutar") / 100 * Tah_Yuzde
                        Else
                            Tah_Yuzde = 0
                            Tah_Tutar = 0
                        End If
                        '----------------------------------------------------------------------------------------------------------------------
                        If NULA(DT_SDT, K, "a_tur") = "SAT" Or NULA(DT_SDT, K, "a_tur") = "FAT" Then
                            DT_STK.Rows(S)("Nak_Tah") = NULD(DT_STK, S, "Nak_Tah") + Tah_Tutar
                        End If
                        If NULA(DT_SDT, K, "a_tur") = "IPT" Then
                            DT_STK.Rows(S)("Nak_Tah") = NULD(DT_STK, S, "Nak_Tah") - Tah_Tutar
                        End If
                        '----------------------------------------------------------------------------------------------------------------------
                    End If
                    ' Card payments use the same share formula, but a_nkod picks the bank column.
                    ' Only codes 1 to 5 are summed, even though DT_BNK lists ten banks; any other
                    ' code changes nothing.
                    If NULA(DT_FIS_DET, F, "a_tur") = "KRD" Then
                        If NULD(DT_FIS_DET, F, "a_tutar") > 0 Then
                            Tah_Yuzde = NULD(DT_FIS_DET, F, "a_tutar") * 100 / NULD(DT_FIS_MAS, 0, "a_tuttop")
                            Tah_Tutar = NULD(DT_SDT, K, "a_tutar") / 100 * Tah_Yuzde
                        Else
                            Tah_Yuzde = 0
                            Tah_Tutar = 0
                        End If
                        '----------------------------------------------------------------------------------------------------------------------
                        If NULA(DT_SDT, K, "a_tur") = "SAT" Or NULA(DT_SDT, K, "a_tur") = "FAT" Then
                            '----------------------------------------------------------------------------------------------------------------------
                            Select Case Val(NULA(DT_FIS_DET, F, "a_nkod"))
                                Case 1
                                    DT_STK.Rows(S)("Ban1_Tah") = NULD(DT_STK, S, "Ban1_Tah") + Tah_Tutar
                                    ' Each hit overwrites the id column with the device's bank id
                                    ' for that slot, so the report can join it to DT_BNK.
                                    DT_STK.Rows(S)("Ban1_id") = Ban(1)
                                Case 2
                                    DT_STK.Rows(S)("Ban2_Tah") = NULD(DT_STK, S, "Ban2_Tah") + Tah_Tutar
                                    DT_STK.Rows(S)("Ban2_id") = Ban(2)
                                Case 3
                                    DT_STK.Rows(S)("Ban3_Tah") = NULD(DT_STK, S, "Ban3_Tah") + Tah_Tutar
                                    DT_STK.Rows(S)("Ban3_id") = Ban(3)
                                Case 4
                                    DT_STK.Rows(S)("Ban4_Tah") = NULD(DT_STK, S, "Ban4_Tah") + Tah_Tutar
                                    DT_STK.Rows(S)("Ban4_id") = Ban(4)
                                Case 5
                                    DT_STK.Rows(S)("Ban5_Tah") = NULD(DT_STK, S, "Ban5_Tah") + Tah_Tutar
                                    DT_STK.Rows(S)("Ban5_id") = Ban(5)
                            End Select
                            '----------------------------------------------------------------------------------------------------------------------
                        End If
                        '----------------------------------------------------------------------------------------------------------------------
                        If NULA(DT_SDT, K, "a_tur") = "IPT" Then
                            '----------------------------------------------------------------------------------------------------------------------
                            Select Case Val(NULA(DT_FIS_DET, F, "a_nkod"))
                                Case 1
                                    DT_STK.Rows(S)("Ban1_Tah") = NULD(DT_STK, S, "Ban1_Tah") - Tah_Tutar
                                    DT_STK.Rows(S)("Ban1_id") = Ban(1)
                                Case 2
                                    DT_STK.Rows(S)("Ban2_Tah") = NULD(DT_STK, S, "Ban2_Tah") - Tah_Tutar
                                    DT_STK.Rows(S)("Ban2_id") = Ban(2)
                                Case 3
                                    DT_STK.Rows(S)("Ban3_Tah") = NULD(DT_STK, S, "Ban3_Tah") - Tah_Tutar
                                    DT_STK.Rows(S)("Ban3_id") = Ban(3)
                                Case 4
                                    DT_STK.Rows(S)("Ban4_Tah") = NULD(DT_STK, S, "Ban4_Tah") - Tah_Tutar
                                    DT_STK.Rows(S)("Ban4_id") = Ban(4)
                                Case 5
                                    DT_STK.Rows(S)("Ban5_Tah") = NULD(DT_STK, S, "Ban5_Tah") - Tah_Tutar
                                    DT_STK.Rows(S)("Ban5_id") = Ban(5)
                            End Select
                            '----------------------------------------------------------------------------------------------------------------------
                        End If
                        '----------------------------------------------------------------------------------------------------------------------
                    End If
                Next F
            Next K
        Next S
        ' The report opens as an MDI child of genel.F_ANA, with the per-item totals as its main
        ' data and the bank table as its second source, using r_pos_sat.frx.
        Dim FRM As New FR_Goster
        FRM.R_TUR = "DATA1"
        FRM.R_DOSYA = "r_pos_sat.frx"
        FRM.R_VERI = DT_STK
        FRM.R_VERI1 = DT_BNK
        FRM.R_SQL = ""
        FRM.MdiParent = genel.F_ANA
        FRM.Show()
        FARE(Me, 0)
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Urun_Satis_Tahsil()
    End Sub
#End Region
    '---------------------------------------------------------
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' STOK_GRUP6 opens modally with an empty KOD. Whatever KOD holds after it closes is copied
        ' into TextBox9, which is read as the group filter the next time the report runs.
        Dim FRM As New STOK_GRUP6
        FRM.KOD = ""
        FRM.ShowDialog()
        TextBox9.Text = FRM.KOD
        ' The dialog is disposed only after its KOD has been read.
        FRM.Dispose()
        TextBox9.Focus()
    End Sub
    '---------------------------------------------------------
End Class
