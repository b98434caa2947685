<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Ana
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MnSistem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnTanim = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnIslem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnRapor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnPencere = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnCikis = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnSistem, Me.MnTanim, Me.MnIslem, Me.MnRapor, Me.MnPencere, Me.MnCikis})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.MnPencere
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MnSistem
        '
        Me.MnSistem.Name = "MnSistem"
        Me.MnSistem.Text = "Sistem"
        '
        'MnTanim
        '
        Me.MnTanim.Name = "MnTanim"
        Me.MnTanim.Text = "Tanımlar"
        '
        'MnIslem
        '
        Me.MnIslem.Name = "MnIslem"
        Me.MnIslem.Text = "İşlemler"
        '
        'MnRapor
        '
        Me.MnRapor.Name = "MnRapor"
        Me.MnRapor.Text = "Raporlar"
        '
        'MnPencere
        '
        Me.MnPencere.Name = "MnPencere"
        Me.MnPencere.Text = "Pencere"
        '
        'MnCikis
        '
        Me.MnCikis.Name = "MnCikis"
        Me.MnCikis.Text = "Çıkış"
        '
        'Ana
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Ana"
        Me.Text = "POS-SYS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MnSistem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnTanim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnIslem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnRapor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnPencere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnCikis As System.Windows.Forms.ToolStripMenuItem
End Class
