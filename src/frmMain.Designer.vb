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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.trayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTrayShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrayPublish = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTraySettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrayUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTrayExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.notifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.trayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'trayMenu
        '
        Me.trayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTrayShow, Me.mnuTrayPublish, Me.ToolStripSeparator2, Me.mnuTraySettings, Me.mnuTrayUpdate, Me.ToolStripSeparator1, Me.mnuTrayExit})
        Me.trayMenu.Name = "ContextMenuStrip1"
        Me.trayMenu.ShowImageMargin = False
        Me.trayMenu.Size = New System.Drawing.Size(109, 126)
        Me.trayMenu.Text = "Syvoza Serveur"
        '
        'mnuTrayShow
        '
        Me.mnuTrayShow.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.mnuTrayShow.Name = "mnuTrayShow"
        Me.mnuTrayShow.Size = New System.Drawing.Size(108, 22)
        Me.mnuTrayShow.Text = "Afficher"
        '
        'mnuTrayPublish
        '
        Me.mnuTrayPublish.Name = "mnuTrayPublish"
        Me.mnuTrayPublish.Size = New System.Drawing.Size(108, 22)
        Me.mnuTrayPublish.Text = "Publier"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(105, 6)
        '
        'mnuTraySettings
        '
        Me.mnuTraySettings.Name = "mnuTraySettings"
        Me.mnuTraySettings.Size = New System.Drawing.Size(108, 22)
        Me.mnuTraySettings.Text = "Paramètres"
        '
        'mnuTrayUpdate
        '
        Me.mnuTrayUpdate.Name = "mnuTrayUpdate"
        Me.mnuTrayUpdate.Size = New System.Drawing.Size(108, 22)
        Me.mnuTrayUpdate.Text = "Mise à jour"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(105, 6)
        '
        'mnuTrayExit
        '
        Me.mnuTrayExit.Name = "mnuTrayExit"
        Me.mnuTrayExit.Size = New System.Drawing.Size(108, 22)
        Me.mnuTrayExit.Text = "Quitter"
        '
        'notifyIcon
        '
        Me.notifyIcon.ContextMenuStrip = Me.trayMenu
        Me.notifyIcon.Icon = CType(resources.GetObject("notifyIcon.Icon"), System.Drawing.Icon)
        Me.notifyIcon.Text = "Syvoza Server"
        Me.notifyIcon.Visible = True
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 1000
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.ContextMenuStrip = Me.trayMenu
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtOutput.MaxLength = 2147483647
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutput.Size = New System.Drawing.Size(517, 286)
        Me.txtOutput.TabIndex = 2
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 286)
        Me.ContextMenuStrip = Me.trayMenu
        Me.Controls.Add(Me.txtOutput)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(533, 325)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Syvoza serveur d'export"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.trayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents trayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTrayShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrayPublish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrayExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents notifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrayUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTraySettings As System.Windows.Forms.ToolStripMenuItem

End Class
