' Layout of the device definition form (Cihaz): the list tab (filters, DGV1, list buttons) and the
' edit tab (device fields, the bank slots in TabControl2, the VAT/department grid TGrid1).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cihaz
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New SeciliKutu()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New SeciliKutu()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New SeciliKutu()
        Me.Button1 = New DevExpress.XtraEditors.SimpleButton()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Button2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button3 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button7 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button4 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button5 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button6 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.V_SQL = New System.Windows.Forms.TextBox()
        Me.L_KKON = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New SeciliKutu()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New SeciliKutu()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New SeciliKutu()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New SeciliKutu()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button10 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TNsayi1 = New eyaz.TNsayi()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button11 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button12 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ComboBox21 = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New SeciliKutu()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBox11 = New SeciliKutu()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New SeciliKutu()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New SeciliKutu()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New SeciliKutu()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New SeciliKutu()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New SeciliKutu()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New SeciliKutu()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New SeciliKutu()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.ComboBox19 = New SeciliKutu()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ComboBox22 = New SeciliKutu()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ComboBox23 = New SeciliKutu()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.ComboBox24 = New SeciliKutu()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ComboBox25 = New SeciliKutu()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboBox26 = New SeciliKutu()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ComboBox27 = New SeciliKutu()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.ComboBox28 = New SeciliKutu()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.ComboBox29 = New SeciliKutu()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ComboBox30 = New SeciliKutu()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ComboBox31 = New SeciliKutu()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TGrid1 = New eyaz.TGrid()
        Me.Button9 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button14 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button8 = New DevExpress.XtraEditors.SimpleButton()
        Me.Button13 = New DevExpress.XtraEditors.SimpleButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(982, 604)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cihaz Listesi"
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.ComboBox3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.DGV1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Label47)
        Me.TabPage1.Controls.Add(Me.Label48)
        Me.TabPage1.Controls.Add(Me.V_SQL)
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(982, 604)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Cihaz Tanımı"
        Me.TabPage2.Controls.Add(Me.L_KKON)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.ComboBox5)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.ComboBox6)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.ComboBox7)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ComboBox9)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.TextBox6)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.ComboBox8)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.TextBox3)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.TNsayi1)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.TextBox4)
        Me.TabPage2.Controls.Add(Me.Button11)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.TextBox5)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.TextBox7)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.TextBox8)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.ComboBox20)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.ComboBox21)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.TextBox9)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.TextBox10)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.TextBox11)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.TextBox12)
        Me.TabPage2.Controls.Add(Me.TabControl2)
        Me.TabPage2.Controls.Add(Me.Label46)
        Me.TabPage2.Controls.Add(Me.TGrid1)
        Me.TabPage2.Controls.Add(Me.Button9)
        Me.TabPage2.Controls.Add(Me.Button14)
        Me.TabPage2.Controls.Add(Me.Button8)
        Me.TabPage2.Controls.Add(Me.Button13)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 18)
        Me.Label1.Text = "Cihaz Türü"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(10, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(170, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 18)
        Me.Label2.Text = "Cihaz Modeli"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(170, 28)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(180, 21)
        Me.ComboBox2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(360, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 18)
        Me.Label3.Text = "Şube"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Location = New System.Drawing.Point(360, 28)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(150, 21)
        Me.ComboBox3.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(520, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 18)
        Me.Label4.Text = "Depo"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Location = New System.Drawing.Point(520, 28)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(150, 21)
        Me.ComboBox4.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(680, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 34)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Listele"
        '
        'DGV1
        '
        Me.DGV1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.ReadOnly = True
        Me.DGV1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV1.AutoGenerateColumns = False
        Me.DGV1.Location = New System.Drawing.Point(10, 62)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.Size = New System.Drawing.Size(960, 480)
        Me.DGV1.TabIndex = 6
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(10, 552)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 40)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Yeni"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(130, 552)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 40)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Düzelt"
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button7.Location = New System.Drawing.Point(250, 552)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(110, 40)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "İncele"
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(370, 552)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(110, 40)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "Sil"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.Location = New System.Drawing.Point(490, 552)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 40)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "Yazdır"
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(610, 552)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(110, 40)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "Kapat"
        '
        'Label47
        '
        Me.Label47.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label47.Location = New System.Drawing.Point(780, 564)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(100, 18)
        Me.Label47.Text = "Kayıt Sayısı :"
        '
        'Label48
        '
        Me.Label48.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label48.Location = New System.Drawing.Point(885, 564)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(90, 18)
        Me.Label48.Text = "0"
        '
        'V_SQL
        '
        Me.V_SQL.Visible = False
        Me.V_SQL.Location = New System.Drawing.Point(740, 560)
        Me.V_SQL.Name = "V_SQL"
        Me.V_SQL.Size = New System.Drawing.Size(100, 20)
        '
        'L_KKON
        '
        Me.L_KKON.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.L_KKON.ForeColor = System.Drawing.Color.Green
        Me.L_KKON.Tag = "0"
        Me.L_KKON.Location = New System.Drawing.Point(10, 8)
        Me.L_KKON.Name = "L_KKON"
        Me.L_KKON.Size = New System.Drawing.Size(300, 22)
        Me.L_KKON.Text = "YENİ KAYIT"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 18)
        Me.Label5.Text = "Cihaz Nosu"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(165, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(300, 21)
        Me.TextBox1.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 18)
        Me.Label6.Text = "Cihaz Adı"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(165, 61)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(300, 21)
        Me.TextBox2.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 18)
        Me.Label7.Text = "Cihaz Modeli"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Location = New System.Drawing.Point(165, 86)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox5.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 18)
        Me.Label8.Text = "Şube"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Location = New System.Drawing.Point(165, 111)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox6.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 18)
        Me.Label9.Text = "Depo"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Location = New System.Drawing.Point(165, 136)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox7.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 164)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 18)
        Me.Label10.Text = "Kasa"
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.Location = New System.Drawing.Point(165, 161)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox9.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 189)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(150, 18)
        Me.Label11.Text = "Perakende Carisi (F3)"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(165, 186)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 21)
        Me.TextBox6.TabIndex = 19
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(269, 185)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(30, 23)
        Me.Button10.TabIndex = 20
        Me.Button10.Text = "..."
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(305, 189)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(170, 18)
        Me.Label15.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 214)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 18)
        Me.Label12.Text = "Port Nosu"
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.Location = New System.Drawing.Point(165, 211)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox8.TabIndex = 21
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 239)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(150, 18)
        Me.Label13.Text = "Port Hızı"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(165, 236)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(300, 21)
        Me.TextBox3.TabIndex = 22
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 18)
        Me.Label14.Text = "Fiş/Fatura Limit Tutarı"
        '
        'TNsayi1
        '
        Me.TNsayi1.Location = New System.Drawing.Point(165, 261)
        Me.TNsayi1.Name = "TNsayi1"
        Me.TNsayi1.Size = New System.Drawing.Size(300, 22)
        Me.TNsayi1.TabIndex = 23
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 289)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(150, 18)
        Me.Label16.Text = "Komut Dosyası"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(165, 286)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(266, 21)
        Me.TextBox4.TabIndex = 24
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(435, 285)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(30, 23)
        Me.Button11.TabIndex = 25
        Me.Button11.Text = "..."
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 314)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(150, 18)
        Me.Label20.Text = "Veri Dosya Klasörü"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(165, 311)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(266, 21)
        Me.TextBox5.TabIndex = 26
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(435, 310)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(30, 23)
        Me.Button12.TabIndex = 27
        Me.Button12.Text = "..."
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 339)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(150, 18)
        Me.Label27.Text = "Barkod Ön Ek Gramaj"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(165, 336)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(300, 21)
        Me.TextBox7.TabIndex = 28
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 364)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(150, 18)
        Me.Label28.Text = "Barkod Ön Ek Miktar"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(165, 361)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(300, 21)
        Me.TextBox8.TabIndex = 29
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 389)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(150, 18)
        Me.Label29.Text = "Satış Fiyatı"
        '
        'ComboBox20
        '
        Me.ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox20.Location = New System.Drawing.Point(165, 386)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox20.TabIndex = 30
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(10, 414)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(150, 18)
        Me.Label30.Text = "Otomatik Entegrasyon"
        '
        'ComboBox21
        '
        Me.ComboBox21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox21.Location = New System.Drawing.Point(165, 411)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox21.TabIndex = 31
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(10, 439)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(150, 18)
        Me.Label31.Text = "Entegrasyon Aralığı"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(165, 436)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(300, 21)
        Me.TextBox9.TabIndex = 32
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(10, 464)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(150, 18)
        Me.Label32.Text = "IP Adresi"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(165, 461)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(300, 21)
        Me.TextBox10.TabIndex = 33
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(10, 489)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(150, 18)
        Me.Label33.Text = "IP Port"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(165, 486)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(300, 21)
        Me.TextBox11.TabIndex = 34
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(10, 514)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(150, 18)
        Me.Label34.Text = "Ek Not"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(165, 511)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(300, 21)
        Me.TextBox12.TabIndex = 35
        '
        'TabControl2
        '
        Me.TabControl2.Location = New System.Drawing.Point(480, 36)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Size = New System.Drawing.Size(495, 310)
        Me.TabControl2.TabIndex = 36
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(487, 284)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Bankalar 1-10"
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.ComboBox10)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.ComboBox11)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.ComboBox12)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.ComboBox13)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.ComboBox14)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.ComboBox15)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.ComboBox16)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.ComboBox17)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.ComboBox18)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.ComboBox19)
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(487, 284)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Bankalar 11-20"
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Controls.Add(Me.ComboBox22)
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.ComboBox23)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.ComboBox24)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.ComboBox25)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me.ComboBox26)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.ComboBox27)
        Me.TabPage4.Controls.Add(Me.Label41)
        Me.TabPage4.Controls.Add(Me.ComboBox28)
        Me.TabPage4.Controls.Add(Me.Label42)
        Me.TabPage4.Controls.Add(Me.ComboBox29)
        Me.TabPage4.Controls.Add(Me.Label43)
        Me.TabPage4.Controls.Add(Me.ComboBox30)
        Me.TabPage4.Controls.Add(Me.Label44)
        Me.TabPage4.Controls.Add(Me.ComboBox31)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 18)
        Me.Label21.Text = "1. Banka"
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.Location = New System.Drawing.Point(90, 8)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox10.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 38)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 18)
        Me.Label23.Text = "2. Banka"
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.Location = New System.Drawing.Point(90, 35)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox11.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 65)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 18)
        Me.Label24.Text = "3. Banka"
        '
        'ComboBox12
        '
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.Location = New System.Drawing.Point(90, 62)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox12.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(10, 92)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 18)
        Me.Label25.Text = "4. Banka"
        '
        'ComboBox13
        '
        Me.ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox13.Location = New System.Drawing.Point(90, 89)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox13.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 119)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 18)
        Me.Label26.Text = "5. Banka"
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.Location = New System.Drawing.Point(90, 116)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox14.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 146)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 18)
        Me.Label17.Text = "6. Banka"
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.Location = New System.Drawing.Point(90, 143)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox15.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 173)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 18)
        Me.Label18.Text = "7. Banka"
        '
        'ComboBox16
        '
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Location = New System.Drawing.Point(90, 170)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox16.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 200)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 18)
        Me.Label19.Text = "8. Banka"
        '
        'ComboBox17
        '
        Me.ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox17.Location = New System.Drawing.Point(90, 197)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox17.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 227)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 18)
        Me.Label22.Text = "9. Banka"
        '
        'ComboBox18
        '
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.Location = New System.Drawing.Point(90, 224)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox18.TabIndex = 8
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(10, 254)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(80, 18)
        Me.Label45.Text = "10. Banka"
        '
        'ComboBox19
        '
        Me.ComboBox19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox19.Location = New System.Drawing.Point(90, 251)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox19.TabIndex = 9
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(10, 11)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(80, 18)
        Me.Label35.Text = "11. Banka"
        '
        'ComboBox22
        '
        Me.ComboBox22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox22.Location = New System.Drawing.Point(90, 8)
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox22.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 38)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(80, 18)
        Me.Label36.Text = "12. Banka"
        '
        'ComboBox23
        '
        Me.ComboBox23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox23.Location = New System.Drawing.Point(90, 35)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox23.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(10, 65)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 18)
        Me.Label37.Text = "13. Banka"
        '
        'ComboBox24
        '
        Me.ComboBox24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox24.Location = New System.Drawing.Point(90, 62)
        Me.ComboBox24.Name = "ComboBox24"
        Me.ComboBox24.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox24.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 92)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(80, 18)
        Me.Label38.Text = "14. Banka"
        '
        'ComboBox25
        '
        Me.ComboBox25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox25.Location = New System.Drawing.Point(90, 89)
        Me.ComboBox25.Name = "ComboBox25"
        Me.ComboBox25.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox25.TabIndex = 3
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(10, 119)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 18)
        Me.Label39.Text = "15. Banka"
        '
        'ComboBox26
        '
        Me.ComboBox26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox26.Location = New System.Drawing.Point(90, 116)
        Me.ComboBox26.Name = "ComboBox26"
        Me.ComboBox26.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox26.TabIndex = 4
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 146)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 18)
        Me.Label40.Text = "16. Banka"
        '
        'ComboBox27
        '
        Me.ComboBox27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox27.Location = New System.Drawing.Point(90, 143)
        Me.ComboBox27.Name = "ComboBox27"
        Me.ComboBox27.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox27.TabIndex = 5
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(10, 173)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 18)
        Me.Label41.Text = "17. Banka"
        '
        'ComboBox28
        '
        Me.ComboBox28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox28.Location = New System.Drawing.Point(90, 170)
        Me.ComboBox28.Name = "ComboBox28"
        Me.ComboBox28.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox28.TabIndex = 6
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 200)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 18)
        Me.Label42.Text = "18. Banka"
        '
        'ComboBox29
        '
        Me.ComboBox29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox29.Location = New System.Drawing.Point(90, 197)
        Me.ComboBox29.Name = "ComboBox29"
        Me.ComboBox29.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox29.TabIndex = 7
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(10, 227)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(80, 18)
        Me.Label43.Text = "19. Banka"
        '
        'ComboBox30
        '
        Me.ComboBox30.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox30.Location = New System.Drawing.Point(90, 224)
        Me.ComboBox30.Name = "ComboBox30"
        Me.ComboBox30.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox30.TabIndex = 8
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(10, 254)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 18)
        Me.Label44.Text = "20. Banka"
        '
        'ComboBox31
        '
        Me.ComboBox31.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox31.Location = New System.Drawing.Point(90, 251)
        Me.ComboBox31.Name = "ComboBox31"
        Me.ComboBox31.Size = New System.Drawing.Size(385, 21)
        Me.ComboBox31.TabIndex = 9
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(480, 352)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(495, 18)
        Me.Label46.Text = "KDV Oranı / Kısım Tanımları"
        '
        'TGrid1
        '
        Me.TGrid1.Location = New System.Drawing.Point(480, 372)
        Me.TGrid1.Name = "TGrid1"
        Me.TGrid1.Size = New System.Drawing.Size(495, 166)
        Me.TGrid1.TabIndex = 37
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(10, 552)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(110, 40)
        Me.Button9.TabIndex = 38
        Me.Button9.Text = "Kaydet"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(130, 552)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(110, 40)
        Me.Button14.TabIndex = 39
        Me.Button14.Text = "Yeni Kayıt"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(250, 552)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 40)
        Me.Button8.TabIndex = 40
        Me.Button8.Text = "Listeye Dön"
        '
        'Button13
        '
        Me.Button13.Visible = False
        Me.Button13.Location = New System.Drawing.Point(370, 552)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(110, 40)
        Me.Button13.Text = ""
        '
        'Cihaz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 630)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.Name = "Cihaz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cihaz Tanımları"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Button14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button8 As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' The combos bound to a list (ComboBox2-7, 9, the bank slots). As on .NET, a bound combo keeps "no
    ''' selection" (SelectedIndex -1) when code sets a SelectedValue that no row has (TEMIZLE's = 0). Under
    ''' Mono, ListControl moves the list's position to -1, the list clamps it to 0 and the combo selects its
    ''' first row, so a new device would get the first bank in every slot and the first cash box.
    ''' </summary>
    Private Class SeciliKutu
        Inherits System.Windows.Forms.ComboBox
        Private Shared ReadOnly Mono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If Mono AndAlso SelectedIndex = -1 AndAlso DataSource IsNot Nothing Then Exit Sub
            MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class
End Class
