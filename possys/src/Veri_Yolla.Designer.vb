<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Veri_Yolla
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button11 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button9 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button13 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button10 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button14 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.TbTarih1 = New eyaz.TbTarih()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TbTarih2 = New eyaz.TbTarih()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.TbTarih3 = New eyaz.TbTarih()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TbTarih4 = New eyaz.TbTarih()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.SGruplar1 = New SGruplar()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button15 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button17 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button16 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button18 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.TbTarih5 = New eyaz.TbTarih()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TbTarih6 = New eyaz.TbTarih()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.TbTarih7 = New eyaz.TbTarih()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TbTarih8 = New eyaz.TbTarih()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button3 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Button5 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button4 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Gonder_Tanim = New System.Windows.Forms.DataGridView()
        Me.Button7 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button6 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Gonder_Stok = New System.Windows.Forms.CheckBox()
        Me.Gonder_Cari = New System.Windows.Forms.CheckBox()
        Me.Button12 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Button8 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.ISLEM_X = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Gonder_Tanim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ISLEM_X, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(500, 620)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox14)
        Me.GroupBox2.Controls.Add(Me.CheckBox15)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TbTarih4)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TbTarih3)
        Me.GroupBox2.Controls.Add(Me.CheckBox5)
        Me.GroupBox2.Controls.Add(Me.TbTarih2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TbTarih1)
        Me.GroupBox2.Controls.Add(Me.CheckBox4)
        Me.GroupBox2.Controls.Add(Me.Button14)
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Button10)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.Button13)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.Button9)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(500, 400)
        Me.GroupBox2.Text = "Stok Filtreleri"
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox12)
        Me.GroupBox4.Controls.Add(Me.CheckBox13)
        Me.GroupBox4.Controls.Add(Me.TextBox11)
        Me.GroupBox4.Controls.Add(Me.CheckBox12)
        Me.GroupBox4.Controls.Add(Me.TbTarih8)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.TbTarih7)
        Me.GroupBox4.Controls.Add(Me.CheckBox11)
        Me.GroupBox4.Controls.Add(Me.TbTarih6)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.TbTarih5)
        Me.GroupBox4.Controls.Add(Me.CheckBox10)
        Me.GroupBox4.Controls.Add(Me.Button18)
        Me.GroupBox4.Controls.Add(Me.TextBox10)
        Me.GroupBox4.Controls.Add(Me.Button16)
        Me.GroupBox4.Controls.Add(Me.TextBox9)
        Me.GroupBox4.Controls.Add(Me.CheckBox9)
        Me.GroupBox4.Controls.Add(Me.Button17)
        Me.GroupBox4.Controls.Add(Me.TextBox8)
        Me.GroupBox4.Controls.Add(Me.Button15)
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        Me.GroupBox4.Controls.Add(Me.CheckBox8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(500, 220)
        Me.GroupBox4.Text = "Cari Filtreleri"
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(10, 22)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox1.Text = "Stok Kodu"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(125, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(130, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(258, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 22)
        Me.Button1.Text = "..."
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(300, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(130, 20)
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(433, 19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(26, 22)
        Me.Button11.Text = "..."
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(10, 50)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox2.Text = "Barkod"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(125, 48)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(130, 20)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(258, 47)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(26, 22)
        Me.Button9.Text = "..."
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(300, 48)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(130, 20)
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(433, 47)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(26, 22)
        Me.Button13.Text = "..."
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(10, 78)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox3.Text = "Stok Adı"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(125, 76)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(130, 20)
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(258, 75)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(26, 22)
        Me.Button10.Text = "..."
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(300, 76)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(130, 20)
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(433, 75)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(26, 22)
        Me.Button14.Text = "..."
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(10, 106)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox4.Text = "Kayıt Tarihi"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'TbTarih1
        '
        Me.TbTarih1.Location = New System.Drawing.Point(125, 104)
        Me.TbTarih1.Name = "TbTarih1"
        Me.TbTarih1.Size = New System.Drawing.Size(130, 23)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(275, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 16)
        Me.Label5.Text = "-"
        '
        'TbTarih2
        '
        Me.TbTarih2.Location = New System.Drawing.Point(300, 104)
        Me.TbTarih2.Name = "TbTarih2"
        Me.TbTarih2.Size = New System.Drawing.Size(130, 23)
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(10, 134)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox5.Text = "Değişim Tarihi"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'TbTarih3
        '
        Me.TbTarih3.Location = New System.Drawing.Point(125, 132)
        Me.TbTarih3.Name = "TbTarih3"
        Me.TbTarih3.Size = New System.Drawing.Size(130, 23)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(275, 135)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 16)
        Me.Label6.Text = "-"
        '
        'TbTarih4
        '
        Me.TbTarih4.Location = New System.Drawing.Point(300, 132)
        Me.TbTarih4.Name = "TbTarih4"
        Me.TbTarih4.Size = New System.Drawing.Size(130, 23)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.Text = "Durum"
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(125, 160)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(130, 21)
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'CheckBox15
        '
        Me.CheckBox15.Location = New System.Drawing.Point(300, 162)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox15.Text = "Fiyatı Olanlar"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.Location = New System.Drawing.Point(300, 186)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox14.Text = "Barkodu Olanlar"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SGruplar1)
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 212)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(488, 180)
        Me.GroupBox3.Text = "Stok Grupları"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(10, 20)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(140, 20)
        Me.CheckBox7.Text = "Grup Filtresi"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(160, 20)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox6.Text = "Gruplar Bağımsız"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'SGruplar1
        '
        Me.SGruplar1.Location = New System.Drawing.Point(10, 46)
        Me.SGruplar1.Name = "SGruplar1"
        Me.SGruplar1.Size = New System.Drawing.Size(392, 104)
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(10, 22)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox8.Text = "Cari Kodu"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(125, 20)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(130, 20)
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(258, 19)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(26, 22)
        Me.Button15.Text = "..."
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(300, 20)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(130, 20)
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(433, 19)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(26, 22)
        Me.Button17.Text = "..."
        '
        'CheckBox9
        '
        Me.CheckBox9.Location = New System.Drawing.Point(10, 50)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox9.Text = "Cari Adı"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(125, 48)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(130, 20)
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(258, 47)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(26, 22)
        Me.Button16.Text = "..."
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(300, 48)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(130, 20)
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(433, 47)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(26, 22)
        Me.Button18.Text = "..."
        '
        'CheckBox10
        '
        Me.CheckBox10.Location = New System.Drawing.Point(10, 78)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox10.Text = "Kayıt Tarihi"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'TbTarih5
        '
        Me.TbTarih5.Location = New System.Drawing.Point(125, 76)
        Me.TbTarih5.Name = "TbTarih5"
        Me.TbTarih5.Size = New System.Drawing.Size(130, 23)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(275, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 16)
        Me.Label9.Text = "-"
        '
        'TbTarih6
        '
        Me.TbTarih6.Location = New System.Drawing.Point(300, 76)
        Me.TbTarih6.Name = "TbTarih6"
        Me.TbTarih6.Size = New System.Drawing.Size(130, 23)
        '
        'CheckBox11
        '
        Me.CheckBox11.Location = New System.Drawing.Point(10, 106)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox11.Text = "Değişim Tarihi"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'TbTarih7
        '
        Me.TbTarih7.Location = New System.Drawing.Point(125, 104)
        Me.TbTarih7.Name = "TbTarih7"
        Me.TbTarih7.Size = New System.Drawing.Size(130, 23)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(275, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 16)
        Me.Label10.Text = "-"
        '
        'TbTarih8
        '
        Me.TbTarih8.Location = New System.Drawing.Point(300, 104)
        Me.TbTarih8.Name = "TbTarih8"
        Me.TbTarih8.Size = New System.Drawing.Size(130, 23)
        '
        'CheckBox12
        '
        Me.CheckBox12.Location = New System.Drawing.Point(10, 134)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox12.Text = "Hesap Türü"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(125, 132)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(130, 20)
        '
        'CheckBox13
        '
        Me.CheckBox13.Location = New System.Drawing.Point(10, 162)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox13.Text = "Hesap Grubu"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(125, 160)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(130, 20)
        '
        'Splitter1
        '
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 620)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(580, 620)
        Me.GroupBox1.Text = "Cihazlar"
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 16)
        Me.Label12.Text = "Cihaz Grubu"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(95, 20)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(225, 23)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(70, 16)
        Me.Label45.Text = "Cihaz Tipi"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(295, 20)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 16)
        Me.Label11.Text = "Mağaza"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(95, 48)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(225, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 16)
        Me.Label13.Text = "Depo"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(295, 48)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(465, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 24)
        Me.Button2.Text = "Listele"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(465, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 24)
        Me.Button3.Text = "Temizle"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.DGV1)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 78)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(566, 200)
        Me.GroupBox5.Text = "Tanımlı Cihazlar"
        '
        'DGV1
        '
        Me.DGV1.Location = New System.Drawing.Point(6, 18)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.Size = New System.Drawing.Size(554, 148)
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.ReadOnly = True
        Me.DGV1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV1.RowHeadersVisible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(6, 170)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(130, 24)
        Me.Button5.Text = "Ekle"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(142, 170)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 24)
        Me.Button4.Text = "Tümünü Ekle"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.Button7)
        Me.GroupBox6.Controls.Add(Me.Gonder_Tanim)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 282)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(566, 200)
        Me.GroupBox6.Text = "Veri Gönderilecek Cihazlar"
        '
        'Gonder_Tanim
        '
        Me.Gonder_Tanim.Location = New System.Drawing.Point(6, 18)
        Me.Gonder_Tanim.Name = "Gonder_Tanim"
        Me.Gonder_Tanim.Size = New System.Drawing.Size(554, 148)
        Me.Gonder_Tanim.AllowUserToAddRows = False
        Me.Gonder_Tanim.AllowUserToDeleteRows = False
        Me.Gonder_Tanim.ReadOnly = True
        Me.Gonder_Tanim.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Gonder_Tanim.RowHeadersVisible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(6, 170)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(130, 24)
        Me.Button7.Text = "Çıkar"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(142, 170)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(130, 24)
        Me.Button6.Text = "Tümünü Çıkar"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.ISLEM_X)
        Me.GroupBox7.Controls.Add(Me.Button19)
        Me.GroupBox7.Controls.Add(Me.Button8)
        Me.GroupBox7.Controls.Add(Me.ComboBox5)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.Button12)
        Me.GroupBox7.Controls.Add(Me.Gonder_Cari)
        Me.GroupBox7.Controls.Add(Me.Gonder_Stok)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 486)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(566, 126)
        Me.GroupBox7.Text = "Gönderim"
        '
        'Gonder_Stok
        '
        Me.Gonder_Stok.Location = New System.Drawing.Point(10, 20)
        Me.Gonder_Stok.Name = "Gonder_Stok"
        Me.Gonder_Stok.Size = New System.Drawing.Size(130, 20)
        Me.Gonder_Stok.Text = "Stok Bilgileri"
        Me.Gonder_Stok.UseVisualStyleBackColor = True
        '
        'Gonder_Cari
        '
        Me.Gonder_Cari.Location = New System.Drawing.Point(150, 20)
        Me.Gonder_Cari.Name = "Gonder_Cari"
        Me.Gonder_Cari.Size = New System.Drawing.Size(130, 20)
        Me.Gonder_Cari.Text = "Cari Bilgileri"
        Me.Gonder_Cari.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(300, 16)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(150, 28)
        Me.Button12.Text = "Verileri Gönder"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 16)
        Me.Label14.Text = "Komut"
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(60, 54)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(180, 21)
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(250, 52)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(120, 26)
        Me.Button8.Text = "Komutu Gönder"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(380, 52)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(180, 26)
        Me.Button19.Text = "Terazi Kodlarını Düzelt"
        '
        'ISLEM_X
        '
        Me.ISLEM_X.Location = New System.Drawing.Point(10, 90)
        Me.ISLEM_X.Name = "ISLEM_X"
        Me.ISLEM_X.Size = New System.Drawing.Size(16, 16)
        Me.ISLEM_X.BackColor = System.Drawing.Color.Orange
        Me.ISLEM_X.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(520, 18)
        Me.Label1.Text = ""
        '
        'Veri_Yolla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 620)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Veri_Yolla"
        Me.Text = "Cihazlara Veri Gönder"
        CType(Me.ISLEM_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Gonder_Tanim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ISLEM_X As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TbTarih4 As eyaz.TbTarih
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TbTarih3 As eyaz.TbTarih
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents TbTarih2 As eyaz.TbTarih
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TbTarih1 As eyaz.TbTarih
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TbTarih8 As eyaz.TbTarih
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TbTarih7 As eyaz.TbTarih
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents TbTarih6 As eyaz.TbTarih
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TbTarih5 As eyaz.TbTarih
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Gonder_Tanim As System.Windows.Forms.DataGridView
    Friend WithEvents Button8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Gonder_Cari As System.Windows.Forms.CheckBox
    Friend WithEvents Gonder_Stok As System.Windows.Forms.CheckBox
    Friend WithEvents Button12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents SGruplar1 As SGruplar
End Class
