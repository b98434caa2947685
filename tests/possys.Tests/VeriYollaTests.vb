' Veri_Yolla (sending master data to devices), driven through the form as a user does: devices are
' picked in DGV1 (Button5/Button4), data types checked, Button12/Button8/Button19 clicked; then the
' files each device type reads are checked in the device's folder (a_vklas) and its flag file (a_cklas).
Imports System.IO
Imports System.Xml.Linq
Imports pos_sys

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so every test starts with
''' its own temporary folder, its own database file and the same seed rows.
''' </summary>
Public Class VeriYollaTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" form makes the folder name unique per instance; it holds the database file
    ''' vy.db and every device folder, and Dispose deletes it.
    ''' </summary>
    ReadOnly Kok As String = Path.Combine(Path.GetTempPath(), "possys_veri_yolla_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Texts of the modal boxes that the timer in Formda closed. Several Formda calls within one
    ''' test append to the same list.
    ''' </summary>
    Dim Kutular As New List(Of String)

    ''' <summary>
    ''' The order of steps matters: the folder must exist before SQL_BAGLAN points the database file
    ''' into it, and the schema from Sema_Kur must exist before the seed inserts run. The seed has
    ''' three stock items (P001 is Pasif with price 0 and no barcode; T001 has bar type TERAZİ and
    ''' a_tplu 12), two customers with different types, groups and dates, and two staff members, one
    ''' of them Pasif.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Kok)
        SQL_BAGLAN("Data Source=" & Path.Combine(Kok, "vy.db"))
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        Baslangic.Sema_Kur()
        ' Every table name is built as this prefix plus the bare table name, both here and in the
        ' helpers below.
        Dim t = KUL.tfrm
        For Each s In {
            "INSERT INTO " & t & "sube (a_id, a_adi) VALUES (1, 'Merkez')",
            "INSERT INTO " & t & "stoktur (a_id, a_adi) VALUES (1, 'GIDA')",
            "INSERT INTO " & t & "stoktur (a_id, a_adi) VALUES (2, 'CAM')",
            "INSERT INTO " & t & "stok (a_id, a_kod, a_adi, a_birim, a_barkod, a_sakdvor, a_sisk, a_sfiyat, a_ofiyat1, a_grup1, a_bartip, a_akpas, a_ykasa, a_cdate, a_mdate) VALUES (1, 'S001', 'Çay Bardağı', 'ADET', '8690000000011', 18, 0, 12.5, 11, 'CAM', '', 'Aktif', '', '2024-01-10', '2024-02-10')",
            "INSERT INTO " & t & "stok (a_id, a_kod, a_adi, a_birim, a_barkod, a_sakdvor, a_sisk, a_sfiyat, a_ofiyat1, a_grup1, a_bartip, a_akpas, a_ykasa, a_tplu, a_cdate, a_mdate) VALUES (2, 'T001', 'Beyaz Peynir', 'KG', '12345', 8, 0, 85.25, 80, 'GIDA', 'TERAZİ', 'Aktif', '', '12', '2024-03-10', '2024-04-10')",
            "INSERT INTO " & t & "stok (a_id, a_kod, a_adi, a_birim, a_barkod, a_sakdvor, a_sisk, a_sfiyat, a_ofiyat1, a_grup1, a_bartip, a_akpas, a_ykasa, a_cdate, a_mdate) VALUES (3, 'P001', 'Eski Ürün', 'ADET', '', 18, 0, 0, 0, 'CAM', '', 'Pasif', '', '2023-01-10', '2023-01-10')",
            "INSERT INTO " & t & "cari (a_id, a_kod, a_adi, a_fadres1, a_vd, a_vn, a_iskoran, a_htur, a_hgrp, a_cdate, a_mdate) VALUES (1, 'C001', 'Ayşe Yılmaz', 'Çarşı Cd. 1', 'Kadıköy', '1234567890', 5, 'ALICI', 'G1', '2024-01-10', '2024-02-10')",
            "INSERT INTO " & t & "cari (a_id, a_kod, a_adi, a_fadres1, a_vd, a_vn, a_iskoran, a_htur, a_hgrp, a_cdate, a_mdate) VALUES (2, 'C002', 'Mehmet Kaya', 'Liman Sk. 2', 'Konak', '9876543210', 0, 'SATICI', 'G2', '2023-01-10', '2023-01-10')",
            "INSERT INTO " & t & "personel (a_id, a_kod, a_adi, a_sirano, a_statu) VALUES (1, '7', 'Ali Kasiyer', '12', 'Aktif')",
            "INSERT INTO " & t & "personel (a_id, a_kod, a_adi, a_sirano, a_statu) VALUES (2, '8', 'Eski Kasiyer', '13', 'Pasif')"}
            ' The statement itself is the failure message, so a seed row that fails names itself.
            Assert.True(SQL_KOS(s, False), s)
        Next
    End Sub

    ''' <summary>
    ''' The connection is closed before the folder holding vy.db is deleted. The empty Catch keeps a
    ''' failed delete from failing the test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        B_SQL.Kapat()
        MesajKutusu.Sifirla()
        Try : Directory.Delete(Kok, True) : Catch : End Try
    End Sub

    ' A device of type tur with its own folder (a_vklas) and flag file (a_cklas), prefixes 27/28 and its
    ' VAT sections (18 -> 1, 8 -> 2). Returns the folder with a trailing separator.
    Private Function Cihaz(id As Integer, tur As Integer, Optional cklas As String = Nothing) As String
        ' The trailing "/" lets callers build file paths by plain concatenation, e.g. Cihaz(1,
        ' 302) & "URUN.DAT" gives <Kok>/c1/URUN.DAT.
        Dim klasor = Path.Combine(Kok, "c" & id) & "/"
        Directory.CreateDirectory(klasor)
        ' By default only types 300 and up get a flag file, e.g. Cihaz(1, 300) gives
        ' ...c1/KOMUT.TXT and Cihaz(1, 201) gives an empty a_cklas.
        If cklas Is Nothing Then cklas = If(tur >= 300, klasor & "KOMUT.TXT", "")
        ' The name "Cihaz <id>" is what Cihaz_listesi_suzulur reads back from DGV1. The insert's
        ' result is not checked.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_cihaz (a_id, a_kod, a_adi, a_chztur, a_vklas, a_cklas, a_oe_klo, a_oe_mik, a_magaza, a_depo, a_fiyon) VALUES (" &
                id & ", 'K" & id & "', 'Cihaz " & id & "', " & tur & ", '" & klasor & "', '" & cklas & "', '27', '28', 1, 0, 0)", False)
        ' Two VAT rows per device map rate 18 to section '1' and rate 8 to section '2'. The seed
        ' items use exactly these two rates.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_kdvkisim (a_cihaz, a_oran, a_kisim, a_ack) VALUES (" & id & ", 18, '1', 'KDV 18')", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_kdvkisim (a_cihaz, a_oran, a_kisim, a_ack) VALUES (" & id & ", 8, '2', 'KDV 8')", False)
        Return klasor
    End Function

    ' Opens the form, picks the devices (all of them, or the first), sets what ayar sets and clicks;
    ' modal MsgBox/MessageBox windows are closed and their texts kept in Kutular.
    Private Sub Formda(ayar As Action(Of Veri_Yolla), tikla As Func(Of Veri_Yolla, Control), Optional hepsi As Boolean = True)
        ' Show raises the form's Load, so the device list is filled before the device buttons are
        ' clicked. Using disposes the form even if an assertion inside fails.
        Using F As New Veri_Yolla
            F.Show()
            ' Button4 takes every listed device and Button5 only one, so hepsi:=False sends to a
            ' single device.
            If hepsi Then F.Button4.PerformClick() Else F.Button5.PerformClick()
            ' Runs after the devices are picked and before the click, so filters and data types
            ' are set on the loaded form.
            ayar?.Invoke(F)
            ' A WinForms Timer ticks through the message loop, and a modal box runs its own loop.
            ' So ticks still fire while PerformClick is blocked inside MsgBox/MessageBox, and the
            ' handler closes the box and lets the click return.
            Dim Saat As New Timer With {.Interval = 50}
            AddHandler Saat.Tick, Sub()
                                      ' Boxes are found by their runtime type name. Their text
                                      ' comes from the private field msgbox_text, or from the
                                      ' window title if that field is absent. ToList takes a
                                      ' snapshot so that closing a form does not change OpenForms
                                      ' during the loop.
                                      For Each K In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                          Dim Alan = K.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                          Kutular.Add(If(Alan IsNot Nothing, CStr(Alan.GetValue(K)), K.Text))
                                          K.Close()
                                      Next
                                  End Sub
            Saat.Start()
            ' Control has no PerformClick, so the call is late-bound through Object. This lets
            ' tikla return any button without a cast.
            CType(tikla(F), Object).PerformClick()
            ' The timer is stopped only after the click handler, with all its boxes, has returned.
            Saat.Stop()
            F.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Checks or clears the stock and customer boxes, then applies any extra settings, then clicks
    ''' Button12. By default it sends to every listed device.
    ''' </summary>
    Private Sub Gonder(stok As Boolean, cari As Boolean, Optional ayar As Action(Of Veri_Yolla) = Nothing, Optional hepsi As Boolean = True)
        Formda(Sub(F)
                   F.Gonder_Stok.Checked = stok
                   F.Gonder_Cari.Checked = cari
                   ayar?.Invoke(F)
               End Sub, Function(F) F.Button12, hepsi)
    End Sub

    ''' <summary>
    ''' Reads the whole file with Text.Encoding.Default and keeps its line endings, so exact
    ''' comparisons such as the trailing vbCrLf of KOMUT.TXT hold.
    ''' </summary>
    Private Shared Function Oku(dosya As String) As String
        Return File.ReadAllText(dosya, Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' Loads an XLS written as SpreadsheetML and returns each Row's Cell values in order. Row 0 is
    ''' the header row, which is why the tests read r(1) and why a copy holding only the template
    ''' has exactly one row.
    ''' </summary>
    Private Shared Function Satirlar(sayfa As String) As List(Of List(Of String))
        Dim ns As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Return XDocument.Load(sayfa).Descendants(ns + "Row").Select(Function(r) r.Elements(ns + "Cell").Select(Function(c) c.Value).ToList()).ToList()
    End Function

    ' One device of each type gets stock and customer data: the files it reads and its flag file.
    <Theory>
    <InlineData(100, "PLU.TXT", "8690000000011" & vbTab)>
    <InlineData(101, "", "")>
    <InlineData(102, "", "")>
    <InlineData(103, "Shrean.Mem", "08690000000011 01000001020000 00001250 Cay Bardagi     ")>
    <InlineData(104, "HuginAlpha.mem", "2712345       |Beyaz Peynir       |02|8525")>
    <InlineData(200, "CASPLU.XLS", "12|12345|Beyaz Peynir||8525||0|0|0")>
    <InlineData(201, "ISIDAPLU.TXT", "2712345Beyaz Peynir             12        85250100001")>
    <InlineData(202, "ISIDAPLU.TXT", "2712345Beyaz Peynir             12        85250100001")>
    <InlineData(203, "AVBPLU.TXT", "1;000012;12345;Beyaz Peynir            ;8525;0;02")>
    <InlineData(204, "DensiNETS.xls", "1|1|12|1|Beyaz Peynir||1|12|8525|0|0|0||||||||||")>
    <InlineData(205, "DIGIPLU.TXT", "00001210012345Beyaz Peynir            0000852502")>
    <InlineData(300, "URUN.DAT", "1000001")>
    <InlineData(301, "musteri.txt", "C001                          Ayşe Yılmaz")>
    <InlineData(302, "CARI.DAT", "1000001C001                AYSE YILMAZ")>
    <InlineData(303, "POOLCUST.DAT", "C001                C001                AYSE YILMAZ")>
    <InlineData(304, "CONDTIMP.DAT", "AC001            Ayşe Yılmaz")>
    <InlineData(305, "GNDCUST.GTF", "01  1C001")>
    Public Sub Stok_ve_cari_her_cihaz_turune_gider(tur As Integer, dosya As String, icerik As String)
        ' Each theory case makes device 1 of the given type. The row gives the file that type
        ' writes and a record it must contain.
        Dim klasor = Cihaz(1, tur)
        Dim ini = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HuginAlpha.ini")
        ' Type 103 needs SharpCom and the two batch files from the build output's Sharp folder in
        ' its device folder. Its later checks expect no Shrean.Err.
        If tur = 103 Then
            For Each d In {"SharpCom", "SEAN.BAT", "SPLU.BAT"}
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sharp", d), klasor & d)
            Next
        End If
        ' Type 104 takes its paths from HuginAlpha.ini in the base directory. The file points both
        ' entries into this device's folder and is deleted in Finally, so other cases never see
        ' it.
        If tur = 104 Then File.WriteAllText(ini, "Dosya=" & klasor & "HuginAlpha.txt" & vbLf & "Kasa=" & klasor & "HuginAlpha.mem" & vbLf)
        ' Type 200 needs a template bos.XLS whose sheet is named PLUSHEET.
        If tur = 200 Then Sablon(klasor, "PLUSHEET")
        Try
            ' Only one device is picked, so the folder holds just this type's output.
            Gonder(True, True, hepsi:=False)
        Finally
            If File.Exists(ini) Then File.Delete(ini)
        End Try

        ' A successful send shows exactly one modal box with the completion text and no
        ' MesajKutusu message. The joined texts are the failure message.
        Assert.Equal({"Veriler Hazırlandı."}, Kutular)
        Assert.True(MesajKutusu.Metinler().Count = 0, String.Join(" | ", MesajKutusu.Metinler()))
        ' An empty file name marks types 101 and 102, which leave their folder empty.
        If dosya = "" Then
            Assert.Empty(Directory.GetFiles(klasor))
        ElseIf dosya.EndsWith("XLS", StringComparison.OrdinalIgnoreCase) Then
            Dim r = Satirlar(klasor & dosya)
            Assert.Equal(2, r.Count)
            Assert.Equal(icerik, String.Join("|", r(1)))
        Else
            ' For text files, the record only has to appear somewhere in the file.
            Assert.Contains(icerik, Oku(klasor & dosya))
        End If
        ' The flag file is read lazily, only in the cases below that check it.
        Dim bayrak = Function() Oku(klasor & "KOMUT.TXT")
        ' Extra checks by type: a second file each type writes, and the flag file's content. The
        ' flag file is compared exactly for 300–302 and by prefix for 303.
        Select Case tur
            Case 103 : Assert.False(File.Exists(klasor & "Shrean.Err")) : Assert.Contains("012345 0200000102000000 00008525 Beyaz Peynir", Oku(klasor & "Shrplu.Mem"))
            Case 300 : Assert.Equal("114011" & New String("0"c, 28) & vbCrLf, bayrak()) : Assert.Contains("C001", Oku(klasor & "CARI.DAT"))
            Case 301 : Assert.Equal("1,7,,,,,,|1,16,,,,,,|1,8,,,,,,|", bayrak()) : Assert.Contains("8690000000011", Oku(klasor & "urun.txt"))
            Case 302 : Assert.Equal("107000000000000" & vbCrLf, bayrak()) : Assert.Contains("BEYAZ PEYNIR", Oku(klasor & "URUN.DAT"))
            Case 303 : Assert.StartsWith("0599POOLCUST.DAT@1" & Space(66) & "0199POOLPLU.DAT@1", bayrak()) : Assert.Contains("T001", Oku(klasor & "POOLCST.DAT"))
            Case 304 : Assert.Contains("REYON NO 1", Oku(klasor & "CONDTIMP.DAT"))
            Case 305 : Assert.Contains("SIGNATURE=GNDPLU.GDF", Oku(klasor & "GNDPLUF.GTF")) : Assert.DoesNotContain(",00", Oku(klasor & "GNDPLUF.GTF")) ' P001's price 0 is written as 0
        End Select
    End Sub

    ' CasLp1's empty sheet bos.XLS, made in Excel (the stand-in) with the PLUSHEET columns.
    Private Shared Sub Sablon(klasor As String, sayfaAdi As String)
        ' Creates the template through late-bound COM automation of Excel, so Excel must be
        ' installed. Row 1 gets the nine PLUSHEET column names.
        Dim app = CreateObject("Excel.Application")
        Dim kitap = app.Workbooks.Add()
        Dim sayfa = kitap.Worksheets(1)
        sayfa.Name = sayfaAdi
        Dim k = 0
        For Each b In {"PLUNo", "ItemCode", "Name1", "Name2", "UPrice", "ValidDate", "Tare", "GCode", "MessageNo"}
            ' Chr(64 + k) turns k into a column letter: 1 gives "A" and 9 gives "I".
            k += 1 : sayfa.Range(Chr(64 + k) & "1").Value = b
        Next
        kitap.SaveAs(klasor & "bos.XLS", 56)
        app.Quit()
    End Sub

    ' A CasLp1 template without the PLUSHEET sheet: Jet's error is shown for the item and the copy
    ' keeps only the template's rows.
    <Fact>
    Public Sub CasLp1_sablonunda_PLUSHEET_yoksa_Jet_hatasi_gosterilir()
        ' The template's only sheet is named Sayfa1, so the PLUSHEET lookup fails.
        Dim k = Cihaz(1, 200)
        Sablon(k, "Sayfa1")
        ' Stock only, to every listed device.
        Gonder(True, False)
        ' Exactly one message is shown, the Jet error with its number in parentheses.
        Assert.Equal({"Hata (2000) : The Microsoft Jet database engine could not find the object 'PLUSHEET'."}, MesajKutusu.Metinler())
        ' CASPLU.XLS still holds only the template's header row.
        Assert.Single(Satirlar(k & "CASPLU.XLS"))
    End Sub

    ' Several devices at once (Button4 takes every listed device): each gets its own files.
    <Fact>
    Public Sub Birden_cok_cihaza_ayni_anda_gider()
        ' Two type-302 devices and one type-201 device are listed, and all three are picked.
        Dim k1 = Cihaz(1, 302), k2 = Cihaz(2, 302), k3 = Cihaz(3, 201)
        Gonder(True, False)
        For Each k In {k1, k2}
            ' No status filter is set, so all three seed items, Pasif P001 included, give three
            ' lines in each URUN.DAT. Customers were not sent, so no CARI.DAT appears.
            Assert.Equal(3, File.ReadAllLines(k & "URUN.DAT").Length)
            Assert.False(File.Exists(k & "CARI.DAT"))
        Next
        Assert.True(File.Exists(k3 & "ISIDAPLU.TXT"))
        ' A single completion box is shown for all three devices.
        Assert.Equal({"Veriler Hazırlandı."}, Kutular)
    End Sub

    ' The device list is narrowed by group (Button2 lists) and shown whole again (Button3).
    <Fact>
    Public Sub Cihaz_listesi_suzulur()
        ' The devices are typed 302 and 201.
        Cihaz(1, 302) : Cihaz(2, 201)
        Using F As New Veri_Yolla
            F.Show()
            ' The group "Terazi" with Button2 keeps only the 201 device. Formda isn't used because
            ' no click here opens a box.
            F.ComboBox2.Text = "Terazi"
            F.Button2.PerformClick()
            Assert.Equal({"Cihaz 2"}, F.DGV1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("a_adi").Value)))
            F.Button3.PerformClick()
            Assert.Equal(2, F.DGV1.Rows.Count)
        End Using
    End Sub

    ' Each stock and customer filter narrows what goes out (URUN.DAT / CARI.DAT of an EsPos 4000).
    <Theory>
    <InlineData("durum", "S001,T001", "C001,C002")>
    <InlineData("fiyat", "S001,T001", "C001,C002")>
    <InlineData("barkod_var", "S001,T001", "C001,C002")>
    <InlineData("kod", "S001", "C001")>
    <InlineData("barkod", "S001", "C001,C002")>
    <InlineData("ad", "T001", "C002")>
    <InlineData("tarih", "T001", "C001")>
    <InlineData("grup", "T001", "C001,C002")>
    <InlineData("tur_grup", "S001,P001", "C001")>
    Public Sub Stok_ve_cari_suzgecleri(suzgec As String, stoklar As String, cariler As String)
        ' Each case sets one filter on an EsPos 4000 (type 302). The expectations follow from the
        ' seed values.
        Dim k = Cihaz(1, 302)
        Gonder(True, True, Sub(F)
                               Select Case suzgec
                                   ' Index 1 drops P001, the only Pasif item; customers are
                                   ' unaffected.
                                   Case "durum" : F.ComboBox6.SelectedIndex = 1
                                   ' Drops P001, whose price is 0.
                                   Case "fiyat" : F.CheckBox15.Checked = True
                                   ' Drops P001, whose barcode is empty.
                                   Case "barkod_var" : F.CheckBox14.Checked = True
                                   ' Stock codes S to S999 keep only S001, and customer codes C001
                                   ' to C001 keep only C001.
                                   Case "kod" : F.CheckBox1.Checked = True : F.TextBox1.Text = "S" : F.TextBox2.Text = "S999" : F.CheckBox8.Checked = True : F.TextBox7.Text = "C001" : F.TextBox8.Text = "C001"
                                   ' Barcodes 8 to 9 keep S001 (8690...) and drop T001 (12345).
                                   Case "barkod" : F.CheckBox2.Checked = True : F.TextBox3.Text = "8" : F.TextBox4.Text = "9"
                                   ' Names B to C keep only Beyaz Peynir, and M to N keep only
                                   ' Mehmet Kaya.
                                   Case "ad" : F.CheckBox3.Checked = True : F.TextBox5.Text = "B" : F.TextBox6.Text = "C" : F.CheckBox9.Checked = True : F.TextBox9.Text = "M" : F.TextBox10.Text = "N"
                                   Case "tarih"
                                       ' Stock created in March and changed in April leaves only
                                       ' T001.
                                       F.CheckBox4.Checked = True : F.TbTarih1.TextBox1.Text = "01.03.2024" : F.TbTarih2.TextBox1.Text = "31.03.2024"
                                       F.CheckBox5.Checked = True : F.TbTarih3.TextBox1.Text = "01.04.2024" : F.TbTarih4.TextBox1.Text = "30.04.2024"
                                       ' Customers created in January and changed in February
                                       ' leave only C001.
                                       F.CheckBox10.Checked = True : F.TbTarih5.TextBox1.Text = "01.01.2024" : F.TbTarih6.TextBox1.Text = "31.01.2024"
                                       F.CheckBox11.Checked = True : F.TbTarih7.TextBox1.Text = "01.02.2024" : F.TbTarih8.TextBox1.Text = "28.02.2024"
                                   ' Group GIDA keeps only T001.
                                   Case "grup" : F.CheckBox7.Checked = True : F.SGruplar1.G1.Text = "GIDA"
                                   ' Group CAM keeps S001 and P001, and type ALICI with group G1
                                   ' keeps C001.
                                   Case "tur_grup" : F.CheckBox7.Checked = True : F.CheckBox6.Checked = True : F.SGruplar1.G1.Text = "CAM" : F.CheckBox12.Checked = True : F.TextBox11.Text = "ALICI" : F.CheckBox13.Checked = True : F.TextBox12.Text = "G1"
                               End Select
                           End Sub)
        Dim urun = Oku(k & "URUN.DAT"), cari = Oku(k & "CARI.DAT")
        ' Names as the 302 files hold them: upper case, with Turkish letters folded, e.g. Çay
        ' Bardağı becomes CAY BARDAGI.
        Dim adlar = New Dictionary(Of String, String) From {{"S001", "CAY BARDAGI"}, {"T001", "BEYAZ PEYNIR"}, {"P001", "ESKI URUN"}, {"C001", "AYSE YILMAZ"}, {"C002", "MEHMET KAYA"}}
        For Each kod In {"S001", "T001", "P001"}
            ' Each item must appear exactly when the case lists its code, so extra items fail as
            ' well as missing ones.
            Assert.Equal(stoklar.Contains(kod), urun.Contains(adlar(kod)))
        Next
        For Each kod In {"C001", "C002"}
            Assert.Equal(cariler.Contains(kod), cari.Contains(adlar(kod)))
        Next
    End Sub

    <Fact>
    Public Sub Program_dosyasi_komutu_bayrak_dosyasina_yazilir()
        Dim k = Cihaz(1, 300)
        ' "Program Dosyası" with Button8 writes only the flag file.
        Formda(Sub(F) F.ComboBox5.Text = "Program Dosyası", Function(F) F.Button8)
        Assert.Equal("1141" & New String("0"c, 30) & vbCrLf, Oku(k & "KOMUT.TXT"))
        Assert.Equal({"Program Dosyası Gönderildi."}, Kutular)
    End Sub

    <Fact>
    Public Sub Kasiyerler_KASIYER_DAT_ile_gider()
        Dim k = Cihaz(1, 300)
        ' A second device whose folder can't be reached doesn't stop the send.
        Cihaz(2, 300)
        ' Folder <Kok>/yok/ is never created, so this second device's folder cannot be reached.
        SQL_KOS("UPDATE " & KUL.tfrm & "sys_cihaz SET a_vklas = '" & Kok & "/yok/' WHERE a_id = 2", False)
        Formda(Sub(F) F.ComboBox5.Text = "Kullanıcı Bilgileri", Function(F) F.Button8)
        ' Only the active staff member is written: code 7, upper-cased name, row number 12.
        Assert.Equal("10007ALI KASIYER         000012Z" & vbCrLf & vbCrLf, Oku(k & "KASIYER.DAT"))
        Assert.Equal("1090000000000000000000000000000000" & vbCrLf, Oku(k & "KOMUT.TXT"))
        ' Completion is reported through MesajKutusu, not a modal box.
        Assert.Equal("Kasiyer Bilgileri Oluşturuldu", MesajKutusu.SonMetin)
    End Sub

    <Fact>
    Public Sub Terazi_kod_oneki_silinir()
        ' T001's code now starts with "27", the a_oe_klo prefix that Cihaz gives the device.
        SQL_KOS("UPDATE " & KUL.tfrm & "stok SET a_kod = '27012345' WHERE a_id = 2", False)
        Cihaz(1, 201)
        Formda(Nothing, Function(F) F.Button19)
        Dim t = SQL_TABLO("SELECT a_kod, a_barkod FROM " & KUL.tfrm & "stok WHERE a_id = 2")
        ' Button19 strips the prefix, and both a_kod and a_barkod end up "012345".
        Assert.Equal("012345", NULA(t, 0, "a_kod"))
        Assert.Equal("012345", NULA(t, 0, "a_barkod"))
        ' S001 lacks the prefix and stays unchanged.
        Assert.Equal("S001", NULA(SQL_TABLO("SELECT a_kod FROM " & KUL.tfrm & "stok WHERE a_id = 1"), 0, "a_kod"))
        Assert.Equal({"Bitti"}, Kutular)
    End Sub

    ' Without a data type, or without a device, nothing is sent and the user is told why.
    <Fact>
    Public Sub Veri_turu_ya_da_cihaz_secilmezse_uyarir()
        ' The device has a folder, so the last assertion shows that no file was written.
        Dim k = Cihaz(1, 302)
        Gonder(False, False)
        Assert.Equal("Lütfen Göndereceğiniz Veri Türünü Seçiniz.", MesajKutusu.SonMetin)
        ' Button7 takes the selected device back out of the list, Button6 empties it.
        Formda(Sub(F)
                   F.Gonder_Stok.Checked = True
                   ' Row 0 must be selected for Button7 to have a device to take out.
                   F.Gonder_Tanim.Rows(0).Selected = True
                   F.Button7.PerformClick()
               End Sub, Function(F) F.Button12)
        Assert.Equal("Lütfen Verileri Göndereceğiniz Cihazları Seçiniz.", MesajKutusu.SonMetin)
        ' The third case: Button6 empties the list and Button8 is clicked.
        Formda(Sub(F) F.Button6.PerformClick(), Function(F) F.Button8)
        ' All three warnings came through MesajKutusu, one per attempt.
        Assert.Equal(3, MesajKutusu.Metinler().Count)
        Assert.Empty(Directory.GetFiles(k))
        ' No modal box was opened in any of the three attempts.
        Assert.Empty(Kutular)
    End Sub
End Class
