<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_INFO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents MSAAT As System.Windows.Forms.Label
    Friend WithEvents MTAR As System.Windows.Forms.Label
    Friend WithEvents MAD As System.Windows.Forms.Label
    Friend WithEvents MKOD As System.Windows.Forms.Label
    Friend WithEvents CSAAT As System.Windows.Forms.Label
    Friend WithEvents CTAR As System.Windows.Forms.Label
    Friend WithEvents CAD As System.Windows.Forms.Label
    Friend WithEvents CKOD As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(A_INFO))
        Me.Button2 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.MSAAT = New System.Windows.Forms.Label()
        Me.MTAR = New System.Windows.Forms.Label()
        Me.MAD = New System.Windows.Forms.Label()
        Me.MKOD = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CSAAT = New System.Windows.Forms.Label()
        Me.CTAR = New System.Windows.Forms.Label()
        Me.CAD = New System.Windows.Forms.Label()
        Me.CKOD = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Button2.Appearance.Options.UseFont = True
        Me.Button2.Appearance.Options.UseForeColor = True
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(446, 118)
        Me.Button2.LookAndFeel.SkinName = "Lilian"
        Me.Button2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 28)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Kapat"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.MSAAT)
        Me.GroupBox2.Controls.Add(Me.MTAR)
        Me.GroupBox2.Controls.Add(Me.MAD)
        Me.GroupBox2.Controls.Add(Me.MKOD)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Location = New System.Drawing.Point(268, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(291, 112)
        Me.GroupBox2.TabIndex = 80
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Son Değiştiren"
        '
        'MSAAT
        '
        Me.MSAAT.Location = New System.Drawing.Point(60, 84)
        Me.MSAAT.Name = "MSAAT"
        Me.MSAAT.Size = New System.Drawing.Size(214, 18)
        Me.MSAAT.TabIndex = 7
        '
        'MTAR
        '
        Me.MTAR.Location = New System.Drawing.Point(60, 62)
        Me.MTAR.Name = "MTAR"
        Me.MTAR.Size = New System.Drawing.Size(214, 18)
        Me.MTAR.TabIndex = 6
        '
        'MAD
        '
        Me.MAD.Location = New System.Drawing.Point(60, 40)
        Me.MAD.Name = "MAD"
        Me.MAD.Size = New System.Drawing.Size(214, 18)
        Me.MAD.TabIndex = 5
        '
        'MKOD
        '
        Me.MKOD.Location = New System.Drawing.Point(60, 20)
        Me.MKOD.Name = "MKOD"
        Me.MKOD.Size = New System.Drawing.Size(214, 18)
        Me.MKOD.TabIndex = 4
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 84)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(44, 18)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "Saat"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(12, 62)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(44, 18)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Tarih"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(12, 40)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(44, 18)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Adı"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(12, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(44, 18)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Kodu"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.CSAAT)
        Me.GroupBox1.Controls.Add(Me.CTAR)
        Me.GroupBox1.Controls.Add(Me.CAD)
        Me.GroupBox1.Controls.Add(Me.CKOD)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(262, 112)
        Me.GroupBox1.TabIndex = 79
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Oluşturan"
        '
        'CSAAT
        '
        Me.CSAAT.Location = New System.Drawing.Point(60, 86)
        Me.CSAAT.Name = "CSAAT"
        Me.CSAAT.Size = New System.Drawing.Size(194, 18)
        Me.CSAAT.TabIndex = 7
        '
        'CTAR
        '
        Me.CTAR.Location = New System.Drawing.Point(60, 64)
        Me.CTAR.Name = "CTAR"
        Me.CTAR.Size = New System.Drawing.Size(194, 18)
        Me.CTAR.TabIndex = 6
        '
        'CAD
        '
        Me.CAD.Location = New System.Drawing.Point(60, 42)
        Me.CAD.Name = "CAD"
        Me.CAD.Size = New System.Drawing.Size(194, 18)
        Me.CAD.TabIndex = 5
        '
        'CKOD
        '
        Me.CKOD.Location = New System.Drawing.Point(60, 22)
        Me.CKOD.Name = "CKOD"
        Me.CKOD.Size = New System.Drawing.Size(194, 18)
        Me.CKOD.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(12, 86)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(44, 18)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Saat"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(12, 64)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(44, 18)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Tarih"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(12, 42)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(44, 18)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Adı"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(12, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(44, 18)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Kodu"
        '
        'A_INFO
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(562, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.ForeColor = System.Drawing.Color.RoyalBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "A_INFO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kullanıcı İşlem Bilgisi"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
