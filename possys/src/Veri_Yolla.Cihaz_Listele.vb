Imports eyaz.eyazdll4

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ' Avery Berkel dosyasındaki kayıt sıra numarası; her gönderimde Button12_Click sıfırlar.
    Public AVB_Prc_Id As Integer = 0

    ''' <summary>
    ''' Holds every defined device as last read. DGV1 shows a filtered DataView over it, so changing
    ''' a filter does not query the database again.
    ''' </summary>
    Dim Cihaz_Tablo As New DataTable
    ''' <summary>
    ''' The send list. It gets its columns once, as a clone of Cihaz_Tablo, so rows imported from
    ''' the device table always fit it, and it keeps its rows when the device list is read again.
    ''' </summary>
    Dim Gonder_Tablo As New DataTable

    Private Sub Veri_Yolla_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As String = ""
        Dim TABLO As New DataTable

        ' All eight date boxes get the same colours, width and starting date, and differ only in
        ' the name passed.
        TbTarih1.Yukle("TbTarih1", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih2.Yukle("TbTarih2", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih3.Yukle("TbTarih3", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih4.Yukle("TbTarih4", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih5.Yukle("TbTarih5", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih6.Yukle("TbTarih6", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih7.Yukle("TbTarih7", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)
        TbTarih8.Yukle("TbTarih8", Color.Black, Color.White, Color.Black, Color.White, 10, TTAR.TARIH, Me)

        ' Sıra Button12_Click'in okuduğu gibidir: 0 Tümü, 1 Aktif, 2 Pasif.
        ComboBox6.Items.Clear()
        ComboBox6.Items.Add("Tümü")
        ComboBox6.Items.Add(XL_Aktif)
        ComboBox6.Items.Add(XL_Pasif)
        ComboBox6.SelectedIndex = 0

        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("Program Dosyası")
        ComboBox5.Items.Add("Fiş Tasarımı")
        ComboBox5.Items.Add("Kullanıcı Bilgileri")
        ComboBox5.Items.Add("Mesaj Dosyası")
        ComboBox5.Items.Add("KDV Kısım Bilgisi")
        ComboBox5.SelectedIndex = 0

        SGruplar1.Calistir()

        '***************************CIHAZ GRUBU / TIPI****************************
        SQL = "SELECT a_tur"
        SQL &= " FROM tbl_sys_cihaztur "
        SQL &= " GROUP BY a_tur"
        TABLO = SQL_TABLO(SQL, "chz", False, False, False)
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("Tümü")
        For D As Integer = 0 To TABLO.Rows.Count - 1
            ComboBox2.Items.Add(NULA(TABLO, D, "a_tur"))
        Next
        ComboBox2.SelectedIndex = 0

        SQL = "SELECT a_id, a_adi"
        SQL &= " FROM tbl_sys_cihaztur "
        SQL &= " ORDER BY a_id"
        TABLO = SQL_TABLO(SQL, "chz", False, False, False)
        ' Rows.Add relies on the table having exactly a_id and a_adi in this order. The added row
        ' has id 0, which Cihaz_Suz reads as no filter, and it sits after the sorted rows.
        TABLO.Rows.Add(0, "Tümü")
        ComboBox4.ValueMember = "a_id"
        ComboBox4.DisplayMember = "a_adi"
        ComboBox4.DataSource = TABLO
        ' Setting Text picks the "Tümü" row by its display text, so the first listing is
        ' unfiltered.
        ComboBox4.Text = "Tümü"

        '***************************SUBE / DEPO***********************************
        SQL = "SELECT a_id, a_adi"
        ' Branch and depot tables carry the firm prefix KUL.tfrm, while the device type table is
        ' shared by all firms.
        SQL &= " FROM " & KUL.tfrm & "sube"
        SQL &= " ORDER BY a_adi"
        TABLO = SQL_TABLO(SQL, "sube", False, False, False)
        TABLO.Rows.Add(0, "Tümü")
        ComboBox3.ValueMember = "a_id"
        ComboBox3.DisplayMember = "a_adi"
        ComboBox3.DataSource = TABLO
        ComboBox3.Text = "Tümü"

        SQL = "SELECT a_id, a_adi"
        SQL &= " FROM " & KUL.tfrm & "ambar"
        SQL &= " ORDER BY a_adi"
        TABLO = SQL_TABLO(SQL, "ambar", False, False, False)
        TABLO.Rows.Add(0, "Tümü")
        ComboBox1.ValueMember = "a_id"
        ComboBox1.DisplayMember = "a_adi"
        ComboBox1.DataSource = TABLO
        ComboBox1.Text = "Tümü"

        Cihaz_Listele()
    End Sub

    ''' <summary>
    ''' Tanımlı cihazları DGV1'e doldurur; gönderim listesi (Gonder_Tanim) aynı kolonlarla boş
    ''' başlar, Button12/Button8 a_id, a_chztur, a_vklas, a_cklas, a_oe_klo, a_oe_mik okur.
    ''' </summary>
    Public Sub Cihaz_Listele()
        Dim SQL As String = ""
        SQL = "SELECT C.a_id, C.a_kod, C.a_adi, C.a_chztur, T.a_adi AS a_tipadi, T.a_tur, C.a_magaza, C.a_depo,"
        SQL &= " C.a_vklas, C.a_cklas, C.a_oe_klo, C.a_oe_mik"
        SQL &= " FROM " & KUL.tfrm & "sys_cihaz AS C LEFT OUTER JOIN tbl_sys_cihaztur AS T ON T.a_id = C.a_chztur"
        SQL &= " ORDER BY C.a_kod"
        ' Each call replaces Cihaz_Tablo with a new table. The DataView bound to DGV1 is then
        ' rebuilt over it in Cihaz_Suz.
        Cihaz_Tablo = SQL_TABLO(SQL, "cihaz", False, False, False)

        ' The clone happens only on the first call, so refreshing the device list never empties
        ' the send list.
        If Gonder_Tablo.Columns.Count = 0 Then
            Gonder_Tablo = Cihaz_Tablo.Clone()
            Gonder_Tanim.DataSource = Gonder_Tablo
        End If
        Cihaz_Suz()
    End Sub

    Private Sub Cihaz_Suz()
        Dim Suz As String = ""
        ' Example: group "X" chosen, type 3, branch "Tümü", depot 2 gives "a_tur = 'X' AND
        ' a_chztur = 3 AND a_depo = 2". An empty filter shows every device. Quotes in the group
        ' name are doubled so the filter expression stays valid.
        If ComboBox2.SelectedIndex > 0 Then Suz = "a_tur = '" & Replace(ComboBox2.Text, "'", "''") & "'"
        ' Appending "" turns a Nothing SelectedValue into "", so Val gives 0 and no filter is
        ' added while the combo has no selection.
        If Val(ComboBox4.SelectedValue & "") <> 0 Then Suz &= IIf(Suz = "", "", " AND ") & "a_chztur = " & CLng(ComboBox4.SelectedValue)
        If Val(ComboBox3.SelectedValue & "") <> 0 Then Suz &= IIf(Suz = "", "", " AND ") & "a_magaza = " & CLng(ComboBox3.SelectedValue)
        If Val(ComboBox1.SelectedValue & "") <> 0 Then Suz &= IIf(Suz = "", "", " AND ") & "a_depo = " & CLng(ComboBox1.SelectedValue)
        Dim DV As New DataView(Cihaz_Tablo)
        DV.RowFilter = Suz
        DGV1.DataSource = DV
        ' Both grids are relabelled, since rebinding DGV1 creates its columns again and the send
        ' grid has the same column set.
        Basliklar(DGV1)
        Basliklar(Gonder_Tanim)
    End Sub

    Private Sub Basliklar(ByVal DGV As DataGridView)
        ' Columns missing from this map, such as a_magaza, a_depo, a_oe_klo and a_oe_mik, stay in
        ' the data for the send code but are hidden.
        Dim Ad As New Dictionary(Of String, String) From {{"a_id", "No"}, {"a_kod", "Kodu"}, {"a_adi", "Adı"}, {"a_chztur", "Tür"},
            {"a_tipadi", "Cihaz Tipi"}, {"a_tur", "Grubu"}, {"a_vklas", "Veri Klasörü"}, {"a_cklas", "Komut Dosyası"}}
        For Each K As DataGridViewColumn In DGV.Columns
            If Ad.ContainsKey(K.Name) Then K.HeaderText = Ad(K.Name) Else K.Visible = False
        Next
    End Sub

    ' Listele: süzgeçlerle cihaz listesini yeniden okur.
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Cihaz_Listele()
    End Sub

    ' Temizle: süzgeçleri "Tümü"ne alır.
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ComboBox2.SelectedIndex = 0
        ComboBox4.Text = "Tümü"
        ComboBox3.Text = "Tümü"
        ComboBox1.Text = "Tümü"
        Cihaz_Suz()
    End Sub

    ' Cihaz bölümüne girildiğinde, bu arada Cihaz formunda tanımlanan cihazlar da gelsin diye
    ' liste yenilenir.
    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter
        Cihaz_Listele()
    End Sub

    Private Sub Cihaz_Ekle(ByVal RW As DataRowView)
        ' A device already in the send list, matched by a_id, is not added again, so repeated adds
        ' leave one row per device.
        If Gonder_Tablo.Select("a_id = " & CLng(RW("a_id"))).Length > 0 Then Exit Sub
        Gonder_Tablo.ImportRow(RW.Row)
    End Sub

    ' Ekle: DGV1'de seçili cihazları gönderim listesine taşır (DGV1 çift tıklaması da buraya gelir).
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        For Each R As DataGridViewRow In DGV1.SelectedRows
            Cihaz_Ekle(R.DataBoundItem)
        Next
        ' With no whole rows selected, only the row holding the current cell is added.
        If DGV1.SelectedRows.Count = 0 And Not DGV1.CurrentRow Is Nothing Then Cihaz_Ekle(DGV1.CurrentRow.DataBoundItem)
    End Sub

    ' Tümünü Ekle
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' DGV1 is bound to the filtered view, so only the devices that pass the current filters
        ' are added.
        For Each R As DataGridViewRow In DGV1.Rows
            Cihaz_Ekle(R.DataBoundItem)
        Next
    End Sub

    ' Çıkar: gönderim listesinde seçili cihazları çıkarır.
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Rows are collected first, because removing them while walking SelectedRows would change
        ' that collection during the loop.
        Dim Sil As New List(Of DataRow)
        For Each R As DataGridViewRow In Gonder_Tanim.SelectedRows
            Sil.Add(CType(R.DataBoundItem, DataRowView).Row)
        Next
        For Each DR As DataRow In Sil
            Gonder_Tablo.Rows.Remove(DR)
        Next
    End Sub

    ' Tümünü Çıkar
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Gonder_Tablo.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Kart fiyatı kuralı (kardeş dışa aktarımlardaki gibi): ANA birimde mağazanın aktif fiyat
    ''' listesi, yoksa ve diğer birimlerde cihazın fiyon'u (0 a_sfiyat, 16-21 a_ofiyat1-6).
    ''' </summary>
    Private Function Cihaz_Fiyati(ByVal K As Integer, ByVal A_Magaza As Integer, ByVal A_Fiyon As Integer) As Double
        Dim SQL_1 As String = "", REC_1 As DataTable
        Dim FYT As Double = 0
        ' K is a row index into D_Stok. The price list is tried only for the main unit, and only
        ' its first matching row is used.
        If NULA(D_Stok, K, "a_stokbirim") = "ANA" Then
            SQL_1 = "Select FDET.a_fiyat"
            SQL_1 += " FROM "
            SQL_1 += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
            SQL_1 += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
            SQL_1 += " WHERE     (FMAS.a_subeid = " & A_Magaza & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULN(D_Stok, K, "a_id") & ")"
            SQL_1 += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
            REC_1 = SQL_TABLO(SQL_1, "T", False, False, False)
            If REC_1.Rows.Count <> 0 Then Return NULD(REC_1, 0, "a_fiyat")
        End If
        FYT = NULD(D_Stok, K, "a_sfiyat")
        Select Case A_Fiyon
            Case 16 To 21
                ' Example: A_Fiyon 18 reads a_ofiyat3 (18 - 15). Any value outside 16 to 21,
                ' including 0, keeps a_sfiyat.
                FYT = NULD(D_Stok, K, "a_ofiyat" & (A_Fiyon - 15))
        End Select
        Return FYT
    End Function

    Private Function Cihaz_Kdv_Kisim(ByVal K As Integer, ByVal CID As Long) As String
        Dim SQL_1 As String = ""
        SQL_1 = "SELECT a_oran, a_kisim, a_ack "
        SQL_1 += " FROM " & KUL.tfrm & "sys_kdvkisim"
        ' The section is chosen by device id and the product's VAT rate, and the first row's
        ' a_kisim is returned trimmed.
        SQL_1 += " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, K, "a_sakdvor") & ""
        SQL_1 += " ORDER BY a_oran"
        Return Trim(NULA(SQL_TABLO(SQL_1, "T", False, False, False), 0, "a_kisim"))
    End Function

    Private Function Sifirla(ByVal Metin As String, ByVal Uzunluk As Integer) As String
        ' Example: ("42", 6) gives "000042", and ("1234567", 6) keeps the leftmost six characters,
        ' "123456".
        If Len(Metin) < Uzunluk Then Return New String("0"c, Uzunluk - Len(Metin)) & Metin
        Return Mid(Metin, 1, Uzunluk)
    End Function

    ''' <summary>
    ''' Avery Berkel terazi: a_cklas ya da AVBPLU.TXT, noktalı virgüllü satır; yalnız PLU'su olan,
    ''' öneki ile 7 hane tutan ve 2 ile başlayan TERAZİ/ADETLİ ürünler (CasLp1 kuralı):
    ''' kayıt no;PLU(6);ürün kodu(5);ad(24);fiyat kuruş;tip (0 tartılı / 1 adetli);kısım(2).
    ''' </summary>
    Public Sub Gonder_Stok_Avery_Berkel(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
        Dim SQL_1 As String = "", REC_1 As DataTable
        Dim BRK As String = "", TIP As String = "", YAZ As String = ""
        Dim LNG_FYT As Long = 0

        SQL_1 = "Select a_magaza, a_fiyon, a_cklas"
        SQL_1 += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL_1 += " WHERE(a_id = " & CID & ")"
        REC_1 = SQL_TABLO(SQL_1, "T", False, False, False)
        ' The device's branch and price option feed Cihaz_Fiyati for every product.
        Dim A_Magaza As Integer = NULN(REC_1, 0, "a_magaza")
        Dim A_Fiyon As Integer = NULN(REC_1, 0, "a_fiyon")
        Dim A_CKlas As String = NULA(REC_1, 0, "a_cklas")
        If Trim(A_CKlas) = "" Then A_CKlas = "AVBPLU.TXT"

        Try
            ' Output mode creates the file or overwrites an earlier one. If it cannot be opened,
            ' nothing is written and the method returns.
            FileOpen(1, Veri_Yolu & A_CKlas, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(Veri_Yolu & A_CKlas & " dosyası oluşturulamadı", Title:="Hata")
            Exit Sub
        End Try

        FARE(Me, 1)
        ISLEM_X.Visible = True
        Try
            For K As Integer = 0 To D_Stok.Rows.Count - 1
                BRK = "" : TIP = ""
                ' Example: Bar_Tart_Ek "27" and barcode "12345" give BRK "2712345", which is seven
                ' characters starting with 2, so it is kept. The product code field is then
                ' Mid(BRK, 3, 5) = "12345".
                If NULA(D_Stok, K, "a_bartip") = "TERAZİ" Then BRK = Bar_Tart_Ek & NULA(D_Stok, K, "a_barkod") : TIP = "0"
                If NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then BRK = Bar_Adet_Ek & NULA(D_Stok, K, "a_barkod") : TIP = "1"
                ' Products whose a_bartip is neither TERAZİ nor ADETLİ keep BRK "" and are
                ' skipped.
                If Len(BRK) <> 7 Or Mid(BRK, 1, 1) <> "2" Then BRK = ""

                If NULN(D_Stok, K, "a_id") <> 0 And NULA(D_Stok, K, "a_tplu") <> "" And BRK <> "" Then
                    ' The counter rises only for written lines. After a reset to 0, record numbers
                    ' run 1, 2, 3 with no gaps.
                    AVB_Prc_Id = AVB_Prc_Id + 1
                    ' Price goes out in cents, so 4.50 becomes 450. Assigning to Long rounds any
                    ' fraction left after the multiplication.
                    LNG_FYT = Cihaz_Fiyati(K, A_Magaza, A_Fiyon) * 100
                    YAZ = AVB_Prc_Id & ";"
                    YAZ &= Sifirla(NULA(D_Stok, K, "a_tplu"), 6) & ";"
                    YAZ &= Mid(BRK, 3, 5) & ";"
                    ' Here TURK is applied to the name alone, whereas the fixed-width export
                    ' converts the whole line.
                    YAZ &= Yasla(TURK(NULA(D_Stok, K, "a_adi"), 0), 24, "SOL") & ";"
                    YAZ &= LNG_FYT & ";"
                    YAZ &= TIP & ";"
                    YAZ &= Sifirla(Cihaz_Kdv_Kisim(K, CID), 2)
                    PrintLine(1, YAZ)
                End If
            Next
        Catch ex As Exception
            SORU("Hata : ", ex.Message, "T")
        End Try
        ' The file is closed, and the busy indicator cleared, whether the loop ended normally or
        ' by an error.
        FileClose(1)
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub

    ''' <summary>
    ''' Digi RM-60 terazi: a_cklas ya da DIGIPLU.TXT, sabit genişlikli satır; PLU'su olan her ürün
    ''' (DensiNETS gibi tip ADETLİ ise 2, değilse 1): PLU(6) tip(1) ürün kodu(7, öneksiz barkod
    ''' sıfırla) ad(24) fiyat kuruş(8) kısım(2).
    ''' </summary>
    Public Sub Gonder_Stok_DigiRM60(Veri_Yolu As String, Bar_Tart_Ek As String, Bar_Adet_Ek As String, CID As Long)
        Dim SQL_1 As String = "", REC_1 As DataTable
        Dim YAZ As String = "", TIP As String = ""
        Dim LNG_FYT As Long = 0

        SQL_1 = "Select a_magaza, a_fiyon, a_cklas"
        SQL_1 += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL_1 += " WHERE(a_id = " & CID & ")"
        REC_1 = SQL_TABLO(SQL_1, "T", False, False, False)
        Dim A_Magaza As Integer = NULN(REC_1, 0, "a_magaza")
        Dim A_Fiyon As Integer = NULN(REC_1, 0, "a_fiyon")
        Dim A_CKlas As String = NULA(REC_1, 0, "a_cklas")
        If Trim(A_CKlas) = "" Then A_CKlas = "DIGIPLU.TXT"

        Try
            FileOpen(1, Veri_Yolu & A_CKlas, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(Veri_Yolu & A_CKlas & " dosyası oluşturulamadı", Title:="Hata")
            Exit Sub
        End Try

        FARE(Me, 1)
        ISLEM_X.Visible = True
        Try
            For K As Integer = 0 To D_Stok.Rows.Count - 1
                If NULN(D_Stok, K, "a_id") <> 0 And NULA(D_Stok, K, "a_tplu") <> "" Then
                    TIP = "1"
                    If NULA(D_Stok, K, "a_bartip") = "ADETLİ" Then TIP = "2"
                    LNG_FYT = Cihaz_Fiyati(K, A_Magaza, A_Fiyon) * 100
                    ' Example: PLU "15", ADETLİ, barcode "123", price 4.50 gives "000015" & "2" &
                    ' "0000123" & name(24) & "00000450" & section(2).
                    YAZ = Sifirla(NULA(D_Stok, K, "a_tplu"), 6)
                    YAZ &= TIP
                    ' The barcode is padded without the weighed or counted prefix. Bar_Tart_Ek and
                    ' Bar_Adet_Ek are not used in this export.
                    YAZ &= Sifirla(NULA(D_Stok, K, "a_barkod"), 7)
                    YAZ &= Yasla(NULA(D_Stok, K, "a_adi"), 24, "SOL")
                    ' The Long price is passed to Sifirla as text and padded to eight digits with
                    ' leading zeros.
                    YAZ &= Sifirla(LNG_FYT, 8)
                    YAZ &= Sifirla(Cihaz_Kdv_Kisim(K, CID), 2)
                    PrintLine(1, TURK(YAZ, 0))
                End If
            Next
        Catch ex As Exception
            SORU("Hata : ", ex.Message, "T")
        End Try
        FileClose(1)
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub

    ''' <summary>
    ''' Wincor Nixdorf müşterileri (bayrak "1,8,,,,,,|"): musteri.txt, urun.txt gibi sola yaslı
    ''' boşluklu alanlar: kod 30, ad 40, adres×3 40, vergi dairesi 30, vergi no 20, iskonto 10.
    ''' </summary>
    Public Sub Gonder_Cari_Wincore(Veri_Yolu As String)
        Dim Kayit As String = ""
        FARE(Me, 1)
        ISLEM_X.Visible = True
        ' Unlike the scale exports, the file name is fixed and there is no opening check, so an
        ' open error reaches the caller.
        FileOpen(1, Veri_Yolu + "musteri.txt", OpenMode.Output, OpenAccess.Write)
        For i As Integer = 0 To D_Cari.Rows.Count - 1
            Kayit = Yasla(NULA(D_Cari, i, "a_kod"), 30, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_adi"), 40, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_fadres1"), 40, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_fadres2"), 40, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_fadres3"), 40, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_vd"), 30, "SOL")
            Kayit &= Yasla(NULA(D_Cari, i, "a_vn"), 20, "SOL")
            ' Three spaces and then the rate with five decimals. For example, 2.5 gives "
            ' 2.50000", which is ten characters. A rate of 10 or more gives eleven.
            Kayit &= Space(3) & Format(NULD(D_Cari, i, "a_iskoran"), "0.00000")
            PrintLine(1, Kayit)
        Next
        FileClose(1)
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub

    ''' <summary>
    ''' Wincor NPOS müşterileri (bayrak "0599POOLCUST.DAT@1"): POOLCUST.DAT, POOLPLU/POOLCST
    ''' gibi sabit genişlik: kod 20, barkod 20, ad 30, adres×3 30, vergi dairesi 20, vergi no 20,
    ''' iskonto 5, "00" ve 6 boşluk.
    ''' </summary>
    Public Sub Gonder_Cari_WincoreNPOS(Veri_Yolu As String)
        Dim DOS_Satir As String = "", YENI As String = ""
        FARE(Me, 1)
        ISLEM_X.Visible = True
        FileOpen(1, Veri_Yolu & "POOLCUST.DAT", OpenMode.Output, OpenAccess.Write)
        For SAYAC As Integer = 0 To D_Cari.Rows.Count - 1
            DOS_Satir = Yasla(NULA(D_Cari, SAYAC, "a_kod"), 20, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_barkod"), 20, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_adi"), 30, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_fadres1"), 30, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_fadres2"), 30, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_fadres3"), 30, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_vd"), 20, "SOL")
            DOS_Satir &= Yasla(NULA(D_Cari, SAYAC, "a_vn"), 20, "SOL")
            ' Example: 12.5 formats as "12.50" and 5 as "5.00". The result is cut to five
            ' characters and then padded on the left to five, so 5 becomes " 5.00".
            YENI = Format(NULD(D_Cari, SAYAC, "a_iskoran"), "##0.#0")
            DOS_Satir &= Space(5 - Len(Mid(YENI, 1, 5))) & Mid(YENI, 1, 5)
            DOS_Satir &= "00" & Space(6)
            ' Every line goes through TURK with mode 1, whereas the scale exports pass 0.
            PrintLine(1, TURK(DOS_Satir, 1))
        Next
        FileClose(1)
        FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub

End Class
