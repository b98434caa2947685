<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CARIHG
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.B_Sec = New System.Windows.Forms.Button()
        Me.B_Cik = New System.Windows.Forms.Button()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV1.MultiSelect = False
        Me.DGV1.Name = "DGV1"
        Me.DGV1.ReadOnly = True
        Me.DGV1.RowHeadersVisible = False
        Me.DGV1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.B_Sec)
        Me.Panel1.Controls.Add(Me.B_Cik)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Height = 40
        Me.Panel1.Name = "Panel1"
        '
        'B_Sec
        '
        Me.B_Sec.Location = New System.Drawing.Point(8, 8)
        Me.B_Sec.Name = "B_Sec"
        Me.B_Sec.Size = New System.Drawing.Size(90, 25)
        Me.B_Sec.TabIndex = 1
        Me.B_Sec.Text = "&Seç"
        '
        'B_Cik
        '
        Me.B_Cik.Location = New System.Drawing.Point(104, 8)
        Me.B_Cik.Name = "B_Cik"
        Me.B_Cik.Size = New System.Drawing.Size(90, 25)
        Me.B_Cik.TabIndex = 2
        Me.B_Cik.Text = "&Çıkış"
        '
        'CARIHG
        '
        Me.AcceptButton = Me.B_Sec
        Me.CancelButton = Me.B_Cik
        Me.ClientSize = New System.Drawing.Size(320, 360)
        Me.Controls.Add(Me.DGV1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CARIHG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cari Hesap Grupları"
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DGV1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents B_Sec As System.Windows.Forms.Button
    Friend WithEvents B_Cik As System.Windows.Forms.Button
End Class
