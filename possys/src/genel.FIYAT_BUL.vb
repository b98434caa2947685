' Looks up one unit price for a stock item, choosing the method from the mode string TUR. The
' price comes either from the stock card itself or from the stock movement history. The stock and
' cari codes are first resolved to ids. One Select Case branch then builds a SQL string, runs it
' through SQL_TABLO, and reads the first returned row with NULD or NULN. Card modes return a
' stored price column, optionally multiplied by doviz_kuru for TARIH. History modes return the
' latest matching movement's price, an average over movements, or a quantity-weighted total. Table
' names are formed by prefixing KUL.tfrm (stok) or KUL.tper (stkhdet, maxid), so those values must
' be set before any call.
Imports eyaz.eyazdll4
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports ELisansExtensions
Imports ELisansController

Partial Module genel


    ''' <summary>
    ''' SKOD is matched against stok.a_kod, and CARI against cari.a_kod. TARIH is used only as the
    ''' second argument to doviz_kuru. doviz_cevrimi is consulted only by modes 0, 1, 9 and 16 to
    ''' 21. The result is 0 whenever no branch matches TUR or the chosen query returns no row.
    ''' </summary>
    Public Function FIYAT_BUL(ByVal TUR As String, ByVal SKOD As String, ByVal CARI As String, ByVal TARIH As String, ByVal doviz_cevrimi As Boolean) As Double
        Dim SQL As String
        Dim DT As DataTable = New DataTable

        ' Trimming lets a value such as " 3" still match the string Case labels "0" to "11".
        TUR = Trim(TUR)
        ' The stock id is resolved once, before the branch, because every history query filters
        ' stkhdet.a_stok_id by this number rather than by code. It is concatenated into SQL as a
        ' number, so no quoting is needed.
        Dim sid As Long = Val(VT_BILGI(KUL.tfrm & "stok", "a_kod", "a_id", SKOD))
        ' The cari id is resolved for every mode, but only modes 4, 5, 14 and 15 put it into their
        ' WHERE clause.
        Dim cid As Long = Val(VT_BILGI(KUL.tfrm & "cari", "a_kod", "a_id", CARI))

        ' Setting the return value up front makes every branch that finds no row, and any TUR
        ' outside 0 to 25, fall through to 0.
        FIYAT_BUL = 0
        ' Modes 0, 1, 8, 9 and 16 to 21 read the stok card. Modes 2 to 7 and 10 to 15 read
        ' individual stkhdet movements. Modes 22 to 25 aggregate stkhdet through maxid.
        Select Case TUR
            ' Mode 0 returns the card's a_sfiyat. When conversion is requested and a_sfkurid is
            ' nonzero, that price is multiplied by doviz_kuru(a_sfkurid, TARIH).
            Case "0"
                SQL = ""
                SQL = "SELECT a_kod, a_afkurid, a_sfkurid, a_sfiyat as Fiyat"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                ' Single quotes in the code are doubled so the code stays a valid T-SQL string
                ' literal inside the concatenated query.
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                ' Only the first row is read, so if several stok rows shared a code, the one
                ' returned first would be used.
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                    If doviz_cevrimi Then
                        ' A zero currency id means the price is used as stored, with no
                        ' multiplication.
                        If NULN(DT, 0, "a_sfkurid") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_sfkurid"), TARIH)
                    End If
                End If
            ' Mode 1 mirrors mode 0 but reads a_afiyat and pairs it with a_afkurid for the
            ' optional conversion.
            Case "1"
                SQL = ""
                SQL = "SELECT a_kod, a_afkurid, a_sfkurid, a_afiyat as Fiyat"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_afkurid") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_afkurid"), TARIH)
                    End If
                End If
            ' Mode 2 takes the unit price a_brmfiy from the newest movement of this stock whose
            ' a_tur is 10, 11, 40 or 41. Only the selected Fiyat column is used; the joined stok
            ' columns are not read in this branch.
            Case "2"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                ' The a_tur list is the only thing that separates this mode from mode 3. Mode 3
                ' uses 17, 54 and 43 instead.
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 10 or " & KUL.tper & "stkhdet.a_tur = 11  or " & KUL.tper & "stkhdet.a_tur = 40  or " & KUL.tper & "stkhdet.a_tur = 41)"
                ' Rows with a zero unit price are skipped, so the newest priced movement wins even
                ' if later unpriced ones exist.
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                ' Sorting by a_tarih descending with TOP 1 keeps only the most recent qualifying
                ' movement.
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                End If
            ' Mode 3 is mode 2 with a different a_tur set (17, 54, 43). It also returns the raw
            ' a_brmfiy with no markup or conversion.
            Case "3"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 17 or " & KUL.tper & "stkhdet.a_tur = 54  or " & KUL.tper & "stkhdet.a_tur = 43)"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                End If
            ' Mode 4 returns the unit price of the newest movement of this stock for this cari
            ' with a_gc 'C'. No a_tur or nonzero-price filter is applied, so a zero a_brmfiy can
            ' be returned.
            Case "4"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                ' This is the only place, besides modes 5, 14 and 15, where cid restricts the
                ' rows. The same stock with another cari does not count.
                SQL = SQL & " WHERE (" & KUL.tper & "stkhdet.a_gc = 'C') AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ") AND (" & KUL.tper & "stkhdet.a_cari_id = " & cid & ")"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                End If
            ' Mode 5 is mode 4 restricted to a_gc 'G' movements instead of 'C'.
            Case "5"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE (" & KUL.tper & "stkhdet.a_gc = 'G') AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ") AND (" & KUL.tper & "stkhdet.a_cari_id = " & cid & ")"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "Fiyat")
                End If
            ' Mode 6 averages a_brmfiy over all 'C' movements of this stock in the listed a_tur
            ' set. It runs two queries: one for the count and one for the sum.
            Case "6"
                SQL = ""
                ' The count is taken per (a_gc, a_stok_id) group. The HAVING clause then keeps
                ' only the single group for 'C' and this stock, so at most one row returns.
                SQL = "SELECT a_gc, a_stok_id, COUNT(a_gc) AS adet"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet"
                SQL = SQL & " Where ("
                SQL = SQL & " a_tur = 10 or "
                SQL = SQL & " a_tur = 11 or "
                SQL = SQL & " a_tur = 14 or "
                SQL = SQL & " a_tur = 16 or "
                SQL = SQL & " a_tur = 16 or "
                SQL = SQL & " a_tur = 70 or "
                SQL = SQL & " a_tur = 75 or "
                SQL = SQL & " a_tur = 40 or "
                SQL = SQL & " a_tur = 41 or "
                SQL = SQL & " a_tur = 42 ) "
                SQL = SQL & " GROUP BY a_gc, a_stok_id"
                ' Filtering in HAVING rather than WHERE gives the same single group, because both
                ' grouping columns are fixed there.
                SQL = SQL & " HAVING (a_gc = 'C') AND (a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                ' A returned row means the group exists, so s_adet is at least 1 and the later
                ' division has a nonzero divisor.
                If DT.Rows.Count > 0 Then
                    Dim s_adet As Double = NULD(DT, 0, "adet")
                    SQL = ""
                    ' The sum uses the same a_tur list and group filter as the count, so both
                    ' figures describe the same set of rows.
                    SQL = "SELECT a_gc, a_stok_id, SUM(a_brmfiy) AS toplam"
                    SQL = SQL & " FROM " & KUL.tper & "stkhdet"
                    SQL = SQL & " Where ("
                    SQL = SQL & " a_tur = 10 or "
                    SQL = SQL & " a_tur = 11 or "
                    SQL = SQL & " a_tur = 14 or "
                    SQL = SQL & " a_tur = 16 or "
                    SQL = SQL & " a_tur = 16 or "
                    SQL = SQL & " a_tur = 70 or "
                    SQL = SQL & " a_tur = 75 or "
                    SQL = SQL & " a_tur = 40 or "
                    SQL = SQL & " a_tur = 41 or "
                    SQL = SQL & " a_tur = 42 ) "
                    SQL = SQL & " GROUP BY a_stok_id, a_gc"
                    SQL = SQL & " HAVING (a_gc = 'C') AND (a_stok_id = " & sid & ")"
                    DT = SQL_TABLO(SQL)
                    If DT.Rows.Count > 0 Then
                        Dim s_toplam As Double = NULD(DT, 0, "toplam")
                        ' This is an unweighted mean of unit prices. For example, four movements
                        ' priced 10, 20, 30 and 40 give 100 / 4 = 25, whatever quantities they
                        ' carried. Zero-priced rows are counted too.
                        FIYAT_BUL = s_toplam / s_adet
                    End If
                End If
            ' Mode 7 is mode 6 for a_gc 'G' over its own a_tur list (17, 18, 19, 21, 22, 54, 71,
            ' 43, 44).
            Case "7"
                SQL = ""
                SQL = "SELECT a_gc, a_stok_id, COUNT(a_gc) AS adet"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet"
                SQL = SQL & " Where ("
                SQL = SQL & " a_tur = 17 or "
                SQL = SQL & " a_tur = 18 or "
                SQL = SQL & " a_tur = 19 or "
                SQL = SQL & " a_tur = 21 or "
                SQL = SQL & " a_tur = 22 or "
                SQL = SQL & " a_tur = 54 or "
                SQL = SQL & " a_tur = 71 or "
                SQL = SQL & " a_tur = 43 or "
                SQL = SQL & " a_tur = 44 ) "
                SQL = SQL & " GROUP BY a_gc, a_stok_id"
                ' Only 'G' movements for this stock form the single kept group. The second query
                ' below repeats this filter, so its sum matches this count.
                SQL = SQL & " HAVING (a_gc = 'G') AND (a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    Dim s_adet As Double = NULD(DT, 0, "adet")
                    SQL = ""
                    SQL = "SELECT a_gc, a_stok_id, SUM(a_brmfiy) AS toplam"
                    SQL = SQL & " FROM " & KUL.tper & "stkhdet"
                    SQL = SQL & " Where ("
                    SQL = SQL & " a_tur = 17 or "
                    SQL = SQL & " a_tur = 18 or "
                    SQL = SQL & " a_tur = 19 or "
                    SQL = SQL & " a_tur = 21 or "
                    SQL = SQL & " a_tur = 22 or "
                    SQL = SQL & " a_tur = 54 or "
                    SQL = SQL & " a_tur = 71 or "
                    SQL = SQL & " a_tur = 43 or "
                    SQL = SQL & " a_tur = 44 ) "
                    SQL = SQL & " GROUP BY a_stok_id, a_gc"
                    SQL = SQL & " HAVING (a_gc = 'G') AND (a_stok_id = " & sid & ")"
                    DT = SQL_TABLO(SQL)
                    If DT.Rows.Count > 0 Then
                        Dim s_toplam As Double = NULD(DT, 0, "toplam")
                        ' Same mean as mode 6. For example, three 'G' movements priced 12, 15 and
                        ' 18 give 45 / 3 = 15.
                        FIYAT_BUL = s_toplam / s_adet
                    End If
                End If
            ' Mode 8 reads a_sfiyat and raises it by a_fcarp percent. It then multiplies by
            ' doviz_kuru whenever a_sfkurid is nonzero.
            Case "8"
                SQL = ""
                SQL = "SELECT a_kod, a_fcarp, a_afkurid, a_sfkurid, a_sfiyat as Fiyat"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The markup is Fiyat + Fiyat / 100 * a_fcarp. For example, a price of 200
                    ' with a_fcarp 18 gives 200 + 2 * 18 = 236. An a_fcarp of 0 leaves the price
                    ' unchanged.
                    FIYAT_BUL = NULD(DT, 0, "Fiyat") + ((NULD(DT, 0, "Fiyat") / 100) * NULN(DT, 0, "a_fcarp"))
                    ' The multiplication applies to the marked-up price, so a rate of 1.5 would
                    ' turn 236 into 354.
                    If NULN(DT, 0, "a_sfkurid") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_sfkurid"), TARIH)
                End If
            ' Mode 9 is the a_afiyat counterpart of mode 8. Its conversion by a_afkurid happens
            ' only when doviz_cevrimi is set.
            Case "9"
                SQL = ""
                SQL = "SELECT a_kod, a_fcarp, a_afkurid, a_sfkurid, a_afiyat as Fiyat"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The percentage formula matches mode 8. For example, a_afiyat 50 with a_fcarp
                    ' 10 gives 50 + 0.5 * 10 = 55.
                    FIYAT_BUL = NULD(DT, 0, "Fiyat") + ((NULD(DT, 0, "Fiyat") / 100) * NULN(DT, 0, "a_fcarp"))
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_afkurid") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_afkurid"), TARIH)
                    End If
                End If
            ' Mode 10 runs the same query as mode 2 and then applies the stock's a_fcarp markup.
            ' Here the joined stok column is actually used.
            Case "10"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 10 or " & KUL.tper & "stkhdet.a_tur = 11  or " & KUL.tper & "stkhdet.a_tur = 40  or " & KUL.tper & "stkhdet.a_tur = 41)"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' For example, a last a_brmfiy of 80 with a_fcarp 25 gives 80 + 0.8 * 25 =
                    ' 100. No currency conversion is applied in this mode.
                    FIYAT_BUL = NULD(DT, 0, "Fiyat") + ((NULD(DT, 0, "Fiyat") / 100) * NULN(DT, 0, "a_fcarp"))
                End If
            ' Mode 11 runs the same query as mode 3 and applies the same a_fcarp markup as mode
            ' 10.
            Case "11"
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 17 or " & KUL.tper & "stkhdet.a_tur = 54  or " & KUL.tper & "stkhdet.a_tur = 43)"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The markup is computed from the movement's unit price, not from any price on
                    ' the stok card.
                    FIYAT_BUL = NULD(DT, 0, "Fiyat") + ((NULD(DT, 0, "Fiyat") / 100) * NULN(DT, 0, "a_fcarp"))
                End If
            ' Cases 12 to 25 are written as numbers rather than strings, so matching them relies
            ' on VB comparing the trimmed TUR text numerically.
            Case 12
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid, "
                ' Mode 12 uses the mode 2 filters but also pulls line total, a_kdvtut and
                ' quantity. This lets it derive a unit price from the totals instead of trusting
                ' a_brmfiy.
                SQL = SQL & " " & KUL.tper & "stkhdet.a_tutar AS Tutar, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_kdvtut AS Kdvsi, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_mik AS Miktar"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 10 or " & KUL.tper & "stkhdet.a_tur = 11  or " & KUL.tper & "stkhdet.a_tur = 40  or " & KUL.tper & "stkhdet.a_tur = 41)"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The unit price is (Tutar - Kdvsi) / Miktar. For example, a line of 118 with
                    ' 18 in a_kdvtut and quantity 4 gives 100 / 4 = 25.
                    FIYAT_BUL = (NULD(DT, 0, "Tutar") - NULD(DT, 0, "Kdvsi")) / NULD(DT, 0, "Miktar")
                End If
            ' Mode 13 computes the same net-of-a_kdvtut unit price as mode 12, over the mode 3
            ' a_tur set.
            Case 13
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_tutar AS Tutar, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_kdvtut AS Kdvsi, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_mik AS Miktar"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE "
                SQL = SQL & " (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur = 17 or " & KUL.tper & "stkhdet.a_tur = 54  or " & KUL.tper & "stkhdet.a_tur = 43)"
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_brmfiy <> 0)"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The divisor is the movement's own a_mik, so a line of 59 with 9 in a_kdvtut
                    ' and quantity 2 yields 25.
                    FIYAT_BUL = (NULD(DT, 0, "Tutar") - NULD(DT, 0, "Kdvsi")) / NULD(DT, 0, "Miktar")
                End If
            ' Mode 14 is mode 4's latest 'C' movement for this stock and cari, priced by the same
            ' total-based formula as mode 12.
            Case 14
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_tutar AS Tutar, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_kdvtut AS Kdvsi, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_mik AS Miktar"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                ' Unlike modes 12 and 13, no a_tur filter or a_brmfiy <> 0 condition applies here.
                ' Any 'C' line for the pair can be chosen.
                SQL = SQL & " WHERE (" & KUL.tper & "stkhdet.a_gc = 'C') AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ") AND (" & KUL.tper & "stkhdet.a_cari_id = " & cid & ")"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The result is taken from the newest line's totals. For example, 236 minus
                    ' 36, divided by 8, gives 25.
                    FIYAT_BUL = (NULD(DT, 0, "Tutar") - NULD(DT, 0, "Kdvsi")) / NULD(DT, 0, "Miktar")
                End If
            ' Mode 15 is mode 14 restricted to 'G' movements, matching mode 5's filter.
            Case 15
                SQL = ""
                SQL = "SELECT TOP 1 " & KUL.tper & "stkhdet.a_tarih AS TARIH, " & KUL.tper & "stkhdet.a_cari_id, " & KUL.tper & "stkhdet.a_stok_id, " & KUL.tper & "stkhdet.a_gc, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_brmfiy AS Fiyat, " & KUL.tfrm & "stok.a_fcarp, " & KUL.tfrm & "stok.a_afkurid, " & KUL.tfrm & "stok.a_sfkurid, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_tutar AS Tutar, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_kdvtut AS Kdvsi, "
                SQL = SQL & " " & KUL.tper & "stkhdet.a_mik AS Miktar"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tfrm & "stok ON " & KUL.tper & "stkhdet.a_stok_id = " & KUL.tfrm & "stok.a_id"
                SQL = SQL & " WHERE (" & KUL.tper & "stkhdet.a_gc = 'G') AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ") AND (" & KUL.tper & "stkhdet.a_cari_id = " & cid & ")"
                SQL = SQL & " ORDER BY " & KUL.tper & "stkhdet.a_tarih DESC"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' The formula matches mode 14. For example, (120 - 20) / 5 = 20.
                    FIYAT_BUL = (NULD(DT, 0, "Tutar") - NULD(DT, 0, "Kdvsi")) / NULD(DT, 0, "Miktar")
                End If
            ' Modes 16 to 21 each read one of six a_ofiyat columns with its matching a_ofkurid.
            ' Mode n uses slot n - 15, so mode 16 uses slot 1 and mode 21 uses slot 6.
            Case 16
                SQL = ""
                ' All six price and currency columns are selected in every one of these modes, but
                ' each branch reads only its own pair.
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    ' Slot 1 price. For example, with conversion on and a_ofkurid1 nonzero, the
                    ' result is a_ofiyat1 times doviz_kuru(a_ofkurid1, TARIH).
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat1")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid1") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid1"), TARIH)
                    End If
                End If
            ' Mode 17 uses slot 2, a_ofiyat2 with a_ofkurid2, under the same conversion rule.
            Case 17
                SQL = ""
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat2")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid2") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid2"), TARIH)
                    End If
                End If
            ' Mode 18 uses slot 3, a_ofiyat3 with a_ofkurid3.
            Case 18
                SQL = ""
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat3")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid3") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid3"), TARIH)
                    End If
                End If
            ' Mode 19 uses slot 4, a_ofiyat4 with a_ofkurid4.
            Case 19
                SQL = ""
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat4")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid4") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid4"), TARIH)
                    End If
                End If
            ' Mode 20 uses slot 5, a_ofiyat5 with a_ofkurid5.
            Case 20
                SQL = ""
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat5")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid5") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid5"), TARIH)
                    End If
                End If
            ' Mode 21 uses slot 6, a_ofiyat6 with a_ofkurid6.
            Case 21
                SQL = ""
                SQL = "SELECT a_kod, a_ofiyat1, a_ofiyat2, a_ofiyat3, a_ofiyat4, a_ofiyat5, a_ofiyat6, a_ofkurid1, a_ofkurid2, a_ofkurid3, a_ofkurid4, a_ofkurid5, a_ofkurid6"
                SQL = SQL & " FROM " & KUL.tfrm & "stok"
                SQL = SQL & " WHERE (a_kod = '" & Replace(SKOD, "'", "''") & "')"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    FIYAT_BUL = NULD(DT, 0, "a_ofiyat6")
                    If doviz_cevrimi Then
                        If NULN(DT, 0, "a_ofkurid6") <> 0 Then FIYAT_BUL = FIYAT_BUL * doviz_kuru(NULN(DT, 0, "a_ofkurid6"), TARIH)
                    End If
                End If
            ' Mode 22 returns a quantity-weighted average net price for this stock. It divides the
            ' summed (a_tutar - a_kdvtut) by the summed a_mik over every movement whose type has
            ' a_deger 1 in maxid.
            Case 22
                SQL = ""
                ' Summing per-line net amounts and quantities weights each line by its size. For
                ' example, 2 units at net 20 and 8 units at net 30 give (40 + 240) / 10 = 28.
                SQL = "SELECT SUM(" & KUL.tper & "stkhdet.a_mik) AS top_mik, SUM(" & KUL.tper & "stkhdet.a_tutar - " & KUL.tper & "stkhdet.a_kdvtut) AS top_tut"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                ' Movement types are classified by joining a_tur to maxid.a_id. Only types whose
                ' a_deger matches the branch's sign contribute.
                SQL = SQL & " " & KUL.tper & "maxid ON " & KUL.tper & "stkhdet.a_tur = " & KUL.tper & "maxid.a_id"
                SQL = SQL & " WHERE (" & KUL.tper & "maxid.a_deger = 1) "
                ' Types 49 and 50 are always left out of these totals, whatever their a_deger.
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur <> 49 AND " & KUL.tper & "stkhdet.a_tur <> 50) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                ' Without GROUP BY the aggregate returns one row even when no movement matches, so
                ' this test passes whenever the query runs. The branch below then decides the
                ' result.
                If DT.Rows.Count > 0 Then
                    ' The zero-quantity check keeps the division from running when nothing was
                    ' summed or quantities cancel out. In that case the result stays 0.
                    If NULD(DT, 0, "top_mik") <> 0 Then
                        FIYAT_BUL = NULD(DT, 0, "top_tut") / NULD(DT, 0, "top_mik")
                    Else
                        FIYAT_BUL = 0
                    End If
                End If
            ' Mode 23 is mode 22 over movement types whose maxid.a_deger is -1.
            Case 23
                SQL = ""
                SQL = "SELECT SUM(" & KUL.tper & "stkhdet.a_mik) AS top_mik, SUM(" & KUL.tper & "stkhdet.a_tutar - " & KUL.tper & "stkhdet.a_kdvtut) AS top_tut"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tper & "maxid ON " & KUL.tper & "stkhdet.a_tur = " & KUL.tper & "maxid.a_id"
                ' Only the sign tested here differs from mode 22. The a_tur exclusions and the
                ' net-of-a_kdvtut sums are the same.
                SQL = SQL & " WHERE (" & KUL.tper & "maxid.a_deger = -1) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur <> 49 AND " & KUL.tper & "stkhdet.a_tur <> 50) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    If NULD(DT, 0, "top_mik") <> 0 Then
                        FIYAT_BUL = NULD(DT, 0, "top_tut") / NULD(DT, 0, "top_mik")
                    Else
                        FIYAT_BUL = 0
                    End If
                End If
            ' Mode 24 is mode 22 without subtracting a_kdvtut, so the average is taken on gross
            ' a_tutar.
            Case 24
                SQL = ""
                ' For example, lines of 2 units totalling 48 and 8 units totalling 288 give 336 /
                ' 10 = 33.6.
                SQL = "SELECT SUM(" & KUL.tper & "stkhdet.a_mik) AS top_mik, SUM(" & KUL.tper & "stkhdet.a_tutar) AS top_tut"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tper & "maxid ON " & KUL.tper & "stkhdet.a_tur = " & KUL.tper & "maxid.a_id"
                SQL = SQL & " WHERE (" & KUL.tper & "maxid.a_deger = 1) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur <> 49 AND " & KUL.tper & "stkhdet.a_tur <> 50) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    If NULD(DT, 0, "top_mik") <> 0 Then
                        FIYAT_BUL = NULD(DT, 0, "top_tut") / NULD(DT, 0, "top_mik")
                    Else
                        FIYAT_BUL = 0
                    End If
                End If
            ' Mode 25 is the gross-total average of mode 24 over a_deger -1 types. It falls back
            ' to 0 when the summed quantity is zero.
            Case 25
                SQL = ""
                SQL = "SELECT SUM(" & KUL.tper & "stkhdet.a_mik) AS top_mik, SUM(" & KUL.tper & "stkhdet.a_tutar) AS top_tut"
                SQL = SQL & " FROM " & KUL.tper & "stkhdet INNER JOIN"
                SQL = SQL & " " & KUL.tper & "maxid ON " & KUL.tper & "stkhdet.a_tur = " & KUL.tper & "maxid.a_id"
                SQL = SQL & " WHERE (" & KUL.tper & "maxid.a_deger = -1) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_tur <> 49 AND " & KUL.tper & "stkhdet.a_tur <> 50) "
                SQL = SQL & " AND (" & KUL.tper & "stkhdet.a_stok_id = " & sid & ")"
                DT = SQL_TABLO(SQL)
                If DT.Rows.Count > 0 Then
                    If NULD(DT, 0, "top_mik") <> 0 Then
                        FIYAT_BUL = NULD(DT, 0, "top_tut") / NULD(DT, 0, "top_mik")
                    Else
                        FIYAT_BUL = 0
                    End If
                End If
        End Select
    End Function

End Module
