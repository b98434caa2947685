' Lists invoice-closing batches from faturakapat for a date range, one grid row per date and
' device, and undoes the ones the user selects. Button1 fills the grid, Button2 and Button3 select
' or clear every row, and Button4 passes each selected row's device id and date to ENT_IPTAL and
' then sets a_entegre to 'H' in the matching sys_hrmas rows. ENT_IPTAL removes each linked invoice
' and reverses its quantities and balances through BG calls whose mode strings end in "-", then
' removes any linked KASA or BANKA movement and its counterpart, and finally the faturakapat row
' itself. After the loop, Button4 reruns Button1 so the grid shows what is left.
Imports eyaz.eyazdll4


Public Class Kasa_Ent_Ipt
    ''' <summary>
    ''' Closing the form disposes it outright instead of hiding it.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Dispose()
    End Sub

    Private Sub Kasa_Ent_Ipt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The two date boxes are set up the same way, and each names the other as both ENT_GIT and
        ' YUK_GIT, which links them as a pair.
        TbTarih1.Yukle("TbTarih1", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih2.Yukle("TbTarih2", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)

        TbTarih1.ENT_GIT = TbTarih2
        TbTarih1.YUK_GIT = TbTarih2
        TbTarih2.ENT_GIT = TbTarih1
        TbTarih2.YUK_GIT = TbTarih1

        Dim IZ As New IZGARA2()
        Dim FONT_IZGARA = New Font("Arial", 9, FontStyle.Regular)

        ' DataPropertyName values must match the column names returned by the Button1 query. The
        ' device id column has width 0, but Button4 still reads a_cihazid from it through NULN.
        IZ.Kolon_Ekle(DGV1, "T", 0, "Tarih", "a_tarih", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT_IZGARA)
        IZ.Kolon_Ekle(DGV1, "T", 1, "Cihaz Id", "a_cihazid", 0, "", "", 0, True, False, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT_IZGARA)
        IZ.Kolon_Ekle(DGV1, "T", 2, "Cihaz Kodu", "a_kod", 100, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT_IZGARA)
        IZ.Kolon_Ekle(DGV1, "T", 3, "Cihaz Adı", "a_adi", 300, "", "", 0, True, True, Color.WhiteSmoke, Color.Black, DataGridViewColumnSortMode.Automatic, FONT_IZGARA)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL As String = ""

        SQL = ""
        ' KUL.tper prefixes the faturakapat table and KUL.tfrm prefixes sys_cihaz, so the two
        ' tables can sit under different prefixes.
        SQL = "SELECT " & KUL.tper & "faturakapat.a_tarih, " & KUL.tper & "faturakapat.a_cihazid, " & KUL.tfrm & "sys_cihaz.a_kod, " & KUL.tfrm & "sys_cihaz.a_adi"
        SQL += " FROM " & KUL.tper & "faturakapat INNER JOIN"
        SQL += " " & KUL.tfrm & "sys_cihaz ON " & KUL.tper & "faturakapat.a_cihazid = " & KUL.tfrm & "sys_cihaz.a_id"
        ' BETWEEN includes both end dates, and TarihUk supplies both bounds as text inside quotes.
        SQL += " WHERE " & KUL.tper & "faturakapat.a_tarih BETWEEN '" & TbTarih1.TarihUk() & "' AND '" & TbTarih2.TarihUk() & "'"
        ' Grouping on all four selected columns merges faturakapat rows that share a date and
        ' device. For example, three closing rows for one device on one day show as a single grid
        ' row, and Button4 later undoes all three together.
        SQL += " GROUP BY " & KUL.tper & "faturakapat.a_tarih, " & KUL.tper & "faturakapat.a_cihazid, " & KUL.tfrm & "sys_cihaz.a_kod, " & KUL.tfrm & "sys_cihaz.a_adi"
        DGV1.DataSource = SQL_TABLO(SQL, "T", False, False, False)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim SAY As Int32 = 0
        ' Selects every grid row, which readies a full-range undo through Button4.
        For SAY = 0 To DGV1.Rows.Count - 1
            DGV1.Rows(SAY).Selected = True
        Next SAY
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim SAY As Int32 = 0
        For SAY = 0 To DGV1.Rows.Count - 1
            DGV1.Rows(SAY).Selected = False
        Next SAY
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SQL As String = ""
        Dim CIHAZ As Int64 = 0
        Dim ISTAR As String = ""
        Dim SAY As Int32 = 0

        ' Without a selected row, the user is warned and nothing is changed.
        If DGV1.SelectedRows.Count = 0 Then
            MKUTU("Silinmek İstenilen Entegrasyonlar Seşilmemiş.", "T", "Uyarı")
            TbTarih1.Focus()
            Exit Sub
        End If

        ' FARE is called with 1 before the loop and with 0 after it.
        FARE(Me, 1)
        ' Walks every row and tests Selected, so batches are handled in grid order rather than in
        ' the order they were picked.
        For SAY = 0 To DGV1.Rows.Count - 1
            If DGV1.Rows(SAY).Selected = True Then
                CIHAZ = NULN(DGV1, SAY, "a_cihazid")
                ISTAR = NULA(DGV1, SAY, "a_tarih")
                ' Each batch is undone first. Only after that are the matching sys_hrmas rows for
                ' the same device and date flagged 'H'.
                ENT_IPTAL(CIHAZ, ISTAR)
                SQL = ""
                SQL = "UPDATE " & KUL.tfrm & "sys_hrmas"
                SQL += " SET a_entegre = 'H' "
                SQL += " WHERE (a_cihaz = " & CIHAZ & ") AND (a_tarih = '" & TTAR.TR2UK(ISTAR) & "')"
                SQL_KOS(SQL, False)
            End If
        Next SAY
        FARE(Me, 0)
        MKUTU("Seçilen Entegrasyon Hareketleri Silindi.", "T", "Uyarı")
        ' Rerunning the list with the same range drops the batches that were just removed.
        Button1.PerformClick()
        TbTarih1.Focus()
    End Sub
    ''' <summary>
    ''' Undoes every faturakapat row for one device and date. CIHAZ is the device id, and ISTAR is
    ''' the date in the grid's text form, converted with TTAR.TR2UK for each query.
    ''' </summary>
    Public Sub ENT_IPTAL(CIHAZ As Int64, ISTAR As String)
        Dim SQL As String = ""
        Dim tk As New DataTable
        Dim tk1 As New DataTable
        Dim r As Int32 = 0
        Dim r1 As Int32 = 0
        Dim TURK As Int64 = 0
        Dim IDK As Int64 = 0
        Dim MEK As Double = 0
        Dim ISTR As String = "C"
        Dim CARID As Int64 = 0
        Dim FTTUT As Double = 0
        ' TR is created once and its fields are overwritten for each invoice.
        Dim TR As New TERS_ISLEM
        Dim MAS As String = "stkcmas"
        Dim DET As String = "stkcdet"

        ' Each faturakapat row names an invoice (a_ftur, a_fid, a_sira) and may also name a
        ' payment document (a_evrak, a_etur, a_eid). Rows are handled in a_ftur, a_fid order.
        SQL = "SELECT a_ftur, a_fid, a_sira, a_evrak, a_refid, a_etur, a_eid, a_cstur, a_masterid, a_cihazid, a_tarih, a_ack, a_tutar"
        SQL += " FROM " & KUL.tper & "faturakapat"
        SQL += " WHERE (a_cihazid = " & CIHAZ & ") AND (a_tarih = '" & TTAR.TR2UK(ISTAR) & "')"
        SQL += " ORDER BY a_ftur, a_fid"
        tk = SQL_TABLO(SQL, "T", False, False, False)
        For r = 0 To tk.Rows.Count - 1


            CARID = 0
            FTTUT = 0
            SQL = ""
            SQL = "SELECT a_gc, a_tur, a_id, a_cari_id, a_tuttop, a_kod, a_bno, a_ack, a_tarih, a_vadetarihi"
            SQL += " FROM " & KUL.tper & "stkhmas"
            SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
            tk1 = SQL_TABLO(SQL, "T", False, False, False)
            ' This block runs only while the invoice header still exists in stkhmas. If two
            ' closing rows point to the same invoice with different a_sira, the first pass deletes
            ' the header, so the second pass skips the stock and balance reversal and does not
            ' repeat it.
            If tk1.Rows.Count <> 0 Then
                CARID = NULN(tk1, 0, "a_cari_id")
                FTTUT = NULD(tk1, 0, "a_tuttop")

                ' TR is filled from the header before the header is deleted a few lines below.
                TR.T03_T_ID = NULN(tk1, 0, "a_cari_id")
                TR.T04_ISLEM_NO = NULA(tk1, 0, "a_kod")
                TR.T05_BELGE_NO = NULA(tk1, 0, "a_bno")
                TR.T06_REF_ID = NULN(tk1, 0, "a_cari_id")
                TR.T07_TARIH = NULA(tk1, 0, "a_tarih")
                TR.T08_ACK = NULA(tk1, 0, "a_ack")
                TR.T09_MEBLA = NULD(tk1, 0, "a_tuttop")
                TR.T10_YER = "FATURA"
                TR.T11_YER_ID = NULN(tk1, 0, "a_id")
                TR.T12_YER_TUR = NULN(tk1, 0, "a_tur")
                TR.T13_TIP = "FATURA"
                TR.T14_VTARIH = NULA(tk1, 0, "a_vadetarihi")

                ' Invoice type 12 gets mode "G" on stkcmas/stkcdet, type 88 gets "G" on
                ' stkgmas/stkgdet, and any other type gets "C" on stkcmas/stkcdet. For example,
                ' a_ftur 88 reads and deletes its lines from the stkgdet table.
                Select Case NULN(tk, r, "a_ftur")
                    Case 12
                        ISTR = "G"
                        MAS = "stkcmas"
                        DET = "stkcdet"
                    Case 88
                        ISTR = "G"
                        MAS = "stkgmas"
                        DET = "stkgdet"
                    Case Else
                        ISTR = "C"
                        MAS = "stkcmas"
                        DET = "stkcdet"
                End Select

                SQL = ""
                ' Deleting from stkhmas and stkhdet first does not lose the quantities, because
                ' the lines reversed below are read from the DET table, not from stkhdet.
                SQL = "DELETE FROM " & KUL.tper & "stkhmas"
                SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
                SQL_KOS(SQL, False)


                SQL = ""
                SQL = "DELETE FROM " & KUL.tper & "stkhdet"
                SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
                SQL_KOS(SQL, False)

                SQL = ""
                SQL = "SELECT a_tur, a_id, a_sira, a_stok_id, a_ambar_id, a_mik"
                SQL += " FROM " & KUL.tper & DET
                SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
                tk1 = SQL_TABLO(SQL, "T", False, False, False)
                ' Each detail line's quantity goes to both stok_miktar and depo_stok_miktar, with
                ' "G-" or "C-" chosen by ISTR.
                For r1 = 0 To tk1.Rows.Count - 1
                    Dim _STKID As Int64 = NULN(tk1, r1, "a_stok_id")
                    Dim _AMBID As Int64 = NULN(tk1, r1, "a_ambar_id")
                    Dim _MIK As Double = NULD(tk1, r1, "a_mik")
                    If ISTR = "G" Then
                        BG.stok_miktar(_STKID, _MIK, "G-")
                        BG.depo_stok_miktar(_AMBID, _STKID, _MIK, "G-")
                    End If
                    If ISTR = "C" Then
                        BG.stok_miktar(_STKID, _MIK, "C-")
                        BG.depo_stok_miktar(_AMBID, _STKID, _MIK, "C-")
                    End If
                Next r1


                ' The account update uses the CARID and FTTUT saved from the header, and it runs
                ' only when ISLEM_SIL returns True. Mode "C" sends "B-" and mode "G" sends "A-".
                If TR.ISLEM_SIL(NULN(tk, r, "a_ftur"), NULN(tk, r, "a_fid")) = True Then
                    If ISTR = "C" Then
                        BG.cari_guncelle(CARID, FTTUT, "B-")
                    End If
                    If ISTR = "G" Then
                        BG.cari_guncelle(CARID, FTTUT, "A-")
                    End If
                End If

                SQL = ""
                ' MAS and DET are deleted last, after their lines have been read for the stock
                ' reversal.
                SQL = "DELETE FROM " & KUL.tper & MAS
                SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
                SQL_KOS(SQL, False)

                SQL = ""
                SQL = "DELETE FROM " & KUL.tper & DET
                SQL += " WHERE (a_tur = " & NULN(tk, r, "a_ftur") & ") AND (a_id = " & NULN(tk, r, "a_fid") & ")"
                SQL_KOS(SQL, False)

            End If

            ' These locals have initializers inside the loop body, so they reset to 0 or empty for
            ' every faturakapat row. ETURK and EIDK therefore never carry over from an earlier
            ' row.
            Dim EVTU As Int64 = 0
            Dim EVID As Int64 = 0
            Dim ISLOK As String = ""
            Dim TAH As New DataTable
            Dim TAH1 As New DataTable
            Dim ETURK As Int64 = 0
            Dim EIDK As Int64 = 0
            Dim CRVID As Int64 = 0
            Dim KISID As Int64 = 0
            Dim BNKID As Int64 = 0
            Dim PERID As Int64 = 0

            Dim REFKID As Int64 = 0
            Dim MEBKA As Double = 0

            ' The KASA branch reads the movement named by a_etur and a_eid. It takes the reference
            ' id, cash box id and amount from its first row.
            If NULA(tk, r, "a_evrak") = "KASA" Then
                EVTU = NULN(tk, r, "a_etur")
                EVID = NULN(tk, r, "a_eid")

                SQL = ""
                SQL = "SELECT a_tur, a_id, a_kasa_id, a_cari_id, a_banka_id, a_personel_id, a_ref_id, a_tarih, a_mebla, a_yer, a_yerid, a_yertur"
                SQL += " FROM " & KUL.tper & "nakitgc"
                SQL += " WHERE (a_tur = " & EVTU & ") AND (a_id = " & EVID & ")"
                TAH1 = SQL_TABLO(SQL, "T", False, False, False)
                REFKID = NULN(TAH1, 0, "a_ref_id")
                KISID = NULN(TAH1, 0, "a_kasa_id")
                MEBKA = NULD(TAH1, 0, "a_mebla")


                ' The counterpart is a movement of a different type whose a_yertur and a_yerid
                ' point back to this one. Only the first match is kept.
                SQL = ""
                SQL = "select a_tur, a_id"
                SQL += " from " & KUL.tper & "nakitgc"
                SQL += " where a_tur <> " & EVTU & " and a_yertur = " & EVTU & " and a_yerid = " & EVID & ""
                tk1 = SQL_TABLO(SQL, "T", False, False, False)
                If tk1.Rows.Count <> 0 Then
                    ETURK = NULN(tk1, 0, "a_tur")
                    EIDK = NULN(tk1, 0, "a_id")
                End If

                ' The direction comes from a_gc in the maxid row for this movement type. "G" sends
                ' "A-" for the account and "B-" for the cash box, and "C" sends the opposite pair.
                ' Any other value changes no balance, but both deletes still run.
                ISLOK = Trim(VT_BILGI(KUL.tper & "maxid", "a_id", "a_gc", EVTU))

                If ISLOK = "G" Then
                    BG.cari_guncelle(REFKID, MEBKA, "A-")
                    BG.kasa_guncelle(KISID, MEBKA, "B-")
                End If
                If ISLOK = "C" Then
                    BG.cari_guncelle(REFKID, MEBKA, "B-")
                    BG.kasa_guncelle(KISID, MEBKA, "A-")
                End If

                SQL = ""
                SQL = "DELETE "
                SQL += " FROM " & KUL.tper & "nakitgc "
                SQL += " WHERE a_tur=" & EVTU & " AND a_id=" & EVID & ";"
                ' The counterpart is deleted only if the first delete succeeds. When no
                ' counterpart was found, ETURK and EIDK stay 0, so the second delete uses a_tur 0
                ' and a_id 0.
                If SQL_KOS(SQL) = True Then
                    SQL = ""
                    SQL = "DELETE "
                    SQL += " FROM " & KUL.tper & "nakitgc "
                    SQL += " WHERE a_tur=" & ETURK & " AND a_id=" & EIDK & ";"
                    If SQL_KOS(SQL) = True Then
                    End If
                End If
            End If

            ' The BANKA branch finds the record and its counterpart the same way as KASA, but it
            ' takes the bank id instead of the cash box id.
            If NULA(tk, r, "a_evrak") = "BANKA" Then
                EVTU = NULN(tk, r, "a_etur")
                EVID = NULN(tk, r, "a_eid")

                SQL = ""
                SQL = "SELECT a_tur, a_id, a_kasa_id, a_cari_id, a_banka_id, a_personel_id, a_ref_id, a_tarih, a_mebla, a_yer, a_yerid, a_yertur"
                SQL += " FROM " & KUL.tper & "nakitgc"
                SQL += " WHERE (a_tur = " & EVTU & ") AND (a_id = " & EVID & ")"
                TAH1 = SQL_TABLO(SQL, "T", False, False, False)
                REFKID = NULN(TAH1, 0, "a_ref_id")
                BNKID = NULN(TAH1, 0, "a_banka_id")
                MEBKA = NULD(TAH1, 0, "a_mebla")


                SQL = ""
                SQL = "select a_tur, a_id"
                SQL += " from " & KUL.tper & "nakitgc"
                SQL += " where a_tur <> " & EVTU & " and a_yertur = " & EVTU & " and a_yerid = " & EVID & ""
                tk1 = SQL_TABLO(SQL, "T", False, False, False)
                If tk1.Rows.Count <> 0 Then
                    ETURK = NULN(tk1, 0, "a_tur")
                    EIDK = NULN(tk1, 0, "a_id")
                End If

                ISLOK = Trim(VT_BILGI(KUL.tper & "maxid", "a_id", "a_gc", EVTU))

                ' Here the direction comes from the movement type itself. Type 65 sends "B-" for
                ' the bank and "A-" for the account, and type 28 the reverse. Any other type
                ' changes no balance before the deletes.
                If EVTU = 65 Then
                    BG.banka_guncelle(BNKID, MEBKA, "B-")
                    BG.cari_guncelle(REFKID, MEBKA, "A-")
                End If
                If EVTU = 28 Then
                    BG.banka_guncelle(BNKID, MEBKA, "A-")
                    BG.cari_guncelle(REFKID, MEBKA, "B-")
                End If

                SQL = ""
                SQL = "DELETE "
                SQL += " FROM " & KUL.tper & "nakitgc "
                SQL += " WHERE a_tur=" & EVTU & " AND a_id=" & EVID & ";"
                If SQL_KOS(SQL) = True Then
                    SQL = ""
                    SQL = "DELETE "
                    SQL += " FROM " & KUL.tper & "nakitgc "
                    SQL += " WHERE a_tur=" & ETURK & " AND a_id=" & EIDK & ";"
                    If SQL_KOS(SQL) = True Then
                    End If
                End If
            End If

            ' The faturakapat row is deleted by a_ftur, a_fid and a_sira whichever branches above
            ' ran, even when its invoice header was already gone.
            SQL = "DELETE "
            SQL += " FROM " & KUL.tper & "faturakapat"
            SQL += " WHERE (a_ftur = " & NULN(tk, r, "a_ftur") & ") AND (a_fid = " & NULN(tk, r, "a_fid") & ") AND (a_sira = " & NULN(tk, r, "a_sira") & ") "
            SQL_KOS(SQL, False)

        Next r

    End Sub


End Class
