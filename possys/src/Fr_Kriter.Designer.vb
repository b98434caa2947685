<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fr_Kriter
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
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.C_SIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C_ADI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C_TUR = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.C_KOS = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.C_DEG1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C_DEG2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C_BAG = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.C_SANAL = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.C_BSQL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.B_Ekle = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Sil = New DevExpress.XtraEditors.SimpleButton()
        Me.Button1 = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Kaydet = New DevExpress.XtraEditors.SimpleButton()
        Me.B_Cik = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.AutoGenerateColumns = False
        Me.DGV1.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C_SIRA, Me.C_ADI, Me.C_TUR, Me.C_KOS, Me.C_DEG1, Me.C_DEG2, Me.C_BAG, Me.C_SANAL, Me.C_BSQL})
        Me.DGV1.Location = New System.Drawing.Point(0, 30)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.Size = New System.Drawing.Size(884, 330)
        Me.DGV1.TabIndex = 0
        '
        'C_SIRA
        '
        Me.C_SIRA.DataPropertyName = "a_sira"
        Me.C_SIRA.HeaderText = "Sıra"
        Me.C_SIRA.Name = "C_SIRA"
        Me.C_SIRA.Width = 45
        '
        'C_ADI
        '
        Me.C_ADI.DataPropertyName = "a_adi"
        Me.C_ADI.HeaderText = "Alan"
        Me.C_ADI.Name = "C_ADI"
        Me.C_ADI.Width = 150
        '
        'C_TUR
        '
        Me.C_TUR.DataPropertyName = "a_tur"
        Me.C_TUR.HeaderText = "Tür"
        Me.C_TUR.Items.AddRange(New Object() {"Metin", "Sayı", "Tarih"})
        Me.C_TUR.Name = "C_TUR"
        Me.C_TUR.Width = 70
        '
        'C_KOS
        '
        Me.C_KOS.DataPropertyName = "a_kos"
        Me.C_KOS.HeaderText = "Koşul"
        Me.C_KOS.Items.AddRange(New Object() {"=", "<>", ">", ">=", "<", "<=", "LIKE", "BETWEEN"})
        Me.C_KOS.Name = "C_KOS"
        Me.C_KOS.Width = 80
        '
        'C_DEG1
        '
        Me.C_DEG1.DataPropertyName = "a_deg1"
        Me.C_DEG1.HeaderText = "Değer 1"
        Me.C_DEG1.Name = "C_DEG1"
        Me.C_DEG1.Width = 110
        '
        'C_DEG2
        '
        Me.C_DEG2.DataPropertyName = "a_deg2"
        Me.C_DEG2.HeaderText = "Değer 2"
        Me.C_DEG2.Name = "C_DEG2"
        Me.C_DEG2.Width = 110
        '
        'C_BAG
        '
        Me.C_BAG.DataPropertyName = "a_bag"
        Me.C_BAG.HeaderText = "Bağlaç"
        Me.C_BAG.Items.AddRange(New Object() {"AND", "OR"})
        Me.C_BAG.Name = "C_BAG"
        Me.C_BAG.Width = 60
        '
        'C_SANAL
        '
        Me.C_SANAL.DataPropertyName = "a_sanal"
        Me.C_SANAL.HeaderText = "Sanal"
        Me.C_SANAL.Name = "C_SANAL"
        Me.C_SANAL.Width = 45
        '
        'C_BSQL
        '
        Me.C_BSQL.DataPropertyName = "a_bsql"
        Me.C_BSQL.HeaderText = "Değer Listesi SQL"
        Me.C_BSQL.Name = "C_BSQL"
        Me.C_BSQL.Width = 190
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(876, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Raporun SQL cümlesinde @1@ kriterin koşulu, @1-1@ / @1-2@ değerleridir. SQL'de yeri olmayan (sanal olmayan) kriter sonuca uygulanır."
        '
        'B_Ekle
        '
        Me.B_Ekle.Location = New System.Drawing.Point(0, 364)
        Me.B_Ekle.Name = "B_Ekle"
        Me.B_Ekle.Size = New System.Drawing.Size(108, 40)
        Me.B_Ekle.TabIndex = 1
        Me.B_Ekle.Text = "&Ekle"
        '
        'B_Sil
        '
        Me.B_Sil.Location = New System.Drawing.Point(110, 364)
        Me.B_Sil.Name = "B_Sil"
        Me.B_Sil.Size = New System.Drawing.Size(108, 40)
        Me.B_Sil.TabIndex = 2
        Me.B_Sil.Text = "&Sil"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(220, 364)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 40)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Değer &Seç"
        '
        'B_Kaydet
        '
        Me.B_Kaydet.Location = New System.Drawing.Point(666, 364)
        Me.B_Kaydet.Name = "B_Kaydet"
        Me.B_Kaydet.Size = New System.Drawing.Size(108, 40)
        Me.B_Kaydet.TabIndex = 4
        Me.B_Kaydet.Text = "&Kaydet"
        '
        'B_Cik
        '
        Me.B_Cik.Location = New System.Drawing.Point(776, 364)
        Me.B_Cik.Name = "B_Cik"
        Me.B_Cik.Size = New System.Drawing.Size(108, 40)
        Me.B_Cik.TabIndex = 5
        Me.B_Cik.Text = "Ka&pat"
        '
        'Fr_Kriter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(885, 406)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DGV1)
        Me.Controls.Add(Me.B_Ekle)
        Me.Controls.Add(Me.B_Sil)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.B_Kaydet)
        Me.Controls.Add(Me.B_Cik)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Fr_Kriter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rapor Filtre Kriterleri"
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents C_SIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C_ADI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C_TUR As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents C_KOS As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents C_DEG1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C_DEG2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C_BAG As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents C_SANAL As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents C_BSQL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents B_Ekle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_Sil As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Button1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_Kaydet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents B_Cik As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
