<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMagList = New System.Windows.Forms.TextBox()
        Me.txtIntervalle = New System.Windows.Forms.TextBox()
        Me.txtFTPServer = New System.Windows.Forms.TextBox()
        Me.txtFTPUser = New System.Windows.Forms.TextBox()
        Me.txtFTPPass = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkCompress = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbKiki = New System.Windows.Forms.RadioButton()
        Me.rbSocloz = New System.Windows.Forms.RadioButton()
        Me.chkTransferFTP = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(359, 319)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 0
        Me.btOK.Text = "Valider"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(265, 319)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Codes Magasins (;)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Intervalle de publication (heure)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Adresse"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Nom d'utilisateur"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Mot de passe"
        '
        'txtMagList
        '
        Me.txtMagList.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "magList", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtMagList.Location = New System.Drawing.Point(179, 15)
        Me.txtMagList.Name = "txtMagList"
        Me.txtMagList.Size = New System.Drawing.Size(255, 20)
        Me.txtMagList.TabIndex = 7
        Me.txtMagList.Text = My.MySettings.Default.magList
        '
        'txtIntervalle
        '
        Me.txtIntervalle.Location = New System.Drawing.Point(179, 41)
        Me.txtIntervalle.Name = "txtIntervalle"
        Me.txtIntervalle.Size = New System.Drawing.Size(100, 20)
        Me.txtIntervalle.TabIndex = 8
        '
        'txtFTPServer
        '
        Me.txtFTPServer.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "FTPServer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtFTPServer.Location = New System.Drawing.Point(138, 19)
        Me.txtFTPServer.Name = "txtFTPServer"
        Me.txtFTPServer.Size = New System.Drawing.Size(100, 20)
        Me.txtFTPServer.TabIndex = 9
        Me.txtFTPServer.Text = My.MySettings.Default.FTPServer
        '
        'txtFTPUser
        '
        Me.txtFTPUser.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "FTPUser", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtFTPUser.Location = New System.Drawing.Point(138, 45)
        Me.txtFTPUser.Name = "txtFTPUser"
        Me.txtFTPUser.Size = New System.Drawing.Size(100, 20)
        Me.txtFTPUser.TabIndex = 10
        Me.txtFTPUser.Text = My.MySettings.Default.FTPUser
        '
        'txtFTPPass
        '
        Me.txtFTPPass.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "FTPPass", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtFTPPass.Location = New System.Drawing.Point(138, 71)
        Me.txtFTPPass.Name = "txtFTPPass"
        Me.txtFTPPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFTPPass.Size = New System.Drawing.Size(100, 20)
        Me.txtFTPPass.TabIndex = 11
        Me.txtFTPPass.Text = My.MySettings.Default.FTPPass
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkCompress)
        Me.GroupBox1.Controls.Add(Me.txtFTPPass)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtFTPUser)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFTPServer)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 190)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 123)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serveur FTP"
        '
        'chkCompress
        '
        Me.chkCompress.AutoSize = True
        Me.chkCompress.Checked = My.MySettings.Default.Compress
        Me.chkCompress.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "Compress", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkCompress.Location = New System.Drawing.Point(16, 97)
        Me.chkCompress.Name = "chkCompress"
        Me.chkCompress.Size = New System.Drawing.Size(150, 17)
        Me.chkCompress.TabIndex = 13
        Me.chkCompress.Text = "Compression des données"
        Me.chkCompress.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbKiki)
        Me.GroupBox2.Controls.Add(Me.rbSocloz)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 76)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(416, 76)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Format de sortie"
        '
        'rbKiki
        '
        Me.rbKiki.AutoSize = True
        Me.rbKiki.Location = New System.Drawing.Point(16, 44)
        Me.rbKiki.Name = "rbKiki"
        Me.rbKiki.Size = New System.Drawing.Size(236, 17)
        Me.rbKiki.TabIndex = 1
        Me.rbKiki.Text = "code EAN;code magasin;Quantité;Prix vente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbKiki.UseVisualStyleBackColor = True
        '
        'rbSocloz
        '
        Me.rbSocloz.AutoSize = True
        Me.rbSocloz.Checked = True
        Me.rbSocloz.Location = New System.Drawing.Point(16, 20)
        Me.rbSocloz.Name = "rbSocloz"
        Me.rbSocloz.Size = New System.Drawing.Size(374, 17)
        Me.rbSocloz.TabIndex = 0
        Me.rbSocloz.TabStop = True
        Me.rbSocloz.Text = "code magasin;code EAN;code Syvoza;Quantité;Prix vente;Prix vente solde"
        Me.rbSocloz.UseVisualStyleBackColor = True
        '
        'chkTransferFTP
        '
        Me.chkTransferFTP.AutoSize = True
        Me.chkTransferFTP.Checked = My.MySettings.Default.FTPTransfer
        Me.chkTransferFTP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransferFTP.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FTPTransfer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkTransferFTP.Location = New System.Drawing.Point(21, 167)
        Me.chkTransferFTP.Name = "chkTransferFTP"
        Me.chkTransferFTP.Size = New System.Drawing.Size(156, 17)
        Me.chkTransferFTP.TabIndex = 15
        Me.chkTransferFTP.Text = "Transférer après génération"
        Me.chkTransferFTP.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(455, 387)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkTransferFTP)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtIntervalle)
        Me.Controls.Add(Me.txtMagList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.Text = "Paramètres d'exportation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMagList As System.Windows.Forms.TextBox
    Friend WithEvents txtIntervalle As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPServer As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPUser As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPPass As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCompress As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbKiki As System.Windows.Forms.RadioButton
    Friend WithEvents rbSocloz As System.Windows.Forms.RadioButton
    Friend WithEvents chkTransferFTP As System.Windows.Forms.CheckBox
End Class
