<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDosyayiAc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDosyayiBosalt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSeperator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCybeLor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHakkinda = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSeperator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCikis = New System.Windows.Forms.ToolStripMenuItem
        Me.txtKessaf = New System.Windows.Forms.TextBox
        Me.lblGuide = New System.Windows.Forms.Label
        Me.tmrShowHide = New System.Windows.Forms.Timer(Me.components)
        Me.niNotifier = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuRightClick
        '
        Me.mnuRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDosyayiAc, Me.mnuDosyayiBosalt, Me.mnuSeperator1, Me.mnuCybeLor, Me.mnuHakkinda, Me.mnuSeperator2, Me.mnuCikis})
        Me.mnuRightClick.Name = "mnuRightClick"
        Me.mnuRightClick.Size = New System.Drawing.Size(172, 126)
        '
        'mnuDosyayiAc
        '
        Me.mnuDosyayiAc.Name = "mnuDosyayiAc"
        Me.mnuDosyayiAc.Size = New System.Drawing.Size(171, 22)
        Me.mnuDosyayiAc.Text = "dosyayı aç"
        '
        'mnuDosyayiBosalt
        '
        Me.mnuDosyayiBosalt.Name = "mnuDosyayiBosalt"
        Me.mnuDosyayiBosalt.Size = New System.Drawing.Size(171, 22)
        Me.mnuDosyayiBosalt.Text = "dosyayı boşalt"
        '
        'mnuSeperator1
        '
        Me.mnuSeperator1.Name = "mnuSeperator1"
        Me.mnuSeperator1.Size = New System.Drawing.Size(168, 6)
        '
        'mnuCybeLor
        '
        Me.mnuCybeLor.Name = "mnuCybeLor"
        Me.mnuCybeLor.Size = New System.Drawing.Size(171, 22)
        Me.mnuCybeLor.Text = "emingüzel"
        '
        'mnuHakkinda
        '
        Me.mnuHakkinda.Name = "mnuHakkinda"
        Me.mnuHakkinda.Size = New System.Drawing.Size(171, 22)
        Me.mnuHakkinda.Text = "program hakkında"
        '
        'mnuSeperator2
        '
        Me.mnuSeperator2.Name = "mnuSeperator2"
        Me.mnuSeperator2.Size = New System.Drawing.Size(168, 6)
        '
        'mnuCikis
        '
        Me.mnuCikis.Name = "mnuCikis"
        Me.mnuCikis.Size = New System.Drawing.Size(171, 22)
        Me.mnuCikis.Text = "çıkış"
        '
        'txtKessaf
        '
        Me.txtKessaf.Location = New System.Drawing.Point(12, 13)
        Me.txtKessaf.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtKessaf.Name = "txtKessaf"
        Me.txtKessaf.Size = New System.Drawing.Size(360, 20)
        Me.txtKessaf.TabIndex = 1
        '
        'lblGuide
        '
        Me.lblGuide.ForeColor = System.Drawing.Color.Silver
        Me.lblGuide.Location = New System.Drawing.Point(12, 37)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(360, 38)
        Me.lblGuide.TabIndex = 2
        Me.lblGuide.Text = "çok basit. enter'a bas, yazı programın klasöründeki kessaf.txt dosyasına eklensin" & _
            ". sağ tıklayıp dosya aç'a bas, dosya görüntülensin."
        Me.lblGuide.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrShowHide
        '
        Me.tmrShowHide.Enabled = True
        '
        'niNotifier
        '
        Me.niNotifier.Icon = CType(resources.GetObject("niNotifier.Icon"), System.Drawing.Icon)
        Me.niNotifier.Text = "keşşaf çalışıyor kanka."
        Me.niNotifier.Visible = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 84)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.txtKessaf)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximumSize = New System.Drawing.Size(400, 100)
        Me.MinimumSize = New System.Drawing.Size(400, 100)
        Me.Name = "frmMain"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.mnuRightClick.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCikis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtKessaf As System.Windows.Forms.TextBox
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents mnuDosyayiAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDosyayiBosalt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCybeLor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrShowHide As System.Windows.Forms.Timer
    Friend WithEvents mnuHakkinda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeperator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents niNotifier As System.Windows.Forms.NotifyIcon

End Class
