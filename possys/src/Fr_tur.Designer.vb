<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fr_tur
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fr_tur))
        Me.B_Cik = New DevExpress.XtraEditors.SimpleButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.B_Sec = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Ekle = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Duzelt = New DevExpress.XtraEditors.SimpleButton()
        Me.LKAYSAY = New System.Windows.Forms.Label()
        Me.B_Sil = New DevExpress.XtraEditors.SimpleButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.B_incele = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.B_Bul = New DevExpress.XtraEditors.SimpleButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.V_SQL = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Tmetin2 = New eyaz.Tmetin()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.B_Cik2 = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Kaydet = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.L_KKON = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'B_Cik
        '
        Me.B_Cik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cik.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Cik.Appearance.Options.UseForeColor = True
        Me.B_Cik.Location = New System.Drawing.Point(800, 3)
        Me.B_Cik.LookAndFeel.SkinName = "Lilian"
        Me.B_Cik.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Cik.Name = "B_Cik"
        Me.B_Cik.Size = New System.Drawing.Size(75, 32)
        Me.B_Cik.TabIndex = 11
        Me.B_Cik.Text = "&Cıkış"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(896, 340)
        Me.TabControl1.TabIndex = 101
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(888, 314)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Liste"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.DGV1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 60)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(882, 211)
        Me.Panel3.TabIndex = 68
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.DGV1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV1.BackgroundColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV1.Location = New System.Drawing.Point(0, 0)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.ReadOnly = True
        Me.DGV1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV1.Size = New System.Drawing.Size(880, 209)
        Me.DGV1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.B_Sec)
        Me.Panel2.Controls.Add(Me.B_Ekle)
        Me.Panel2.Controls.Add(Me.B_Cik)
        Me.Panel2.Controls.Add(Me.B_Duzelt)
        Me.Panel2.Controls.Add(Me.LKAYSAY)
        Me.Panel2.Controls.Add(Me.B_Sil)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.B_incele)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(3, 271)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(882, 40)
        Me.Panel2.TabIndex = 66
        '
        'B_Sec
        '
        Me.B_Sec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Sec.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Sec.Appearance.Options.UseForeColor = True
        Me.B_Sec.Enabled = False
        Me.B_Sec.Location = New System.Drawing.Point(7, 4)
        Me.B_Sec.LookAndFeel.SkinName = "Lilian"
        Me.B_Sec.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Sec.Name = "B_Sec"
        Me.B_Sec.Size = New System.Drawing.Size(75, 32)
        Me.B_Sec.TabIndex = 6
        Me.B_Sec.Text = "&Seç"
        '
        'B_Ekle
        '
        Me.B_Ekle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Ekle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Ekle.Appearance.Options.UseForeColor = True
        Me.B_Ekle.Location = New System.Drawing.Point(88, 4)
        Me.B_Ekle.LookAndFeel.SkinName = "Lilian"
        Me.B_Ekle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Ekle.Name = "B_Ekle"
        Me.B_Ekle.Size = New System.Drawing.Size(75, 32)
        Me.B_Ekle.TabIndex = 7
        Me.B_Ekle.Text = "&Ekle"
        '
        'B_Duzelt
        '
        Me.B_Duzelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Duzelt.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Duzelt.Appearance.Options.UseForeColor = True
        Me.B_Duzelt.Location = New System.Drawing.Point(169, 4)
        Me.B_Duzelt.LookAndFeel.SkinName = "Lilian"
        Me.B_Duzelt.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Duzelt.Name = "B_Duzelt"
        Me.B_Duzelt.Size = New System.Drawing.Size(75, 32)
        Me.B_Duzelt.TabIndex = 8
        Me.B_Duzelt.Text = "&Düzelt"
        '
        'LKAYSAY
        '
        Me.LKAYSAY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LKAYSAY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LKAYSAY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LKAYSAY.ForeColor = System.Drawing.Color.Black
        Me.LKAYSAY.Location = New System.Drawing.Point(739, 10)
        Me.LKAYSAY.Name = "LKAYSAY"
        Me.LKAYSAY.Size = New System.Drawing.Size(51, 20)
        Me.LKAYSAY.TabIndex = 62
        Me.LKAYSAY.Text = "0"
        Me.LKAYSAY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B_Sil
        '
        Me.B_Sil.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Sil.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Sil.Appearance.Options.UseForeColor = True
        Me.B_Sil.Location = New System.Drawing.Point(355, 4)
        Me.B_Sil.LookAndFeel.SkinName = "Lilian"
        Me.B_Sil.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Sil.Name = "B_Sil"
        Me.B_Sil.Size = New System.Drawing.Size(75, 32)
        Me.B_Sil.TabIndex = 10
        Me.B_Sil.Text = "Sil"
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.Location = New System.Drawing.Point(666, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 19)
        Me.Label21.TabIndex = 61
        Me.Label21.Text = "Kayıt Sayısı"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B_incele
        '
        Me.B_incele.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_incele.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_incele.Appearance.Options.UseForeColor = True
        Me.B_incele.Location = New System.Drawing.Point(250, 4)
        Me.B_incele.LookAndFeel.SkinName = "Lilian"
        Me.B_incele.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_incele.Name = "B_incele"
        Me.B_incele.Size = New System.Drawing.Size(75, 32)
        Me.B_incele.TabIndex = 9
        Me.B_incele.Text = "&İncele"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.B_Bul)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.V_SQL)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.ComboBox2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(882, 57)
        Me.Panel1.TabIndex = 65
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Arama Yapılacak Alanı Seçin"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(199, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Arama Koşulu"
        '
        'B_Bul
        '
        Me.B_Bul.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Bul.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Bul.Appearance.Options.UseForeColor = True
        Me.B_Bul.Location = New System.Drawing.Point(800, 7)
        Me.B_Bul.LookAndFeel.SkinName = "Lilian"
        Me.B_Bul.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Bul.Name = "B_Bul"
        Me.B_Bul.Size = New System.Drawing.Size(75, 42)
        Me.B_Bul.TabIndex = 4
        Me.B_Bul.Text = "&Bul"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(348, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Aranacak İfadeyi Belirtin"
        '
        'V_SQL
        '
        Me.V_SQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.V_SQL.Location = New System.Drawing.Point(642, 7)
        Me.V_SQL.Name = "V_SQL"
        Me.V_SQL.Size = New System.Drawing.Size(148, 20)
        Me.V_SQL.TabIndex = 64
        Me.V_SQL.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(3, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(185, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(199, 28)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(137, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(348, 29)
        Me.TextBox1.MaxLength = 100
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(442, 20)
        Me.TextBox1.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(888, 314)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kayıt"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Tmetin2)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 28)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(882, 226)
        Me.Panel6.TabIndex = 56
        '
        'Tmetin2
        '
        Me.Tmetin2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tmetin2.BackColor = System.Drawing.Color.White
        Me.Tmetin2.Location = New System.Drawing.Point(130, 43)
        Me.Tmetin2.Name = "Tmetin2"
        Me.Tmetin2.Size = New System.Drawing.Size(733, 24)
        Me.Tmetin2.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(45, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Adı"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.B_Cik2)
        Me.Panel5.Controls.Add(Me.B_Kaydet)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 254)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(882, 57)
        Me.Panel5.TabIndex = 54
        '
        'B_Cik2
        '
        Me.B_Cik2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cik2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Cik2.Appearance.Options.UseForeColor = True
        Me.B_Cik2.Location = New System.Drawing.Point(803, 3)
        Me.B_Cik2.LookAndFeel.SkinName = "Lilian"
        Me.B_Cik2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Cik2.Name = "B_Cik2"
        Me.B_Cik2.Size = New System.Drawing.Size(75, 48)
        Me.B_Cik2.TabIndex = 11
        Me.B_Cik2.Text = "&Cıkış"
        '
        'B_Kaydet
        '
        Me.B_Kaydet.Appearance.ForeColor = System.Drawing.Color.Black
        Me.B_Kaydet.Appearance.Options.UseForeColor = True
        Me.B_Kaydet.Location = New System.Drawing.Point(129, 2)
        Me.B_Kaydet.LookAndFeel.SkinName = "Lilian"
        Me.B_Kaydet.LookAndFeel.UseDefaultLookAndFeel = False
        Me.B_Kaydet.Name = "B_Kaydet"
        Me.B_Kaydet.Size = New System.Drawing.Size(75, 49)
        Me.B_Kaydet.TabIndex = 10
        Me.B_Kaydet.Text = "&Kaydet"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.L_KKON)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(882, 25)
        Me.Panel4.TabIndex = 53
        '
        'L_KKON
        '
        Me.L_KKON.Dock = System.Windows.Forms.DockStyle.Top
        Me.L_KKON.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.L_KKON.ForeColor = System.Drawing.Color.Red
        Me.L_KKON.Location = New System.Drawing.Point(0, 0)
        Me.L_KKON.Name = "L_KKON"
        Me.L_KKON.Size = New System.Drawing.Size(880, 17)
        Me.L_KKON.TabIndex = 25
        Me.L_KKON.Text = "YENİ KAYIT"
        Me.L_KKON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Fr_tur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(896, 340)
        Me.Controls.Add(Me.TabControl1)
        Me.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Fr_tur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rapor Ana Türleri Tanımları"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents B_Cik As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents B_Sec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents B_Bul As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents B_Sil As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_Duzelt As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_Ekle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_incele As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LKAYSAY As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents V_SQL As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents L_KKON As System.Windows.Forms.Label
    Friend WithEvents B_Kaydet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents B_Cik2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Tmetin2 As eyaz.Tmetin
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
End Class
