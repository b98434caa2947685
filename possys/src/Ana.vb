Imports eyaz.eyazdll4

''' <summary>
''' The MDI main window. Its menu opens the program's forms: one line per form in Menuleri_Kur,
''' Ekle(top menu, text, Function() New TheForm). A form opens as an MDI child of this window.
''' </summary>
Public Class Ana

    Public Sub New()
        InitializeComponent()
        Menuleri_Kur()
    End Sub

    Private Sub Menuleri_Kur()
        Ekle(MnSistem, "Bağlantı Ayarları", Function() New A_BAGLANTI)
        Ekle(MnTanim, "Cihaz Tanımları", Function() My.Forms.Cihaz)
        Ekle(MnTanim, "Fiyat Listeleri", Function() New FListe)
        Ekle(MnRapor, "Kayıtlı Raporlar", Function() New Fr_Rapor)
        Ekle(MnRapor, "Rapor Ana Türleri", Function() New Fr_tur)
        Ekle(MnRapor, "Rapor Alt Türleri", Function() New Fr_Tur2)
        Ekle(MnRapor, "Kayda Göre Rapor Seçimi", Function() New Fr_rapor_Sec With {.X_SINIF = Val(InputBox("Rapor Sınıfı (TBL_FR_SINIF a_id)", "Rapor Seçimi", "1")), .X_Id = Val(InputBox("Kayıt No (a_id)", "Rapor Seçimi", "0"))})
        Ekle(MnRapor, "Rapor Göstericisi (Stok Listesi)", Function() New FR_Goster With {.R_DOSYA = "stok.frx"})
        Ekle(MnRapor, "Rapor Tasarım Penceresi", Function() New FR_Tasarla)
        Ekle(MnRapor, "Pos Sys Satış Raporu", Function() New Rapor_Satis)
        Ekle(MnSistem, "Form Özellikleri (Aktif Pencere)", Function() New Ozellik With {.F = If(ActiveMdiChild, CType(Me, Form))})
        MnSistem.DropDownItems.Add("Kayıt Bilgisi", Nothing, Sub()
                                                                 Dim TBL As String = InputBox("Tablo", "Kayıt Bilgisi", KUL.tfrm & "stok")
                                                                 Dim TUR As String = InputBox("Hareket Türü (a_tur; kart bilgisi için boş)", "Kayıt Bilgisi")
                                                                 If TBL <> "" Then genel.INFO_GORSER(TBL, If(TUR = "", "K", "H"), Val(TUR), Val(InputBox("Kayıt No (a_id)", "Kayıt Bilgisi", "1")))
                                                             End Sub)
        Ekle(MnIslem, "Kasa Hareketlerini Al", Function() New Hareket_Al)
        Ekle(MnIslem, "Kasa Satış / Tahsilat Hareketleri", Function() New Kasa_Hareket)
        Ekle(MnIslem, "Cihazlara Veri Gönder", Function() New Veri_Yolla)
        Ekle(MnIslem, "Kasa Hareketleri Entegrasyonu", Function() New Kasa_Entegre)
        Ekle(MnIslem, "Entegrasyon İptali", Function() New Kasa_Ent_Ipt)
    End Sub

    ''' <summary>Adds a menu item that opens a new form made by Yeni.</summary>
    Public Function Ekle(Ust As ToolStripMenuItem, Metin As String, Yeni As Func(Of Form)) As ToolStripMenuItem
        Dim M As New ToolStripMenuItem(Metin)
        AddHandler M.Click, Sub() Ac(Yeni())
        Ust.DropDownItems.Add(M)
        Return M
    End Function

    ''' <summary>Shows a form as an MDI child of this window, with the saved form properties.</summary>
    Public Sub Ac(F As Form)
        ' The user's saved form properties (Ozellik) are applied once the form's own Load has run.
        AddHandler F.Load, Sub() genel.Ozellik_Yukle("T-SET", F)
        F.MdiParent = Me
        F.Show()
        F.Activate()
    End Sub

    Private Sub Ana_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "POS-SYS - " & KUL.FIRAD & If(genel.demo_mod, " (DEMO)", "")
        ' The window fills the screen's working area, as Maximized (its WindowState) does where a
        ' window manager applies it.
        Me.Bounds = Screen.FromControl(Me).WorkingArea
    End Sub

    Private Sub MnCikis_Click(sender As Object, e As EventArgs) Handles MnCikis.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Forms that only hide on close (Cihaz) let themselves close once Ana.Tag is "999"; they read it
    ''' through the default instance, so it is set there too. A child's cancel does not stop the exit.
    ''' </summary>
    Private Sub Ana_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Tag = "999"
        If Me IsNot My.Forms.Ana Then My.Forms.Ana.Tag = "999"
        e.Cancel = False
    End Sub
End Class
