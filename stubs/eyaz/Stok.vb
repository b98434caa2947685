' Stand-in for the eyaz library's stock card reader and price helpers (eyazdll4: ST_KART, STOK_BILGI,
' SKART_T, doviz_kuru, kurus, Parametre), which cannot be had here.
' - STOK_BILGI.BUL(code) loads the card of {tfrm}stok whose a_kod, else a_barkod, else first-unit barcode
'   a_1brmbar, else second-unit barcode a_2brmbar is the given text (a unit barcode gives that unit's name
'   and multiplier a_1brmcar/a_2brmcar in S03_birim/S98_Carpan; otherwise S98_Carpan is 1); BUL(id) loads
'   the card with that a_id. S16_fliste is "E" when the card uses price lists (a_flkul "E" or non-zero).
' - doviz_kuru(currency id, "dd.MM.yyyy") is the latest rate of that currency on or before the date from
'   tbl_dovizkur (a_dovid, a_tarih, a_kur); with no rate recorded it is 1 (the price is used as stored).
' - Parametre(firm, code) is the setting a_deger of tbl_parametre (a_firma, a_kod, a_deger) for that firm
'   or for all firms (a_firma -1); "" when not set.
' This stand-in creates tbl_dovizkur and tbl_parametre when they are missing.
Namespace eyaz
    Partial Public Module eyazdll4
        Public ST_KART As New STOK_BILGI

        Public Class SKART_T
            Public S00_id As Object = 0
            Public S01_kod As Object = ""
            Public S02_adi As Object = ""
            Public S03_birim As Object = ""
            Public S05_afiyat As Object = 0.0
            Public S07_alkdvor As Object = 0.0
            Public S08_sakdvor As Object = 0.0
            Public S12_son As Object = 0
            Public S16_fliste As Object = "H"
            Public S17_afliste As Object = 0
            Public S18_sfliste As Object = 0
            Public S98_Carpan As Object = 1.0
        End Class

        Public Class STOK_BILGI
            Public SKART As New SKART_T

            Public Function BUL(kod As String) As Boolean
                SKART = New SKART_T
                If Trim(kod & "") = "" Then Return False
                Dim dt = SQL_TABLO_P("SELECT * FROM " & KUL.tfrm & "stok WHERE a_kod = @p0", kod)
                If dt.Rows.Count > 0 Then Return Doldur(dt, "", "")
                For Each b In {"a_barkod", "a_1brmbar", "a_2brmbar"}
                    If Not dt.Columns.Contains(b) Then Continue For
                    Dim t = SQL_TABLO_P("SELECT * FROM " & KUL.tfrm & "stok WHERE " & b & " = @p0", kod)
                    If t.Rows.Count = 0 Then Continue For
                    If b = "a_barkod" Then Return Doldur(t, "", "")
                    Dim n = Mid(b, 3, 1)
                    Return Doldur(t, "a_" & n & "birim", "a_" & n & "brmcar")
                Next
                Return False
            End Function

            Public Function BUL(id As Long) As Boolean
                SKART = New SKART_T
                Dim dt = SQL_TABLO_P("SELECT * FROM " & KUL.tfrm & "stok WHERE a_id = @p0", id)
                If dt.Rows.Count = 0 Then Return False
                Return Doldur(dt, "", "")
            End Function

            Private Function Doldur(dt As DataTable, birimAlani As String, carpanAlani As String) As Boolean
                Dim s As New SKART_T
                s.S00_id = NULN(dt, 0, "a_id")
                s.S01_kod = NULA(dt, 0, "a_kod")
                s.S02_adi = NULA(dt, 0, "a_adi")
                s.S03_birim = NULA(dt, 0, "a_birim")
                s.S05_afiyat = NULD(dt, 0, "a_afiyat")
                s.S07_alkdvor = NULD(dt, 0, "a_alkdvor")
                s.S08_sakdvor = NULD(dt, 0, "a_sakdvor")
                s.S12_son = NULN(dt, 0, "a_son")
                Dim fl = UCase(Trim(NULA(dt, 0, "a_flkul")))
                s.S16_fliste = If(fl = "E" OrElse (IsNumeric(fl) AndAlso Val(fl) <> 0), "E", "H")
                s.S17_afliste = NULN(dt, 0, "a_afliste")
                s.S18_sfliste = NULN(dt, 0, "a_sfliste")
                s.S98_Carpan = 1.0
                If birimAlani <> "" Then
                    If NULA(dt, 0, birimAlani) <> "" Then s.S03_birim = NULA(dt, 0, birimAlani)
                    s.S98_Carpan = NULD(dt, 0, carpanAlani)
                End If
                SKART = s
                Return True
            End Function
        End Class

        Private Hazir_Fiyat As SQL_Baglanti

        Private Sub Fiyat_Tablolari_Hazirla()
            If Hazir_Fiyat Is B_SQL Then Exit Sub
            SQL_KOS_P("CREATE TABLE IF NOT EXISTS tbl_dovizkur (a_dovid int, a_tarih smalldatetime, a_kur float)", False)
            SQL_KOS_P("CREATE TABLE IF NOT EXISTS tbl_parametre (a_firma int, a_kod nvarchar(10), a_deger nvarchar(100))", False)
            Hazir_Fiyat = B_SQL
        End Sub

        Public Function doviz_kuru(kurId As Long, tarih As String) As Double
            Fiyat_Tablolari_Hazirla()
            Dim gun As Date, saat As Boolean
            If Not TTAR.Coz(tarih, gun, saat) Then gun = Today
            Dim dt = SQL_TABLO_P("SELECT TOP 1 a_kur FROM tbl_dovizkur WHERE a_dovid = @p0 AND a_tarih < @p1 ORDER BY a_tarih DESC",
                                 kurId, gun.Date.AddDays(1).ToString("yyyy-MM-dd"))
            If dt.Rows.Count = 0 Then Return 1
            Return NULD(dt, 0, "a_kur")
        End Function

        ''' <summary>The amount rounded to basamak decimals, halves away from zero (as SQL Server's ROUND).</summary>
        Public Function kurus(deger As Double, basamak As Integer) As Double
            Return Math.Round(deger, basamak, MidpointRounding.AwayFromZero)
        End Function

        Public Function Parametre(firmaId As Integer, kod As String) As String
            Fiyat_Tablolari_Hazirla()
            Dim dt = SQL_TABLO_P("SELECT TOP 1 a_deger FROM tbl_parametre WHERE a_kod = @p0 AND (a_firma = @p1 OR a_firma = -1) ORDER BY a_firma DESC", kod, firmaId)
            Return NULA(dt, 0, "a_deger")
        End Function
    End Module
End Namespace
