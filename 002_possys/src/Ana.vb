Imports eyaz.eyazdll4

''' <summary>
''' The MDI main window. Its menu opens the program's forms: one line per form in Menuleri_Kur,
''' Ekle(top menu, text, Function() New TheForm) — add yours under your own comment line there. A form
''' opens as an MDI child of this window; pass Diyalog:=True for a form that is shown as a dialog.
''' </summary>
Public Class Ana

    Public Sub New()
        InitializeComponent()
        Menuleri_Kur()
    End Sub

    Private Sub Menuleri_Kur()
        ' --- core
        Ekle(MnSistem, "Bağlantı Ayarları", Function() New A_BAGLANTI)
        ' --- cihaz
        Ekle(MnTanim, "Cihaz Tanımları", Function() My.Forms.Cihaz)
        ' --- fliste
        ' --- pick
        ' --- rep
        ' --- imp
        ' --- veri
        ' --- ent
        ' --- lic
    End Sub

    ''' <summary>Adds a menu item that opens a new form made by Yeni.</summary>
    Public Function Ekle(Ust As ToolStripMenuItem, Metin As String, Yeni As Func(Of Form), Optional Diyalog As Boolean = False) As ToolStripMenuItem
        Dim M As New ToolStripMenuItem(Metin)
        AddHandler M.Click, Sub() Ac(Yeni(), Diyalog)
        Ust.DropDownItems.Add(M)
        Return M
    End Function

    ''' <summary>Shows a form: as a dialog, or as an MDI child of this window.</summary>
    Public Sub Ac(F As Form, Optional Diyalog As Boolean = False)
        If Diyalog Then
            F.ShowDialog(Me)
        Else
            F.MdiParent = Me
            F.Show()
            F.Activate()
        End If
    End Sub

    Private Sub Ana_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "POS-SYS - " & KUL.FIRAD & If(genel.demo_mod, " (DEMO)", "")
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
