' The start (database from dbcon.ini, schema, Ana) and the connection settings form A_BAGLANTI,
' each in a temporary working folder (dbcon.ini is read and written there).
Imports System.IO

Public Class BaslangicTests
    Implements IDisposable

    Private ReadOnly Eski As String = Directory.GetCurrentDirectory()
    Private ReadOnly Klasor As String = Path.Combine(Path.GetTempPath(), "possys_bas_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Klasor)
        Directory.SetCurrentDirectory(Klasor)
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(Eski)
        MesajKutusu.Sifirla()
    End Sub

    Private Function Tablolar() As List(Of String)
        Dim dt = SQL_TABLO("SELECT name FROM sqlite_master WHERE type = 'table'")
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
    End Function

    <Fact>
    Public Sub Start_opens_the_database_of_dbcon_ini_creates_the_schema_and_shows_Ana()
        Dim db = Path.Combine(Klasor, "magaza.db")
        File.WriteAllLines("dbcon.ini", {genel.Kripto("Merkez", 1), genel.Kripto("Data Source=.;Initial Catalog=magaza;Password=sa", 1)})
        VERI_KLASORU = Klasor
        Assert.True(Baslangic.Veritabani_Ac())
        Assert.Equal(db, B_SQL.Dosya)
        Baslangic.Sema_Kur()
        Dim t = Tablolar()
        Assert.Contains(KUL.tfrm & "stok", t)            ' schema.sql
        Assert.Contains(KUL.tper & "stkcmas", t)         ' schema.sql
        Assert.Contains(KUL.tfrm & "sys_hrmas", t)       ' db_create
        Assert.Contains(KUL.tfrm & "flistem", t)
        Assert.Equal(16, NULN(SQL_TABLO("SELECT COUNT(*) AS N FROM tbl_sys_cihaztur"), 0, "N"))
        ' a later start keeps the price lists' end times (db_create's migration adds ' 23:59:00' to them)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "flistem (a_id, a_starih) VALUES (1, '2024-03-05 23:59:00')", False)
        Baslangic.Sema_Kur()
        Assert.Equal("2024-03-05 23:59:00", NULA(SQL_TABLO("SELECT a_starih FROM " & KUL.tfrm & "flistem"), 0, "a_starih"))
        ' An old price list that can't be copied whole (its stock twice) stays in the old tables.
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_sfiymas (a_id, a_adi, a_durum) VALUES (5, 'Eski', 'A')", False)
        SQL_KOS("INSERT INTO " & KUL.tfrm & "sys_sfiydet (a_id, a_sid, a_fiyat) VALUES (5, 1, 10), (5, 1, 12)", False)
        genel.db_create()
        Assert.Equal(2, SQL_TABLO("SELECT a_fiyat FROM " & KUL.tfrm & "sys_sfiydet WHERE a_id = 5").Rows.Count)

        ' The SQL error collector (genel.SQL_Hatalarini_Yakala on its thread) picks up a failing statement.
        Baslangic.Hata_Toplayici_Baslat()
        SQL_KOS("DELETE FROM yok_tablo", False)
        Dim bitis = Now.AddSeconds(3)
        While Now < bitis AndAlso Not genel.SQL_RC.ToArray().Any(Function(h) CStr(h.Hata_SQL_Cumlesi) = "DELETE FROM yok_tablo")
            Threading.Thread.Sleep(50)
        End While
        Assert.Contains(genel.SQL_RC.ToArray(), Function(h) CStr(h.Hata_SQL_Cumlesi) = "DELETE FROM yok_tablo")

        genel.F_ANA.Show()
        Dim mn = genel.F_ANA.MnSistem.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text = "Bağlantı Ayarları")
        mn.PerformClick()
        Dim f = genel.F_ANA.MdiChildren.OfType(Of A_BAGLANTI).Single()
        Assert.Equal("Merkez", f.DGV1("a_kod", 0).Value)
        f.Close()
        genel.F_ANA.Hide()
    End Sub

    <Fact>
    Public Sub Connection_settings_add_edit_save_list_and_delete_in_dbcon_ini()
        Dim f As New A_BAGLANTI
        f.Show()
        For Each ad In {"Merkez", "Şube"}
            f.Button3.PerformClick()                   ' Ekle
            f.TextBox1.Text = ad
            For i = 0 To f.DGV2.RowCount - 1
                If f.DGV2("a_ozellik", i).Value = "Initial Catalog" Then f.DGV2("a_deger", i).Value = "magaza_" & ad
            Next
            f.Button1.PerformClick()                   ' Kaydet
            Assert.Equal("Kayıt Tamamlandı.", MesajKutusu.SonMetin)
        Next
        Dim icerik = Baslangic.Ilk_Baglanti()
        Assert.Contains("Initial Catalog=magaza_Merkez", icerik)
        Assert.Contains("Password=sa", icerik)
        f.Close()

        f = New A_BAGLANTI
        f.Show()
        Assert.Equal({"Merkez", "Şube"}, Enumerable.Range(0, f.DGV1.RowCount).Select(Function(i) CStr(f.DGV1("a_kod", i).Value)).ToArray())
        f.DGV1.CurrentCell = f.DGV1("a_kod", 0)
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        f.Button5.PerformClick()                       ' Sil
        Assert.Contains("Merkez kaydı silinsin mi ?", MesajKutusu.Metinler())
        Assert.Contains("Initial Catalog=magaza_Şube", Baslangic.Ilk_Baglanti())
        Assert.Equal(2, File.ReadAllLines("dbcon.ini").Length)
        ' The last one can be deleted too; a name saved on the empty list is kept nowhere.
        MesajKutusu.Cevaplar.Enqueue(XL_Evet)
        f.Button5.PerformClick()
        Assert.Empty(File.ReadAllLines("dbcon.ini"))
        f.TextBox1.Text = "Yeni"
        f.Button1.PerformClick()
        Assert.Equal("Kayıt Tamamlandı.", MesajKutusu.SonMetin)
        f.Close()

        File.WriteAllLines("dbcon.ini", Enumerable.Range(1, 100).SelectMany(Function(i) {genel.Kripto("B" & i, 1), genel.Kripto("Data Source=.", 1)}))
        f = New A_BAGLANTI
        f.Show()
        Assert.Equal(100, f.DGV1.RowCount)
        f.Close()
    End Sub

    <Fact>
    Public Sub Save_refuses_an_empty_name_and_a_star_in_the_password()
        Dim f As New A_BAGLANTI
        f.Show()
        f.Button3.PerformClick()
        f.TextBox1.Text = ""
        f.Button1.PerformClick()
        Assert.Equal("Bağlantı Adı boş olamaz.", MesajKutusu.SonMetin)
        f.TextBox1.Text = "Merkez"
        For i = 0 To f.DGV2.RowCount - 1
            If f.DGV2("a_ozellik", i).Value = "Password" Then f.DGV2("a_deger", i).Value = "ab*c"
        Next
        f.Button1.PerformClick()
        Assert.Equal("Şifre İçinde * (Yıldız) karekteri olmamalıdır.", MesajKutusu.SonMetin)
        Assert.False(File.Exists("dbcon.ini"))
        f.Close()
    End Sub
End Class
