' Shows who created and who last modified a database record, and when, in two sets of labels
' filled from one joined query. Kart_Bilgi finds the record by id alone, and Hareket_Bilgi finds
' it by type and id. Both clear the labels before querying, so the labels stay blank when no row
' comes back. Button2 closes the form.
Imports DevExpress.XtraEditors
Public Class A_INFO
    Public Sub Kart_Bilgi(ByVal xtbl As String, ByVal id As Long)
        Dim sql As String = ""
        Dim tblt As New DataTable
        ' Clearing first keeps values from an earlier call from staying on screen when this lookup
        ' finds no row.
        CKOD.Text = ""
        CAD.Text = ""
        CTAR.Text = ""
        CSAAT.Text = ""

        MKOD.Text = ""
        MAD.Text = ""
        MTAR.Text = ""
        MSAAT.Text = ""

        ' The record table joins tbl_user twice, under the ca_ and ma_ aliases, so the creator's
        ' and modifier's codes and names come back in one row. Because both are inner joins, a
        ' record whose user id has no tbl_user row returns nothing.
        sql = "SELECT  " & xtbl & ".a_id, " & xtbl & ".a_cuser, " & xtbl & ".a_cdate, " & xtbl & ".a_ctime, " & xtbl & ".a_muser, " & xtbl & ".a_mdate, "
        sql = sql & " " & xtbl & ".a_mtime, tbl_user.a_kod AS ca_kod, tbl_user.a_adi AS ca_ad, tbl_user_1.a_kod AS ma_kod, tbl_user_1.a_adi AS ma_ad"
        sql = sql & " FROM  " & xtbl & " INNER JOIN"
        sql = sql & " tbl_user ON " & xtbl & ".a_cuser = tbl_user.a_id INNER JOIN"
        sql = sql & " tbl_user tbl_user_1 ON " & xtbl & ".a_muser = tbl_user_1.a_id"
        sql = sql & " WHERE(" & xtbl & ".a_id = " & id & ")"

        tblt = eyaz.eyazdll4.SQL_TABLO(sql, "T", False, False, False)
        ' Only row 0 is read.
        If tblt.Rows.Count <> 0 Then
            CKOD.Text = Trim(eyaz.eyazdll4.NULA(tblt, 0, "ca_kod"))
            CAD.Text = Trim(eyaz.eyazdll4.NULA(tblt, 0, "ca_ad"))
            CTAR.Text = eyaz.eyazdll4.TTAR.KTAR((Trim(eyaz.eyazdll4.NULA(tblt, 0, "a_cdate"))))
            ' Mid keeps up to ten characters starting at position 11; for a 20-character value,
            ' that is characters 11 to 20.
            CSAAT.Text = Mid(eyaz.eyazdll4.NULA(tblt, 0, "a_ctime"), 11, 10)

            MKOD.Text = Trim(eyaz.eyazdll4.NULA(tblt, 0, "ma_kod"))
            MAD.Text = Trim(eyaz.eyazdll4.NULA(tblt, 0, "ma_ad"))
            MTAR.Text = eyaz.eyazdll4.TTAR.KTAR((Trim(eyaz.eyazdll4.NULA(tblt, 0, "a_mdate"))))
            MSAAT.Text = Mid(Trim(eyaz.eyazdll4.NULA(tblt, 0, "a_mtime")), 11, 10)
        End If
    End Sub

    Public Sub Hareket_Bilgi(ByVal xtbl As String, ByVal tur As Long, ByVal id As Long)
        Dim sql As String = ""
        Dim tblt As New DataTable
        CKOD.Text = ""
        CAD.Text = ""
        CTAR.Text = ""
        CSAAT.Text = ""

        MKOD.Text = ""
        MAD.Text = ""
        MTAR.Text = ""
        MSAAT.Text = ""

        sql = "SELECT  " & xtbl & ".a_tur, " & xtbl & ".a_id, " & xtbl & ".a_cuser, " & xtbl & ".a_cdate, " & xtbl & ".a_ctime, " & xtbl & ".a_muser, " & xtbl & ".a_mdate, "
        sql = sql & " " & xtbl & ".a_mtime, tbl_user.a_kod AS ca_kod, tbl_user.a_adi AS ca_ad, tbl_user_1.a_kod AS ma_kod, tbl_user_1.a_adi AS ma_ad"
        sql = sql & " FROM  " & xtbl & " INNER JOIN"
        sql = sql & " tbl_user ON " & xtbl & ".a_cuser = tbl_user.a_id INNER JOIN"
        sql = sql & " tbl_user tbl_user_1 ON " & xtbl & ".a_muser = tbl_user_1.a_id"
        ' Matching on a_tur as well as a_id keeps the same id under another type from being picked
        ' up.
        sql = sql & " WHERE (" & xtbl & ".a_tur = " & tur & ") And (" & xtbl & ".a_id = " & id & ")"

        tblt = eyaz.eyazdll4.SQL_TABLO(sql, "T", False, False, False)
        If tblt.Rows.Count <> 0 Then
            ' Unlike Kart_Bilgi, these values are not trimmed, so any padding from the columns is
            ' shown as-is.
            CKOD.Text = eyaz.eyazdll4.NULA(tblt, 0, "ca_kod")
            CAD.Text = eyaz.eyazdll4.NULA(tblt, 0, "ca_ad")
            CTAR.Text = eyaz.eyazdll4.TTAR.KTAR((eyaz.eyazdll4.NULA(tblt, 0, "a_cdate")))
            CSAAT.Text = Mid(eyaz.eyazdll4.NULA(tblt, 0, "a_ctime").ToString, 11, 10)

            MKOD.Text = eyaz.eyazdll4.NULA(tblt, 0, "ma_kod")
            MAD.Text = eyaz.eyazdll4.NULA(tblt, 0, "ma_ad")
            MTAR.Text = eyaz.eyazdll4.TTAR.KTAR((eyaz.eyazdll4.NULA(tblt, 0, "a_mdate")))
            MSAAT.Text = Mid(eyaz.eyazdll4.NULA(tblt, 0, "a_mtime"), 11, 10)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Disposing closes the form, and this instance cannot be shown again.
        Me.Dispose()
    End Sub

    Private Sub A_INFO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
