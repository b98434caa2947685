' Exports stock items and customers from the form's D_Stok and D_Cari tables into fixed-width text
' files that start with a SIGNATURE line and are written to the folder given by Veri_Yolu.
' Gonder_Stok_IBM_Genius reads the device's store and price-column settings from sys_cihaz and
' picks a price for each item. It then writes a "01" item record and, when the item has a barcode,
' a "02" barcode record that repeats that price. Gonder_Cari_IBM_Genius writes four records, "01"
' to "04", for each customer row. Both methods use VB file number 1, so each must finish its
' FileClose before the other opens the file.
Imports eyaz
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes GNDPLUF.GTF with one record per D_Stok row, plus a barcode record for each row that
    ''' has a barcode. CID selects the sys_cihaz row and the sys_kdvkisim rows used for pricing and
    ''' departments. Bar_Tart_Ek and Bar_Adet_Ek are prefixes put in front of the barcodes of TERAZİ
    ''' and ADETLİ items.
    ''' </summary>
    Sub Gonder_Stok_IBM_Genius(ByVal Veri_Yolu As String, ByVal Bar_Tart_Ek As String, ByVal Bar_Adet_Ek As String, ByVal CID As Int64)

        Dim SQL As String = ""
        Dim D_SQL As New DataTable
        Dim n As Int32 = 0

        Dim Fiyat As String = ""
        Dim Yaz As String = ""
        Dim Tus As String = ""
        Dim Fiyat_Sn As String = ""

        Dim D_Fiyat As New DataTable
        ' Store id from the device row; it limits the price-list lookup to lists whose a_subeid
        ' matches.
        Dim Magaza As Int32 = 0
        ' Device setting that chooses which stock price column feeds the sale price: 0 and any
        ' value outside 16–21 leave a_sfiyat, and 16 to 21 select a_ofiyat1 to a_ofiyat6.
        Dim Kasa_Fiyonu As Int32 = 0

        '//CIHAZ DETAY
        SQL = "Select a_magaza, a_fiyon"
        SQL += " FROM " & KUL.tfrm & "sys_cihaz"
        SQL += " WHERE(a_id = " & CID & ")"
        ' The device row is read at index 0 only, so CID is expected to match a single sys_cihaz
        ' row.
        D_SQL = SQL_TABLO(SQL)
        Magaza = NULN(D_SQL, 0, "a_magaza")
        Kasa_Fiyonu = NULN(D_SQL, 0, "a_fiyon")


        Call FARE(Me, 1)
        ISLEM_X.Visible = True

        ' Output mode creates or overwrites the file. Veri_Yolu is joined to the file name with no
        ' separator, so it must end with one.
        FileOpen(1, Veri_Yolu & "GNDPLUF.GTF", OpenMode.Output, OpenAccess.Write, OpenShare.Default)
        ' The signature line comes first, before any record.
        PrintLine(1, "SIGNATURE=GNDPLU.GDF")

        ' Each pass builds one line in Yaz by appending fields in a fixed order. The second
        ' argument of each Yasla call is the field width, so reordering or resizing a field moves
        ' every field after it.
        For n = 0 To D_Stok.Rows.Count - 1
            'Ana
            Yaz = "01" '2
            Yaz += "  1" '3

            Yaz += Yasla(NULA(D_Stok, n, "a_kod"), 24, "SOL")
            ' The stock code fills two consecutive 24-wide fields.
            Yaz += Yasla(NULA(D_Stok, n, "a_kod"), 24, "SOL")

            Yaz += Yasla(NULA(D_Stok, n, "a_adi"), 40, "SOL") '40
            Yaz += Yasla(" ", 40, "SOL") '40

            Yaz += Yasla(NULA(D_Stok, n, "a_adi"), 20, "SOL") '20
            Yaz += Yasla(NULA(D_Stok, n, "a_adi"), 20, "SOL") '20
            Yaz += Yasla(NULA(D_Stok, n, "a_adi"), 16, "SOL") '16
            Yaz += Yasla(" ", 8, "SOL") '8'Özel Adı 8
            Yaz += Yasla(" ", 8, "SOL") '8'Özellik Kodu1 8
            Yaz += Yasla(" ", 8, "SOL") '8'Özellik Kodu2 8
            Yaz += Yasla(" ", 8, "SOL") '8'Özellik Kodu3 8
            Yaz += Yasla("0", 1, "SOL") '1'Fiyat Belirleme kodu 1 (Kayıttan, Yazılımdan)
            Yaz += Yasla("0", 15, "SOL") '15 'Alış Fiyatı 1
            Yaz += Yasla("0", 15, "SOL") '15 'Alış Fiyatı 1
            Yaz += Yasla("0", 6, "SOL") '6'Vergi Kodu 1 6
            Yaz += Yasla(" ", 24, "SOL") '24'Bağlantılı ürün kodu 24
            Yaz += Yasla("0", 1, "SOL") '1'Puan Sayısı
            Yaz += Yasla("1", 15, "SOL") '15 'Çarpan 15
            Yaz += Yasla("1", 15, "SOL") '15 'Bağlantı Çarpanı 15
            Yaz += Yasla(" ", 8, "SOL") '8'Print Eşleştirme Kodu 8
            Yaz += Yasla(" ", 8, "SOL") '8'Raf fiyatı Ürün Kodu 8
            Yaz += Yasla("0", 12, "SOL") '12'Raf fiyatı Ürün Çarpanı 12
            Yaz += Yasla("0", 12, "SOL") '12'Raf fiyatı Ürün Miktarı 12
            Yaz += Yasla("0", 1, "SOL") '1'Puan Atlama Bayrağı 1
            Yaz += Yasla("0", 1, "SOL") '1'Ürün Grubu 1
            ' Only items whose unit is "ANA" are checked against an active store price list. Every
            ' other unit goes straight to the device-selected stock price in the Else branch.
            If NULA(D_Stok, n, "a_stokbirim") = "ANA" Then
                'Sette Varmı ?
                SQL = ""
                SQL = "Select FDET.a_fiyat"
                SQL += " FROM "
                SQL += " " & KUL.tfrm & "flistem AS FMAS INNER JOIN"
                SQL += " " & KUL.tfrm & "flisted AS FDET ON FMAS.a_id = FDET.a_fid"
                SQL += " WHERE     (FMAS.a_subeid = " & Magaza & ") AND (FMAS.a_durum = 'A') AND (FDET.a_sid = " & NULA(D_Stok, n, "a_id") & ")"
                ' Restricts the match to active ('A') lists of this store that have an empty
                ' a_hgrp and an a_c_id of 0.
                SQL += " AND FMAS.a_hgrp ='' AND FMAS.a_c_id = 0  "
                D_Fiyat = SQL_TABLO(SQL)
                ' No matching list row: use a_sfiyat, then let Kasa_Fiyonu 16–21 swap in an
                ' a_ofiyat column. This is the same cascade as the non-ANA branch.
                If D_Fiyat.Rows.Count = 0 Then
                    Fiyat = ""
                    Fiyat = Format(NULD(D_Stok, n, "a_sfiyat"), "######.#0")

                    If Kasa_Fiyonu = 0 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_sfiyat"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 16 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat1"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 17 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat2"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 18 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat3"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 19 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat4"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 20 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat5"), "######.#0")
                    End If
                    If Kasa_Fiyonu = 21 Then
                        Fiyat = Format(NULD(D_Stok, n, "a_ofiyat6"), "######.#0")
                    End If
                Else
                    Fiyat = ""
                    ' When the item appears in several matching lists, the first returned row's
                    ' a_fiyat wins.
                    Fiyat = Format(NULD(D_Fiyat, 0, "a_fiyat"), "######.#0")
                End If
            Else
                Fiyat = ""
                Fiyat = Format(NULD(D_Stok, n, "a_sfiyat"), "######.#0")

                If Kasa_Fiyonu = 0 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_sfiyat"), "######.#0")
                End If
                If Kasa_Fiyonu = 16 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat1"), "######.#0")
                End If
                If Kasa_Fiyonu = 17 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat2"), "######.#0")
                End If
                If Kasa_Fiyonu = 18 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat3"), "######.#0")
                End If
                If Kasa_Fiyonu = 19 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat4"), "######.#0")
                End If
                If Kasa_Fiyonu = 20 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat5"), "######.#0")
                End If
                If Kasa_Fiyonu = 21 Then
                    Fiyat = Format(NULD(D_Stok, n, "a_ofiyat6"), "######.#0")
                End If
            End If

            Fiyat = Fiyat.Replace(".", ",")
            If Fiyat.StartsWith(",") Then Fiyat = "0" & Fiyat
            ' A zero price formats to ".00", which becomes "0,00" after the two lines above and is
            ' written as the single digit "0".
            If Fiyat = "0,00" Then Fiyat = "0"

            Fiyat_Sn = Fiyat

            ' Only the first sale price carries the chosen price; prices 2 to 10 are written as
            ' "0".
            Yaz += Yasla(Fiyat_Sn, 15, "SOL") '15 'Satış Fiyatı 1
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 2
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 3
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 4
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 5
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 6
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 7
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 8
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 9
            Yaz += Yasla("0", 15, "SOL") '15 'Satış Fiyatı 10
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 2
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 3
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 4
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 5
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 6
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 7
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 8
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 9
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 10
            Yaz += Yasla("0", 2, "SOL") '2'Miktar Sayısı 11

            Yaz += Yasla("1023", 6, "SOL") '6'Fiyat Bağlantı Bayrağı
            ' When the item has no a_ykasa value, the department is looked up by device and by the
            ' item's sale VAT rate a_sakdvor. Row 0's a_kisim is used, and ORDER BY a_oran puts
            ' the lowest rate first when several rows match. A non-empty a_ykasa is used as the
            ' department directly.
            If NULA(D_Stok, n, "a_ykasa") = "" Then
                SQL = "SELECT a_oran, a_kisim, a_ack "
                SQL += " FROM " & KUL.tfrm & "sys_kdvkisim"
                SQL += " Where a_cihaz = " & CID & " AND a_oran = " & NULD(D_Stok, n, "a_sakdvor") & ""
                SQL += " ORDER BY a_oran"

                D_SQL = SQL_TABLO(SQL)

                Fiyat = ""
                Fiyat = NULA(D_SQL, 0, "a_kisim")
            Else
                Fiyat = ""
                Fiyat = NULA(D_Stok, n, "a_ykasa")
            End If
            'SATIS KDV KISMI
            Yaz += Yasla(Fiyat, 3, "SOL") '3'Departman

            'ALIS KDV KISMI
            Yaz += Yasla(Fiyat, 3, "SOL") '3 'Departman

            Yaz += Yasla("0", 1, "SOL") '1 'Normal Toptan Ayarı
            Yaz += Yasla("0", 15, "SOL") '15 'Menşei Ülke Şifresi Ayarı
            Yaz += Yasla("0", 15, "SOL") '15 'Menşei Ülke Şifresi Ayarı
            Yaz += Yasla("0", 3, "SOL") '3 'Sınırsız Toptan Ayarı
            Yaz += Yasla("0", 15, "SOL") '15 Toptan Fiyatı5
            Yaz += Yasla("0", 1, "SOL") '1 'Ürün Tipi
            Yaz += Yasla("0", 1, "SOL") '1 'PLU Kod Bayrağı Aç/Kapa Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Alış Vergi Kodu1 Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Alış Vergi Kodu2 Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Tart Kodu Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Sipariş Mesaj Bağlantı Kodu Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Normal Bağlantı Çarpanı Ayarı
            Yaz += Yasla("0", 1, "SOL") '1 'Paket Bağlantı Çarpanı Ayarı
            Yaz += Yasla(" ", 20, "SOL") '20 'Ek Bilgi
            Yaz += Yasla("0", 6, "SOL") '6 'Ürünün Birim sayısı
            Yaz += Yasla("0", 15, "SOL") '15 'Münferit Birim Fiyatı
            Yaz += Yasla("0", 6, "SOL") '6 'Deposit Department kodu
            Yaz += Yasla("0", 15, "SOL") '15 Deposit Department Price
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15

            ' Item type flag: TERAZİ gives "1", ADETLİ gives "2", and any other value, including
            ' empty, gives "0". The same two names choose the barcode prefix below.
            Select Case NULA(D_Stok, n, "a_bartip")
                Case "TERAZİ"
                    Yaz += Yasla("1", 1, "SOL") '1
                Case "ADETLİ"
                    Yaz += Yasla("2", 1, "SOL") '1
                Case Else
                    Yaz += Yasla("0", 1, "SOL") '1
            End Select

            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("0", 6, "SOL") '6
            Yaz += Yasla("0", 15, "SOL") '15
            Yaz += Yasla("AD", 5, "SOL") '5

            ' The item record is written before its barcode record, so each "02" line directly
            ' follows its "01" line.
            PrintLine(1, Yaz)

            'Barkod
            If NULA(D_Stok, n, "a_barkod") <> "" Then
                Yaz = "02" '2
                Yaz += "  1" '3

                Yaz += Yasla(NULA(D_Stok, n, "a_kod"), 24, "SOL")
                Fiyat = ""
                ' Weighed and counted items get their prefix in front of the stored barcode. For
                ' example, a prefix "27" and a barcode "12345" produce "2712345". Other items use
                ' the barcode unchanged.
                If NULA(D_Stok, n, "a_bartip") = "TERAZİ" Or NULA(D_Stok, n, "a_bartip") = "ADETLİ" Then


                    If NULA(D_Stok, n, "a_bartip") = "TERAZİ" Then
                        Fiyat = Bar_Tart_Ek & NULA(D_Stok, n, "a_barkod")
                    End If
                    If NULA(D_Stok, n, "a_bartip") = "ADETLİ" Then
                        Fiyat = Bar_Adet_Ek & NULA(D_Stok, n, "a_barkod")
                    End If
                Else
                    Fiyat = NULA(D_Stok, n, "a_barkod")
                End If

                Yaz += Yasla(Fiyat, 24, "SOL")
                ' The barcode value fills two consecutive 24-wide fields, just as the stock code
                ' does in the item record.
                Yaz += Yasla(Fiyat, 24, "SOL")
                Yaz += Yasla("1", 6, "SOL")
                Yaz += Yasla("0", 1, "SOL") '1

                Yaz += Yasla("0", 1, "SOL") '1
                Yaz += Yasla("1", 2, "SOL")

                ' The barcode record repeats the sale price saved in Fiyat_Sn, not Fiyat, which
                ' now holds the barcode.
                Yaz += Yasla(Fiyat_Sn, 15, "SOL")

                PrintLine(1, Yaz)
            End If
        Next

        ' File number 1 is released here, so another export can open it again.
        FileClose(1)
        FileClose(2)

        ' The FARE call with 0 and the hidden ISLEM_X undo the pair set before the file was
        ' opened.
        Call FARE(Me, 0)
        ISLEM_X.Visible = False

    End Sub

    ''' <summary>
    ''' Writes GNDCUST.GTF from D_Cari. For every customer, four records are written in the fixed
    ''' order "01", "02", "03", "04".
    ''' </summary>
    Sub Gonder_Cari_IBM_Genius(ByVal Veri_Yolu As String)

        ' Bak_defa and Fiyat are declared but never read or assigned later in this method.
        Dim Bak_defa As String = ""
        Dim n As Int32 = 0

        Dim Fiyat As String = ""
        Dim Yaz As String = ""

        Call FARE(Me, 1)
        ISLEM_X.Visible = True

        ' Opens the file as output into Veri_Yolu with no separator added, the same way the stock
        ' export does, so an existing file is replaced.
        FileOpen(1, Veri_Yolu & "GNDCUST.GTF", OpenMode.Output, OpenAccess.Write, OpenShare.Default)
        PrintLine(1, "SIGNATURE=GNDCSTMERS.GDF")

        For n = 0 To D_Cari.Rows.Count - 1
            Yaz = ""
            'Ana
            Yaz = "01" '2
            Yaz += "  1" '3

            ' The customer code fills two consecutive 24-wide fields, and the name follows at
            ' width 30.
            Yaz += Yasla(NULA(D_Cari, n, "a_kod"), 24, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_kod"), 24, "SOL")

            Yaz += Yasla(NULA(D_Cari, n, "a_adi"), 30, "SOL")

            Yaz += Yasla("1", 8, "SOL")
            Yaz += Yasla("1", 8, "SOL")

            Yaz += Yasla(" ", 6, "SOL")

            Yaz += Yasla("0", 1, "SOL")

            Yaz += Yasla("2", 3, "SOL")

            Yaz += Yasla("01/01/2000", 14, "SOL")

            ' The three address lines, city, postal code, phone, mobile, fax, e-mail and web
            ' fields come from the customer's a_f-prefixed columns, in this order.
            Yaz += Yasla(NULA(D_Cari, n, "a_fadres1"), 30, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_fadres2"), 30, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_fadres3"), 30, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_fsehir"), 20, "SOL") '20
            Yaz += Yasla(NULA(D_Cari, n, "a_fpkod"), 10, "SOL")

            Yaz += Yasla(NULA(D_Cari, n, "a_ftel"), 25, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_fgsm"), 25, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_ffax"), 25, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_femail"), 25, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_fweb"), 50, "SOL")

            Yaz += Yasla(" ", 20, "SOL") '20
            Yaz += Yasla(" ", 12, "SOL")
            Yaz += Yasla(" ", 20, "SOL") '20

            Yaz += Yasla("0", 15, "SOL")
            Yaz += Yasla("0", 6, "SOL")

            Yaz += Yasla("0", 1, "SOL")
            Yaz += Yasla(" ", 1, "SOL")
            Yaz += Yasla("0", 1, "SOL")
            Yaz += Yasla(" ", 15, "SOL")
            Yaz += Yasla(" ", 15, "SOL")
            Yaz += Yasla("0", 15, "SOL")

            ' The "01" record is the only one carrying address and contact data; the remaining
            ' three are written from code, name and constants.
            PrintLine(1, Yaz)

            Yaz = ""
            Yaz = "02" '2
            Yaz += "  1" '3
            Yaz += Yasla(NULA(D_Cari, n, "a_kod"), 24, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_kod"), 24, "SOL")
            ' In the "02" record the customer code is repeated across three 24-wide fields before
            ' the name.
            Yaz += Yasla(NULA(D_Cari, n, "a_kod"), 24, "SOL")
            Yaz += Yasla(NULA(D_Cari, n, "a_adi"), 30, "SOL")
            Yaz += Yasla("0", 1, "SOL")
            Yaz += Yasla("          ", 14, "SOL")
            Yaz += Yasla("01/01/2013", 14, "SOL")
            Yaz += Yasla("2", 1, "SOL") '1
            PrintLine(1, Yaz)

            Yaz = ""
            ' The "03" and "04" records carry no customer data at all: their fields are blanks,
            ' "0" and, in "04", a fixed date literal. They are still written for every customer so
            ' that each customer has four lines.
            Yaz = "03" '2
            Yaz += "  1" '3
            Yaz += Yasla(" ", 24, "SOL")
            Yaz += Yasla("0", 1, "SOL")
            Yaz += Yasla(" ", 50, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 20, "SOL") '20
            Yaz += Yasla(" ", 10, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            PrintLine(1, Yaz)

            Yaz = ""
            Yaz = "04" '2
            Yaz += "  1" '3
            Yaz += Yasla(" ", 24, "SOL")
            Yaz += Yasla("0", 1, "SOL")
            Yaz += Yasla(" ", 50, "SOL")
            Yaz += Yasla("01/01/2013", 14, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 30, "SOL")
            Yaz += Yasla(" ", 20, "SOL") '20
            Yaz += Yasla(" ", 10, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            Yaz += Yasla(" ", 25, "SOL")
            PrintLine(1, Yaz)
        Next

        ' Only file number 1 is closed here, as it is the only file this method opens.
        FileClose(1)

        Call FARE(Me, 0)
        ISLEM_X.Visible = False
    End Sub


End Class
