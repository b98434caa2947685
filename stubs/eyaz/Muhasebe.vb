' Stand-in for the eyaz library's bookkeeping objects (BG, TSAY, TERS_ISLEM, XKasa_Dekontlari,
' XBanka_Dekontlari): outside code that cannot be had here. They keep the balances and
' vouchers on the program's own tables:
'   {tfrm}cari/kasa/banka a_borc, a_alacak, a_bakiye (a_bakiyetur on cari);
'   {tfrm}stok a_giren, a_cikan, a_kalan; {tfrm}ambarstok per depot;
'   {tper}nakitgc for cash and bank vouchers and customer entries; {tper}maxid's a_gc for a
'   voucher type's direction (G: customer credit, cash/bank debit; C: the opposite).
Namespace eyaz
    Partial Public Module eyazdll4

        ' Adds tutar to one side ("A" alacak / "B" borç, "+" or "-") of a card and recomputes its balance.
        Private Sub Bakiye(tablo As String, id As Long, tutar As Double, islem As String, Optional turlu As Boolean = False)
            Dim alan As String = If(Left(islem, 1) = "A", "a_alacak", "a_borc")
            If Mid(islem, 2, 1) = "-" Then tutar = -tutar
            SQL_KOS_P("UPDATE " & tablo & " SET " & alan & " = IFNULL(" & alan & ", 0) + @p0 WHERE a_id = @p1", False, tutar, id)
            SQL_KOS_P("UPDATE " & tablo & " SET a_bakiye = ABS(IFNULL(a_borc, 0) - IFNULL(a_alacak, 0))" &
                    If(turlu, ", a_bakiyetur = CASE WHEN IFNULL(a_borc, 0) >= IFNULL(a_alacak, 0) THEN 'B' ELSE 'A' END", "") &
                    " WHERE a_id = @p0", False, id)
        End Sub

        ' Adds miktar to the in ("G") or out ("C") quantity, "+" or "-", and recomputes what is left.
        Private Sub Miktar_Ekle(tablo As String, kosul As String, miktar As Double, islem As String, ParamArray anahtar() As Object)
            Dim alan As String = If(Left(islem, 1) = "G", "a_giren", "a_cikan")
            If Mid(islem, 2, 1) = "-" Then miktar = -miktar
            Dim d As New List(Of Object) From {miktar}
            d.AddRange(anahtar)
            SQL_KOS_P("UPDATE " & tablo & " SET " & alan & " = IFNULL(" & alan & ", 0) + @p0, a_kalan = IFNULL(a_giren, 0) - IFNULL(a_cikan, 0) + " &
                    If(alan = "a_giren", "@p0", "-@p0") & " WHERE " & kosul, False, d.ToArray())
        End Sub

        Public Class BG
            Public Shared Sub cari_guncelle(cariId As Long, tutar As Double, islem As String)
                Bakiye(KUL.tfrm & "cari", cariId, tutar, islem, True)
            End Sub
            Public Shared Sub kasa_guncelle(kasaId As Long, tutar As Double, islem As String)
                Bakiye(KUL.tfrm & "kasa", kasaId, tutar, islem)
            End Sub
            Public Shared Sub banka_guncelle(bankaId As Long, tutar As Double, islem As String)
                Bakiye(KUL.tfrm & "banka", bankaId, tutar, islem)
            End Sub
            Public Shared Sub stok_miktar(stokId As Long, miktar As Double, islem As String)
                Miktar_Ekle(KUL.tfrm & "stok", "a_id = @p1", miktar, islem, stokId)
            End Sub
            Public Shared Sub depo_stok_miktar(depoId As Long, stokId As Long, miktar As Double, islem As String)
                Dim t As String = KUL.tfrm & "ambarstok"
                If SQL_TABLO_P("SELECT a_stok_id FROM " & t & " WHERE a_ambar_id = @p0 AND a_stok_id = @p1", depoId, stokId).Rows.Count = 0 Then
                    SQL_KOS_P("INSERT INTO " & t & " (a_ambar_id, a_stok_id, a_giren, a_cikan, a_kalan) VALUES (@p0, @p1, 0, 0, 0)", False, depoId, stokId)
                End If
                Miktar_Ekle(t, "a_ambar_id = @p1 AND a_stok_id = @p2", miktar, islem, depoId, stokId)
            End Sub
        End Class

        ' Next document numbers: the highest id of the type so far plus artis.
        Public Class TSAY
            Private Shared Function Sonraki(tablo As String, tur As Object, artis As Integer) As Long
                Dim dt = SQL_TABLO_P("SELECT IFNULL(MAX(a_id), 0) AS m FROM " & tablo & If(tur Is Nothing, "", " WHERE a_tur = @p0"), tur)
                Return CLng(dt.Rows(0)(0)) + artis
            End Function
            Public Shared Function MAX_FIS_SCFAT(tur As Integer, artis As Integer) As Long
                Return Sonraki(KUL.tper & "stkcmas", tur, artis)
            End Function
            Public Shared Function MAX_FIS_SGFAT(tur As Integer, artis As Integer) As Long
                Return Sonraki(KUL.tper & "stkgmas", tur, artis)
            End Function
            Public Shared Function MAX_FListe(artis As Integer) As Long
                Return Sonraki(KUL.tfrm & "flistem", Nothing, artis)
            End Function
        End Class

        ' Writes a nakitgc row and returns its id (a new one per type), 0 when it could not.
        Friend Function Nakit_Ekle(tur As Integer, kasaId As Long, cariId As Long, bankaId As Long, refId As Long, tarih As String, vade As String,
                                   mebla As Double, yer As String, yerTur As Long, yerId As Long, ack As String, islemNo As String, belgeNo As String,
                                   subeId As Long, Optional kktMas As Long = 0, Optional cekimTuru As String = "", Optional taksit As Integer = 0) As Long
            Dim id As Long = CLng(SQL_TABLO_P("SELECT IFNULL(MAX(a_id), 0) + 1 FROM " & KUL.tper & "nakitgc WHERE a_tur = @p0", tur).Rows(0)(0))
            If Not SQL_KOS_P("INSERT INTO " & KUL.tper & "nakitgc (a_tur, a_id, a_kasa_id, a_cari_id, a_banka_id, a_personel_id, a_ref_id, a_tarih, a_vadetarihi, a_mebla, a_yer, a_yertur, a_yerid, a_ack, a_islemno, a_belgeno, a_sube_id, a_kkt_mas, a_cekimturu, a_cekimtaksit)" &
                    " VALUES (@p0, @p1, @p2, @p3, @p4, 0, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18)",
                    False, tur, id, kasaId, cariId, bankaId, refId, TTAR.TR2UK(tarih), TTAR.TR2UK(vade), mebla, yer, yerTur, yerId, ack, islemNo, belgeNo, subeId,
                    If(kktMas = -1, id, kktMas), cekimTuru, taksit) Then Return 0
            Return id
        End Function

        ' Moves the customer and the cash box or bank (kart) by a voucher of type tur, in the direction
        ' {tper}maxid gives the type; a type with none moves no balance.
        Friend Sub Dekont_Bakiye(tur As Integer, cariId As Long, kart As String, kartId As Long, tutar As Double)
            Dim dt = SQL_TABLO_P("SELECT a_gc FROM " & KUL.tper & "maxid WHERE a_id = @p0", tur)
            Dim gc As String = If(dt.Rows.Count = 0, "", Trim(dt.Rows(0)(0).ToString))
            If gc <> "G" AndAlso gc <> "C" Then Exit Sub
            BG.cari_guncelle(cariId, tutar, If(gc = "G", "A+", "B+"))
            Bakiye(KUL.tfrm & kart, kartId, tutar, If(gc = "G", "B+", "A+"))
        End Sub

        ' A customer entry for a document (an invoice: T10_YER, T11_YER_ID, T12_YER_TUR); the
        ' callers move the customer balance themselves when EKLE returns True.
        Public Class TERS_ISLEM
            Public T03_T_ID As Long
            Public T04_ISLEM_NO As String
            Public T05_BELGE_NO As String
            Public T06_REF_ID As Long
            Public T07_TARIH As String
            Public T08_ACK As String
            Public T09_MEBLA As Double
            Public T10_YER As String
            Public T11_YER_ID As Long
            Public T12_YER_TUR As Integer
            Public T13_TIP As String
            Public T14_VTARIH As String
            Public T18_SUBE_ID As Long
            Public Function EKLE(tur As Integer) As Boolean
                Return Nakit_Ekle(tur, 0, T03_T_ID, 0, T06_REF_ID, T07_TARIH, T14_VTARIH, T09_MEBLA, T10_YER, T12_YER_TUR, T11_YER_ID, T08_ACK, T04_ISLEM_NO, T05_BELGE_NO, T18_SUBE_ID) <> 0
            End Function
            ' Removes the customer entries of document (tur, fisId); True when there was one.
            Public Function ISLEM_SIL(tur As Long, fisId As Long) As Boolean
                Dim t As String = KUL.tper & "nakitgc WHERE a_tur = @p0 AND a_yertur = @p0 AND a_yerid = @p1"
                If SQL_TABLO_P("SELECT a_id FROM " & t, tur, fisId).Rows.Count = 0 Then Return False
                Return SQL_KOS_P("DELETE FROM " & t, False, tur, fisId)
            End Function
        End Class
    End Module

    ' A cash voucher (tahsilat/tediye): writes nakitgc, moves the cash box and the customer.
    Public Class XKasa_Dekontlari
        Public V00_id As Long
        Public V00_tur As Integer
        Public V00_TurAdi As String
        Public V01_Cari_Id As Long
        Public V01_Kasa_Id As Long
        Public V01_VKasa_Id As Long
        Public V02_IslemNosu As String
        Public V03_BelgeNosu As String
        Public V04_RefId As Long
        Public V05_Tarihi As String
        Public V05_VadeTarihi As String
        Public V06_Aciklama As String
        Public V07_Tutar As Double
        Public V08_IslemYeri As String
        Public V09_YerTur As Integer
        Public V10_YerId As Long
        Public V11_Dovid As Integer
        Public V12_Dovkur As Double
        Public V13_Dovtut As Double
        Public V14_MasMer As Integer
        Public V14_MasYer As Integer
        Public V15_SubeId As Long
        Public X_Mesaj As Boolean
        Public Function Dekont_Ekle(tur As Integer) As Long
            V00_id = Nakit_Ekle(tur, V01_Kasa_Id, V01_Cari_Id, 0, V04_RefId, V05_Tarihi, V05_VadeTarihi, V07_Tutar, V08_IslemYeri, V09_YerTur, V10_YerId, V06_Aciklama, V02_IslemNosu, V03_BelgeNosu, V15_SubeId)
            Dekont_Bakiye(tur, V04_RefId, "kasa", V01_Kasa_Id, V07_Tutar)
            If X_Mesaj Then MKUTU(V00_TurAdi & " kaydedildi.", "T", "Bilgi")
            Return V00_id
        End Function
    End Class

    ' A bank voucher; a card charge in installments ("Taksit") is one row an installment, all
    ' carrying the first row's id in a_kkt_mas, which Dekont_Ekle returns.
    Public Class XBanka_Dekontlari
        Public V00_id As Long
        Public V00_tur As Integer
        Public V00_TurAdi As String
        Public V01_Banka_Id As Long
        Public V01_Cari_Id As Long
        Public V01_Kasa_Id As Long
        Public V01_VBanka_Id As Long
        Public V02_IslemNosu As String
        Public V03_BelgeNosu As String
        Public V04_RefId As Long
        Public V05_TahsilTarihi As String
        Public V05_Tarihi As String
        Public V05_VadeTarihi As String
        Public V06_Aciklama As String
        Public V07_Tutar As Double
        Public V08_IslemYeri As String
        Public V09_YerTur As Integer
        Public V10_YerId As Long
        Public V11_Dovid As Integer
        Public V12_Dovkur As Double
        Public V13_Dovtut As Double
        Public V14_MasMer As Integer
        Public V14_MasYer As Integer
        Public V15_SubeId As Long
        Public V16_Cekim_Turu As String
        Public V17_Cekim_Taksit As Integer
        Public V18_Bloke As Integer
        Public X_Mesaj As Boolean
        Public Function Dekont_Ekle(tur As Integer) As Long
            Dim adet As Integer = If(V16_Cekim_Turu = "Taksit" AndAlso V17_Cekim_Taksit > 1, V17_Cekim_Taksit, 1)
            Dim pay As Double = Math.Round(V07_Tutar / adet, 2)
            Dim ana As Long = -1
            For i As Integer = 1 To adet
                Dim tutar As Double = If(i = adet, V07_Tutar - pay * (adet - 1), pay)
                Dim id As Long = Nakit_Ekle(tur, 0, V01_Cari_Id, V01_Banka_Id, V04_RefId, V05_Tarihi, V05_VadeTarihi, tutar, V08_IslemYeri, V09_YerTur, V10_YerId, V06_Aciklama, V02_IslemNosu, V03_BelgeNosu, V15_SubeId, ana, V16_Cekim_Turu, V17_Cekim_Taksit)
                If ana = -1 Then ana = id
            Next
            V00_id = ana
            Dekont_Bakiye(tur, V04_RefId, "banka", V01_Banka_Id, V07_Tutar)
            If X_Mesaj Then MKUTU(V00_TurAdi & " kaydedildi.", "T", "Bilgi")
            Return V00_id
        End Function
    End Class
End Namespace
