' Builds the data sets for the tills, scales and other devices listed in Gonder_Tanim, then starts
' each device's own export routine. Button12_Click reads the stock and/or customer tables using
' the filters chosen on the form. It turns every stock item into one row per sellable barcode
' through db_STOKEKLE: the main unit, up to two extra units and each matching stoklot entry. It
' then copies the current user's rows from D_Stok and D_Cari into several tables sorted by id,
' barcode or sequence. Only after those tables are filled does it call the Gonder_Stok_* and
' Gonder_Cari_* routine matching each device's a_chztur code, and a last pass writes a control
' file for types 300 to 303.
Imports eyaz.eyazdll4
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports ELisansController
Imports System.Drawing.Printing

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Works in a fixed order: pick barcode prefixes, validate the selection, load and expand
    ''' stock, load customers, dispatch per device, then write control files. Nothing is prepared
    ''' when neither data type is checked or no device is listed.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim n As Integer = 0
        Dim i As Integer = 0
        Dim SQL As String = ""
        Dim PLUDEBUG As Boolean = False

        ' The three bayraklama strings are reused as flag pieces when the control files are
        ' written at the end, and their meaning differs per device type.
        Dim bayraklama As String = "0"
        Dim bayraklama1 As String = "0"
        Dim bayraklama2 As String = "0"
        ' Prefixes put in front of weighed (TERAZİ) and counted (ADETLİ) barcodes; they stay empty
        ' unless a device of type 300 or 302 is listed.
        Dim Bar_Tart_Ek As String = ""
        Dim Bar_Adet_Ek As String = ""
        Dim X As String = ""
        Dim Bar As String = ""
        Dim a_id As Int64 = 0
        Dim a_sid As Int64 = 0
        ' Computed once from the highest selected stock id and passed into every db_STOKEKLE call.
        Dim Son_Sid As Int64 = 0

        Dim OLD_VER As New DataTable

        ' AVB_Prc_Id is cleared at the start of every run.
        AVB_Prc_Id = 0

        ' Only the first device of type 300 or 302 supplies the prefixes, and later such devices
        ' are ignored here. Each device still gets its own a_oe_klo and a_oe_mik when its export
        ' routine is called below.
        For i = 0 To Gonder_Tanim.Rows.Count - 1
            If (NULN(Gonder_Tanim, i, "a_chztur") = 300 Or NULN(Gonder_Tanim, i, "a_chztur") = 302) Then
                PLUDEBUG = True
                Bar_Tart_Ek = NULA(Gonder_Tanim, i, "a_oe_klo")
                Bar_Adet_Ek = NULA(Gonder_Tanim, i, "a_oe_mik")
                Exit For
            End If
        Next

        ' Validation runs after the prefix scan but before any database read, so an early exit
        ' leaves D_Stok and D_Cari untouched by this method.
        If Gonder_Stok.Checked = False And Gonder_Cari.Checked = False Then
            MKUTU("Lütfen Göndereceğiniz Veri Türünü Seçiniz.", "T", "Uyarı")
            Gonder_Stok.Focus()
            Exit Sub
        End If
        If Gonder_Tanim.Rows.Count() = 0 Then
            MKUTU("Lütfen Verileri Göndereceğiniz Cihazları Seçiniz.", "T", "Uyarı")
            TextBox1.Focus()
            Exit Sub
        End If
        ' Memo_DB_Stok runs only after both checks pass and before any rows are added to D_Stok or
        ' D_Cari.
        Call Memo_DB_Stok()

        Dim STOKTAB As New DataTable
        Dim CARITAB As New DataTable


        ' SIRA is selected as a constant 0. The column list must keep every field read later by
        ' name through NULA and NULD, including both extra-unit column groups.
        If Gonder_Stok.Checked = True Then
            SQL = ""
            SQL = "SELECT "
            SQL = SQL + " 0 As SIRA, "
            SQL = SQL + " a_id, "
            SQL = SQL + " a_kod, "
            SQL = SQL + " a_adi, "
            SQL = SQL + " a_birim, "
            SQL = SQL + " a_tur, "
            SQL = SQL + " a_okod, "
            SQL = SQL + " a_barkod, "
            SQL = SQL + " a_sakdvor, "
            SQL = SQL + " a_sisk, "
            SQL = SQL + " a_sfiyat, "
            SQL = SQL + " a_grup1, "
            SQL = SQL + " a_grup2, "
            SQL = SQL + " a_grup3, "
            SQL = SQL + " a_grup4, "
            SQL = SQL + " a_grup5, "
            SQL = SQL + " a_grup6, "
            SQL = SQL + " a_son, "
            SQL = SQL + " a_ofiyat1, "
            SQL = SQL + " a_ofiyat2, "
            SQL = SQL + " a_ofiyat3, "
            SQL = SQL + " a_ofiyat4, "
            SQL = SQL + " a_ofiyat5, "
            SQL = SQL + " a_ofiyat6, "
            SQL = SQL + " a_tplu, "
            SQL = SQL + " a_ykasa, "
            SQL = SQL + " a_bartip ,"
            SQL = SQL + " a_1birim, "
            SQL = SQL + " a_1brmbar, "
            SQL = SQL + " a_1brmcar,"
            SQL = SQL + " a_1brmbartip, "
            SQL = SQL + " a_1brmfiy, "

            SQL = SQL + " a_2birim, "
            SQL = SQL + " a_2brmbar, "
            SQL = SQL + " a_2brmcar,"
            SQL = SQL + " a_2brmbartip, "
            SQL = SQL + " a_2brmfiy, "

            SQL = SQL + " a_ykfiydeg "

            SQL = SQL + " FROM " & KUL.tfrm & "stok"
            SQL = SQL + " WHERE (a_id <> 0) "

            ' ComboBox6 index 0 adds no active/passive filter. Index 1 keeps only rows whose
            ' a_akpas equals XL_Aktif, and index 2 only those equal to XL_Pasif.
            If Val(ComboBox6.SelectedIndex()) = 1 Then SQL = SQL + " AND (a_akpas = N'" & XL_Aktif & "')"
            If Val(ComboBox6.SelectedIndex()) = 2 Then SQL = SQL + " AND (a_akpas = N'" & XL_Pasif & "')"

            If CheckBox15.Checked = True Then SQL = SQL + " AND (a_sfiyat > 0)"
            ' Both an empty barcode and a NULL barcode are excluded, because a NULL comparison is
            ' never true in the WHERE clause.
            If CheckBox14.Checked = True Then
                SQL = SQL + " AND (a_barkod <> '')"
                SQL = SQL + " AND (NOT (a_barkod IS NULL))"
            End If

            ' Range bounds are embedded as quoted literals with every single quote doubled, so
            ' O'KEY becomes 'O''KEY'. Between includes both ends.
            If CheckBox1.Checked = True Then SQL = SQL + " AND (a_kod Between '" & Replace(TextBox1.Text, "'", "''") & "' and '" & Replace(TextBox2.Text, "'", "''") & "')"
            If CheckBox2.Checked = True Then SQL = SQL + " AND (a_barkod Between '" & Replace(TextBox3.Text, "'", "''") & "' and '" & Replace(TextBox4.Text, "'", "''") & "')"
            If CheckBox3.Checked = True Then SQL = SQL + " AND (a_adi Between '" & Replace(TextBox5.Text, "'", "''") & "' and '" & Replace(TextBox6.Text, "'", "''") & "')"

            ' Date bounds come from TarihUk and are inserted as they stand, without quote
            ' doubling.
            If CheckBox4.Checked = True Then SQL = SQL + " AND (a_cdate Between '" & TbTarih1.TarihUk & "' and '" & TbTarih2.TarihUk & "')"
            If CheckBox5.Checked = True Then SQL = SQL + " AND (a_mdate Between '" & TbTarih3.TarihUk & "' and '" & TbTarih4.TarihUk & "')"

            ' "Tümü" on any level means no filter for that level. With CheckBox6 checked, each
            ' group level filters on its own. Otherwise the levels are hierarchical: a lower level
            ' applies only when every level above it is chosen, so G1 = "Tümü" with G2 set adds no
            ' group filter at all.
            If CheckBox7.Checked = True Then
                If CheckBox6.Checked = True Then
                    If SGruplar1.G1.Text <> "Tümü" Then SQL = SQL + " AND (a_grup1 = '" & Replace(SGruplar1.G1.Text, "'", "''") & "') "
                    If SGruplar1.G2.Text <> "Tümü" Then SQL = SQL + " AND (a_grup2 = '" & Replace(SGruplar1.G2.Text, "'", "''") & "') "
                    If SGruplar1.G3.Text <> "Tümü" Then SQL = SQL + " AND (a_grup3 = '" & Replace(SGruplar1.G3.Text, "'", "''") & "') "
                    If SGruplar1.G4.Text <> "Tümü" Then SQL = SQL + " AND (a_grup4 = '" & Replace(SGruplar1.G4.Text, "'", "''") & "') "
                Else
                    If SGruplar1.G1.Text <> "Tümü" Then
                        SQL = SQL + " AND (a_grup1 = '" & Replace(SGruplar1.G1.Text, "'", "''") & "') "
                        If SGruplar1.G2.Text <> "Tümü" Then
                            SQL = SQL + " AND (a_grup2 = '" & Replace(SGruplar1.G2.Text, "'", "''") & "') "
                            If SGruplar1.G3.Text <> "Tümü" Then
                                SQL = SQL + " AND (a_grup3 = '" & Replace(SGruplar1.G3.Text, "'", "''") & "') "
                                If SGruplar1.G4.Text <> "Tümü" Then SQL = SQL + " AND (a_grup4 = '" & Replace(SGruplar1.G4.Text, "'", "''") & "') "
                            End If
                        End If
                    End If
                End If
            End If

            ' Ordering by a_id matters because Son_Sid below is taken from the last row, which is
            ' then the highest id.
            SQL = SQL + " ORDER BY a_id "

            Me.Cursor = Cursors.WaitCursor
            STOKTAB = SQL_TABLO(SQL, "T", True, True, True)
            Me.Cursor = Cursors.Default


            OLD_VER = New DataTable
            ' The whole stoklot table is read once, and only when at least one stock row exists.
            ' It is then filtered per item in memory rather than queried once per item.
            If STOKTAB.Rows.Count() <> 0 Then
                SQL = "SELECT a_sid, a_lotadi, a_birim, a_bcarp, a_fiyat, a_bartip, a_bcarp"
                SQL = SQL + " FROM " & KUL.tfrm & "stoklot"
                OLD_VER = SQL_TABLO(SQL, "T", False, False, False)
            End If

            ' For example, if the highest selected a_id is 250, Son_Sid is 1250.
            Son_Sid = NULN(STOKTAB, STOKTAB.Rows.Count() - 1, "a_id") + 1000

            For i = 0 To STOKTAB.Rows.Count() - 1

                ' A TERAZİ item gets Bar_Tart_Ek in front and an ADETLİ item gets Bar_Adet_Ek; any
                ' other type keeps the barcode unchanged. For example, prefix "2" with barcode
                ' "00123" gives "200123". The same rule is repeated for both extra units and for
                ' lot rows.
                If NULA(STOKTAB, i, "a_bartip") = "TERAZİ" Or NULA(STOKTAB, i, "a_bartip") = "ADETLİ" Then
                    If NULA(STOKTAB, i, "a_bartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & NULA(STOKTAB, i, "a_barkod")
                    If NULA(STOKTAB, i, "a_bartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & NULA(STOKTAB, i, "a_barkod")
                Else
                    Bar = NULA(STOKTAB, i, "a_barkod")
                End If

                ' The main unit is added with the sales price, the item's own unit, the tag "ANA"
                ' and multiplier 1, along with the row index i, STOKTAB and Son_Sid.
                db_STOKEKLE(a_sid, a_id, Bar, i, NULD(STOKTAB, i, "a_sfiyat"), NULA(STOKTAB, i, "a_bartip"),
                            NULA(STOKTAB, i, "a_birim"), "ANA", 1, STOKTAB, Son_Sid)


                ' The first extra unit is added only when it has its own barcode. Its price comes
                ' from a_1brmfiy and its multiplier from a_1brmcar, tagged "BR1".
                If NULA(STOKTAB, i, "a_1brmbar") <> "" Then
                    If NULA(STOKTAB, i, "a_1brmbartip") = "TERAZİ" Or NULA(STOKTAB, i, "a_1brmbartip") = "ADETLİ" Then
                        If NULA(STOKTAB, i, "a_1brmbartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & NULA(STOKTAB, i, "a_1brmbar")
                        If NULA(STOKTAB, i, "a_1brmbartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & NULA(STOKTAB, i, "a_1brmbar")
                    Else
                        Bar = NULA(STOKTAB, i, "a_1brmbar")
                    End If

                    db_STOKEKLE(a_sid, a_id, Bar, i, NULD(STOKTAB, i, "a_1brmfiy"), NULA(STOKTAB, i, "a_1brmbartip"),
                                NULA(STOKTAB, i, "a_1birim"), "BR1", NULD(STOKTAB, i, "a_1brmcar"), STOKTAB, Son_Sid)
                End If

                ' Works like the first extra unit, using the a_2* columns and the tag "BR2".
                If NULA(STOKTAB, i, "a_2brmbar") <> "" Then
                    If NULA(STOKTAB, i, "a_2brmbartip") = "TERAZİ" Or NULA(STOKTAB, i, "a_2brmbartip") = "ADETLİ" Then
                        If NULA(STOKTAB, i, "a_2brmbartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & NULA(STOKTAB, i, "a_2brmbar")
                        If NULA(STOKTAB, i, "a_2brmbartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & NULA(STOKTAB, i, "a_2brmbar")
                    Else
                        Bar = NULA(STOKTAB, i, "a_2brmbar")
                    End If

                    db_STOKEKLE(a_sid, a_id, Bar, i, NULD(STOKTAB, i, "a_2brmfiy"), NULA(STOKTAB, i, "a_2brmbartip"),
                                NULA(STOKTAB, i, "a_2birim"), "BR2", NULD(STOKTAB, i, "a_2brmcar"), STOKTAB, Son_Sid)

                End If

                ' Every stoklot row whose a_sid equals this item's a_id adds one more barcode,
                ' taken from a_lotadi, with its own price, unit, type and multiplier, tagged
                ' "BRE". An item with no lot rows adds nothing here.
                For Each drw As DataRow In OLD_VER.Select("a_sid=" & NULN(STOKTAB, i, "a_id"))
                    If drw("a_bartip") = "TERAZİ" Or drw("a_bartip") = "ADETLİ" Then
                        If drw("a_bartip") = "TERAZİ" Then Bar = Bar_Tart_Ek & drw("a_lotadi")
                        If drw("a_bartip") = "ADETLİ" Then Bar = Bar_Adet_Ek & drw("a_lotadi")
                    Else
                        Bar = drw("a_lotadi")
                    End If

                    db_STOKEKLE(a_sid, a_id, Bar, i, drw("a_fiyat"), drw("a_bartip"),
                                drw("a_birim"), "BRE", drw("a_bcarp"), STOKTAB, Son_Sid)
                Next
            Next


            ' The five copies below all read the current user's D_Stok rows and differ only in
            ' target table, sort order and columns. The user filter compares a_user with
            ' Val(KUL.KOD), so KUL.KOD "7" gives a_user = '7'. D_Stok_Plu is sorted by a_sid.
            For Each drx As DataRow In D_Stok.Select("a_user = '" & Val(KUL.KOD) & "'", "a_sid")
                RO_D_Stok_Plu = D_Stok_Plu.NewRow
                RO_D_Stok_Plu.Item("a_user") = Val(KUL.KOD)
                RO_D_Stok_Plu.Item("a_id") = drx.Item("a_id")
                RO_D_Stok_Plu.Item("a_sid") = drx.Item("a_sid")
                RO_D_Stok_Plu.Item("a_sira") = drx.Item("SIRA")
                RO_D_Stok_Plu.Item("a_bar") = drx.Item("a_barkod")
                RO_D_Stok_Plu.Item("a_kod") = drx.Item("a_kod")
                RO_D_Stok_Plu.Item("a_adi") = drx.Item("a_adi")
                RO_D_Stok_Plu.Item("a_bartip") = drx.Item("a_bartip")
                D_Stok_Plu.Rows.Add(RO_D_Stok_Plu)
            Next

            ' The same rows, sorted by barcode, go into D_Stok_Barkod.
            For Each drx2 As DataRow In D_Stok.Select("a_user = '" & Val(KUL.KOD) & "'", "a_barkod")
                RO_D_Stok_Barkod = D_Stok_Barkod.NewRow
                RO_D_Stok_Barkod.Item("a_user") = Val(KUL.KOD)
                RO_D_Stok_Barkod.Item("a_id") = drx2.Item("a_id")
                RO_D_Stok_Barkod.Item("a_sid") = drx2.Item("a_sid")
                RO_D_Stok_Barkod.Item("a_sira") = drx2.Item("SIRA")
                RO_D_Stok_Barkod.Item("a_bar") = drx2.Item("a_barkod")
                RO_D_Stok_Barkod.Item("a_kod") = drx2.Item("a_kod")
                RO_D_Stok_Barkod.Item("a_adi") = drx2.Item("a_adi")
                RO_D_Stok_Barkod.Item("a_bartip") = drx2.Item("a_bartip")
                D_Stok_Barkod.Rows.Add(RO_D_Stok_Barkod)
            Next

            ' X_URUN gets the full record per row, sorted by SIRA. It includes a_stokbirim and
            ' a_carpan, which the stock query does not select, so D_Stok must already carry them.
            For Each drx3 As DataRow In D_Stok.Select("a_user = '" & Val(KUL.KOD) & "'", "SIRA")
                RG_urun = X_URUN.NewRow
                RG_urun.Item("a_user") = Val(KUL.KOD)
                RG_urun.Item("a_sira") = drx3.Item("SIRA")
                RG_urun.Item("a_id") = drx3.Item("a_id")
                RG_urun.Item("a_sid") = drx3.Item("a_sid")
                RG_urun.Item("a_bar") = drx3.Item("a_barkod")
                RG_urun.Item("a_kod") = drx3.Item("a_kod")
                RG_urun.Item("a_adi") = drx3.Item("a_adi")
                RG_urun.Item("a_fiy") = drx3.Item("a_sfiyat")
                RG_urun.Item("a_dep") = drx3.Item("a_ykasa")
                RG_urun.Item("a_brm") = drx3.Item("a_birim")
                RG_urun.Item("a_bartip") = drx3.Item("a_bartip")
                RG_urun.Item("a_sakdvor") = drx3.Item("a_sakdvor")
                RG_urun.Item("a_ofiyat1") = drx3.Item("a_ofiyat1")
                RG_urun.Item("a_ofiyat2") = drx3.Item("a_ofiyat2")
                RG_urun.Item("a_ofiyat3") = drx3.Item("a_ofiyat3")
                RG_urun.Item("a_ofiyat4") = drx3.Item("a_ofiyat4")
                RG_urun.Item("a_ofiyat5") = drx3.Item("a_ofiyat5")
                RG_urun.Item("a_ofiyat6") = drx3.Item("a_ofiyat6")
                RG_urun.Item("a_stokbirim") = drx3.Item("a_stokbirim")
                RG_urun.Item("a_carpan") = drx3.Item("a_carpan")
                RG_urun.Item("a_ykfiydeg") = drx3.Item("a_ykfiydeg")


                X_URUN.Rows.Add(RG_urun)
            Next


            ' X_PLUNO and X_BARKOD are lean indexes holding only an id or a barcode with its SIRA.
            ' X_PLUNO's a_id is filled from D_Stok's a_sid.
            For Each drx5 As DataRow In D_Stok.Select("a_user = '" & Val(KUL.KOD) & "'", "a_sid")
                RG_plu = X_PLUNO.NewRow
                RG_plu.Item("a_id") = drx5.Item("a_sid")
                RG_plu.Item("a_sira") = drx5.Item("SIRA")
                X_PLUNO.Rows.Add(RG_plu)
            Next

            For Each drx6 As DataRow In D_Stok.Select("a_user = '" & Val(KUL.KOD) & "'", "a_barkod")
                RG_bar = X_BARKOD.NewRow
                RG_bar.Item("a_bar") = drx6.Item("a_barkod")
                RG_bar.Item("a_sira") = drx6.Item("SIRA")
                X_BARKOD.Rows.Add(RG_bar)
            Next

        End If

        '------------------------------


        If Gonder_Cari.Checked = True Then

            SQL = ""
            SQL = "SELECT "
            SQL = SQL + " a_id, 0 As SIRA, a_kod, a_adi, a_fadres1, a_fadres2, a_fadres3, a_vd, a_vn, a_iskoran, a_grup1, a_grup2, a_grup3, a_barkod, a_fsehir, a_fpkod, a_ftel, a_fgsm, a_ffax, a_femail, a_fweb"
            SQL = SQL + " FROM " & KUL.tfrm & "cari"
            ' Only customers with a positive id are read, in id order.
            SQL = SQL + " WHERE (a_id > 0) "
            If CheckBox8.Checked = True Then SQL = SQL + " AND (a_kod Between '" & Replace(TextBox7.Text, "'", "''") & "' and '" & Replace(TextBox8.Text, "'", "''") & "')"
            If CheckBox9.Checked = True Then SQL = SQL + " AND (a_adi Between '" & Replace(TextBox9.Text, "'", "''") & "' and '" & Replace(TextBox10.Text, "'", "''") & "')"


            If CheckBox10.Checked = True Then SQL = SQL + " AND (a_cdate Between '" & TbTarih5.TarihUk & "' and '" & TbTarih6.TarihUk & "')"
            If CheckBox11.Checked = True Then SQL = SQL + " AND (a_mdate Between '" & TbTarih7.TarihUk & "' and '" & TbTarih8.TarihUk & "')"

            ' CheckBox12 and CheckBox13 require exact matches on a_htur and a_hgrp rather than a
            ' range.
            If CheckBox12.Checked = True Then SQL = SQL + " AND (a_htur = '" & Replace(TextBox11.Text, "'", "''") & "')"
            If CheckBox13.Checked = True Then SQL = SQL + " AND (a_hgrp = '" & Replace(TextBox12.Text, "'", "''") & "')"

            SQL = SQL + " ORDER BY a_id "

            Me.Cursor = Cursors.WaitCursor
            CARITAB = SQL_TABLO(SQL, "C", True, True, True)
            Me.Cursor = Cursors.Default

            ' Here a_id and a_sid are reused as a running sequence number and the customer's
            ' database id, not with their stock meanings. Both restart at 0 on every run.
            a_id = 0
            a_sid = 0


            For i = 0 To CARITAB.Rows.Count() - 1
                Bar = NULA(CARITAB, i, "a_kod")
                ' The sequence starts at 1, so three customers get SIRA 1, 2 and 3 in a_id order,
                ' while the row's a_id column keeps the database id.
                a_id = a_id + 1
                a_sid = NULN(CARITAB, i, "a_id")

                RC = D_Cari.NewRow
                RC.Item("a_user") = Val(KUL.KOD)
                RC.Item("SIRA") = a_id
                RC.Item("a_id") = a_sid
                RC.Item("a_kod") = NULA(CARITAB, i, "a_kod")
                RC.Item("a_adi") = NULA(CARITAB, i, "a_adi")
                RC.Item("a_fadres1") = NULA(CARITAB, i, "a_fadres1")
                RC.Item("a_fadres2") = NULA(CARITAB, i, "a_fadres2")
                RC.Item("a_fadres3") = NULA(CARITAB, i, "a_fadres3")
                RC.Item("a_vd") = NULA(CARITAB, i, "a_vd")
                RC.Item("a_vn") = NULA(CARITAB, i, "a_vn")
                ' The discount rate is written as 0 for every customer, even though a_iskoran is
                ' read from the database.
                RC.Item("a_iskoran") = 0
                RC.Item("a_grup1") = NULA(CARITAB, i, "a_grup1")
                RC.Item("a_grup2") = NULA(CARITAB, i, "a_grup2")
                RC.Item("a_grup3") = NULA(CARITAB, i, "a_grup3")
                ' The customer code doubles as its barcode.
                RC.Item("a_barkod") = Bar

                RC.Item("a_fsehir") = NULA(CARITAB, i, "a_fsehir")
                RC.Item("a_fpkod") = NULA(CARITAB, i, "a_fpkod")

                RC.Item("a_ftel") = NULA(CARITAB, i, "a_ftel")
                RC.Item("a_fgsm") = NULA(CARITAB, i, "a_fgsm")

                RC.Item("a_ffax") = NULA(CARITAB, i, "a_ffax")
                RC.Item("a_femail") = NULA(CARITAB, i, "a_femail")
                RC.Item("a_fweb") = NULA(CARITAB, i, "a_fweb")
                D_Cari.Rows.Add(RC)
            Next



            ' D_Cari_Plu is ordered by the database id and D_Cari_Kod by the code used as barcode;
            ' both take only the current user's rows.
            For Each drx As DataRow In D_Cari.Select("a_user = '" & Val(KUL.KOD) & "'", "a_id")
                RO_D_Cari_Plu = D_Cari_Plu.NewRow
                RO_D_Cari_Plu.Item("a_user") = Val(KUL.KOD)
                RO_D_Cari_Plu.Item("a_id") = drx.Item("a_id")
                RO_D_Cari_Plu.Item("a_sira") = drx.Item("SIRA")
                RO_D_Cari_Plu.Item("a_bar") = drx.Item("a_barkod")
                RO_D_Cari_Plu.Item("a_kod") = drx.Item("a_kod")
                RO_D_Cari_Plu.Item("a_adi") = drx.Item("a_adi")
                D_Cari_Plu.Rows.Add(RO_D_Cari_Plu)
            Next

            For Each drx2 As DataRow In D_Cari.Select("a_user = '" & Val(KUL.KOD) & "'", "a_barkod")
                RO_D_cari_Barkod = D_Cari_Kod.NewRow
                RO_D_cari_Barkod.Item("a_user") = Val(KUL.KOD)
                RO_D_cari_Barkod.Item("a_id") = drx2.Item("a_id")
                RO_D_cari_Barkod.Item("a_sira") = drx2.Item("SIRA")
                RO_D_cari_Barkod.Item("a_bar") = drx2.Item("a_barkod")
                RO_D_cari_Barkod.Item("a_kod") = drx2.Item("a_kod")
                RO_D_cari_Barkod.Item("a_adi") = drx2.Item("a_adi")
                D_Cari_Kod.Rows.Add(RO_D_cari_Barkod)
            Next

        End If

        ' The counts cover every row of D_Stok and D_Cari, not only the current user's.
        Label1.Text = "Stok : " & D_Stok.Rows.Count & "   Cari : " & D_Cari.Rows.Count

        ' Dispatch happens only after all tables above are filled. Each device row passes its own
        ' a_vklas, a_oe_klo, a_oe_mik and a_id to its routine.
        For i = 0 To Gonder_Tanim.Rows.Count() - 1

            If Gonder_Stok.Checked = True Then
                Select Case NULN(Gonder_Tanim, i, "a_chztur")
                    Case 100
                        Call Gonder_Stok_OL7000(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))

                    Case 101
                        Call Gonder_Stok_IBMENTR(NULA(Gonder_Tanim, i, "a_vklas"), NULN(Gonder_Tanim, i, "a_id"))

                    ' Types 102 and 304 have no stock routine in this Select; type 304 is handled
                    ' after the customer block.
                    Case 102

                    ' Type 103 is the only stock routine that also receives a_cklas, and type 101
                    ' gets only a_vklas and a_id.
                    Case 103
                        'SHARP(UP-8000)
                        Call Gonder_Stok_Sharp(NULA(Gonder_Tanim, i, "a_cklas"), NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 104
                        Call Gonder_Stok_HuginAir425TX(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 200

                        Call Gonder_Stok_CasLp1(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 201
                        Call Gonder_Stok_Ishida(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    ' Types 201 and 202 share the same routine with identical arguments.
                    Case 202
                        Call Gonder_Stok_Ishida(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 203
                        Call Gonder_Stok_Avery_Berkel(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 204
                        Call Gonder_Stok_DensiNETS(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 205
                        Call Gonder_Stok_DigiRM60(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 300
                        Call Gonder_Stok_Inter(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 301
                        Call Gonder_Stok_Wincore(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 302
                        Call Gonder_Stok_EPOS4000(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 303
                        Call Gonder_Stok_WincoreNPOS(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                    Case 304

                    Case 305
                        Call Gonder_Stok_IBM_Genius(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
                End Select
            End If


            ' Customer data goes only to types 300, 301, 302, 303 and 305, and those routines
            ' receive just a_vklas.
            If Gonder_Cari.Checked = True Then
                Select Case NULN(Gonder_Tanim, i, "a_chztur")
                    Case 300
                        Call Gonder_Cari_Inter(NULA(Gonder_Tanim, i, "a_vklas"))

                    Case 301
                        Call Gonder_Cari_Wincore(NULA(Gonder_Tanim, i, "a_vklas"))
                    Case 302
                        Call Gonder_Cari_EPOS4000(NULA(Gonder_Tanim, i, "a_vklas"))
                    Case 303

                        Call Gonder_Cari_WincoreNPOS(NULA(Gonder_Tanim, i, "a_vklas"))
                    Case 304

                    Case 305

                        Call Gonder_Cari_IBM_Genius(NULA(Gonder_Tanim, i, "a_vklas"))
                End Select
            End If

            ' Gonder_Stok_NCR runs whenever the row's type is 304, whichever of the two check
            ' boxes is set, and after that device's customer step.
            If NULN(Gonder_Tanim, i, "a_chztur") = 304 Then
                Call Gonder_Stok_NCR(NULA(Gonder_Tanim, i, "a_vklas"), NULA(Gonder_Tanim, i, "a_oe_klo"), NULA(Gonder_Tanim, i, "a_oe_mik"), NULN(Gonder_Tanim, i, "a_id"))
            End If
        Next

        ' Control files are written only after every device has had its export routines called.
        ' Each file goes to the path in a_cklas, and opening it for Output replaces any previous
        ' content.
        For i = 0 To Gonder_Tanim.Rows.Count() - 1
            Select Case NULN(Gonder_Tanim, i, "a_chztur")

                Case 300
                    bayraklama = "0"
                    If Gonder_Stok.Checked = True Then bayraklama1 = "1" Else bayraklama1 = "0"
                    If Gonder_Cari.Checked = True Then bayraklama2 = "1" Else bayraklama2 = "0"
                    Try
                        FileOpen(1, NULA(Gonder_Tanim, i, "a_cklas"), OpenMode.Output, OpenAccess.Write)
                        ' The line is "114", then 0, a stock flag and a customer flag, followed by
                        ' zeros. Stock only gives "114010" plus the trailing zeros.
                        PrintLine(1, "114" + bayraklama + bayraklama1 + bayraklama2 + "0000000000000000000000000000")
                        FileClose(1)
                    Catch ex As Exception
                        ' A failure replaces the count text in Label1 with the error message, and
                        ' the loop goes on to the next device.
                        Label1.Text = ex.Message
                    End Try
                Case 301
                    bayraklama = ""
                    ' Stock adds two pipe-terminated entries and customers add one, so both
                    ' checked gives "1,7,,,,,,|1,16,,,,,,|1,8,,,,,,|". Print writes it without a
                    ' line ending, unlike the other types.
                    If Gonder_Stok.Checked = True Then bayraklama = "1,7,,,,,,|1,16,,,,,,|" Else bayraklama = ""
                    If Gonder_Cari.Checked = True Then bayraklama1 = "1,8,,,,,,|" Else bayraklama1 = ""

                    Try
                        FileOpen(1, NULA(Gonder_Tanim, i, "a_cklas"), OpenMode.Output, OpenAccess.Write)
                        Print(1, bayraklama + bayraklama1)
                        FileClose(1)
                    Catch ex As Exception
                        Label1.Text = ex.Message
                    End Try
                Case 302
                    Try
                        FileOpen(1, NULA(Gonder_Tanim, i, "a_cklas"), OpenMode.Output, OpenAccess.Write)

                        bayraklama = ""
                        bayraklama1 = ""
                        X = "1"
                        If Gonder_Stok.Checked = True Then bayraklama = "07" Else bayraklama = "00"
                        ' Both branches give "00", so for type 302 only the stock box changes the
                        ' line. Stock checked yields "107000000000000"; otherwise the line is
                        ' "100000000000000".
                        If Gonder_Cari.Checked = True Then bayraklama1 = "00" Else bayraklama1 = "00"
                        X = "1" + bayraklama + bayraklama1 + "0000000000"
                        PrintLine(1, X)
                        FileClose(1)
                    Catch ex As Exception
                        Label1.Text = ex.Message
                    End Try
                Case 303

                    Try
                        FileOpen(1, NULA(Gonder_Tanim, i, "a_cklas"), OpenMode.Output, OpenAccess.Write)
                        X = ""
                        ' Each record is padded with spaces to 84 characters (18 + 66, or 17 +
                        ' 67), and the records are joined on one line. The customer record comes
                        ' first when both boxes are checked.
                        If Gonder_Cari.Checked = True Then X = "0599POOLCUST.DAT@1" + New String(" "c, 66)
                        If Gonder_Stok.Checked = True Then
                            X = X + "0199POOLPLU.DAT@1" + New String(" "c, 67)
                            X = X + "0399POOLCST.DAT@1" + New String(" "c, 67)
                        End If

                        PrintLine(1, X)
                        FileClose(1)
                    Catch ex As Exception
                        Label1.Text = ex.Message
                    End Try

            End Select
        Next

        ' The message appears after the control-file pass even if some file writes failed.
        MsgBox("Veriler Hazırlandı.")

    End Sub


End Class
