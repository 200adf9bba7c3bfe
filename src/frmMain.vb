' Runs as a tray-resident window that periodically generates a catalogue through cCatalog,
' optionally transfers it, and logs each step with a timestamp in txtOutput. Load upgrades the
' settings and demands them when no FTP password is stored, then starts UpdateTimer. Each timer
' tick and the Publish tray item both run LaunchGeneration. The forceClose flag is set by Load,
' WndProc and the Exit item, and read by the Closing handler to choose between ending the
' application and hiding it in the tray. Failures bring the window back through MaxMe so the
' logged error is visible.
Imports System.ComponentModel

Public Class frmMain

 ''' <summary>
 ''' Windows sends this message when the session is ending; seeing it lets the form really close
 ''' instead of cancelling and holding up logoff or shutdown.
 ''' </summary>
 Private Shared WM_QUERYENDSESSION As Integer = &H11
 ''' <summary>
 ''' While False, a close request only minimizes to the tray.
 ''' </summary>
 Private forceClose As Boolean = False

 Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
  
  Form.CheckForIllegalCrossThreadCalls = False
  ' Mono's TextBox keeps its own edit menu ahead of ContextMenuStrip unless ContextMenu is cleared.
  txtOutput.ContextMenu = Nothing

  notifyIcon.Icon = Me.Icon
  Me.Text = "Syvoza Export serveur"
  notifyIcon.Text = "Export serveur"

  If My.Settings.UpgradeSettings Then
   ' import de la version précédente
   My.Settings.Upgrade()
   My.Settings.UpgradeSettings = False
   My.Settings.Save()
  End If

  ' An empty password means the settings were never filled in. Cancelling that dialog ends the
  ' application once its message loop runs; Mono raises Closing on Application.Exit, hence forceClose.
  If My.Settings.FTPPass.Length = 0 Then
   If frmSettings.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
    forceClose = True
    BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
    Exit Sub
   End If
  End If

  ' Interval is in milliseconds: one hour times intervalleH, so intervalleH = 6 gives 21,600,000.
  UpdateTimer.Interval = (60 * 60 * 1000) * My.Settings.intervalleH
  UpdateTimer.Start()
  txtOutput.Text += String.Format("{0:f} - Serveur démarré" + vbCrLf, Now)
  txtOutput.Text += "Liste des informations exportées: code magasin;code EAN;code Syvoza;Quantité;Prix vente;Prix vente solde" + vbCrLf

  notifyIcon.Visible = True
  Me.Hide()
 End Sub

 ''' <summary>
 ''' The timer is stopped first because DoEvents pumps messages, and a tick arriving mid-run would
 ''' start a second generation. It is rearmed at the end with the current intervalleH, so the next
 ''' run counts from the end of this one and picks up a changed setting. Transfer is attempted only
 ''' after a successful generation and only when FTPTransfer is set.
 ''' </summary>
 Private Sub LaunchGeneration()
  ' désactivation du timer
  UpdateTimer.Stop()

  Dim errMsg As String = ""
  ' début de la génération 
  txtOutput.Text += String.Format("{0:f} - Début de la génération du catalogue" + vbCrLf, Now)
  ' Lets the log line repaint before the blocking Generate call.
  Application.DoEvents()

  ' Generate and Transfer report failure by returning False and filling errMsg.
  If Not cCatalog.Generate(errMsg) Then
   txtOutput.Text += String.Format("{0:f} - Erreur: {1}" + vbCrLf, Now, errMsg)
   MaxMe()
  Else

   txtOutput.Text += String.Format("{0:f} - Fin de la génération du catalogue" + vbCrLf, Now)
   ' transfert si nécessaire

   If My.Settings.FTPTransfer Then
    txtOutput.Text += String.Format("{0:f} - Transfert du catalogue" + vbCrLf, Now)
    Application.DoEvents()

    ' transfert du catalogue
    errMsg = ""

    If Not cCatalog.Transfer(errMsg) Then
     txtOutput.Text += String.Format("{0:f} - Erreur: {1}" + vbCrLf, Now, errMsg)
     MaxMe()
    Else
     txtOutput.Text += String.Format("{0:f} - Fin de transfert du catalogue" + vbCrLf, Now)
    End If

   End If
  End If

  UpdateTimer.Interval = (60 * 60 * 1000) * My.Settings.intervalleH
  UpdateTimer.Start()

 End Sub

 ''' <summary>
 ''' Minimizing hides the form from the taskbar and shows the tray icon; MaxMe does the reverse.
 ''' </summary>
 Private Sub ResizeWindow()
  If Me.WindowState = FormWindowState.Minimized Then
   Me.Hide()
   Me.notifyIcon.Visible = True
  End If
 End Sub

 Private Sub MaxMe()

  Me.Show()
  ' Only a minimized window is restored and centred; a window that is already normal is simply
  ' shown.
  If Me.WindowState = FormWindowState.Minimized Then
   Me.WindowState = FormWindowState.Normal
   Me.CenterToScreen()
   Me.Activate()
  End If

  Me.notifyIcon.Visible = False

  ' Moves the caret to the end so the newest log lines, such as an error, are in view.
  Me.txtOutput.SelectionStart = Me.txtOutput.TextLength
  Me.txtOutput.ScrollToCaret()
 End Sub

 ''' <summary>
 ''' Downloads fileName from the transfer/ExtMod folder under SyvozaInfoURL into the update folder
 ''' beside the executable, first replacing any earlier copy. Returns True only when a non-empty
 ''' file arrived. A zero-length file is deleted, and Exit Try falls through to Return False. On an
 ''' exception the message is shown and any partial file is removed.
 ''' </summary>
 Private Function UpdateModule(ByVal fileName As String) As Boolean

  Dim strSourceFilePath As String = _
      String.Format("{0}/transfer/ExtMod/{1}", Syvoza.slTools.cTools.SyvozaInfoURL(), fileName)
  Dim strDestinationFilePath As String = _
  String.Format("{0}\update\{1}", System.Windows.Forms.Application.StartupPath, fileName)

  Try
   ' if the file already exists, then remove the file
   If My.Computer.FileSystem.FileExists(strDestinationFilePath) Then
    ' remove the file
    My.Computer.FileSystem.DeleteFile(strDestinationFilePath)
   End If
   ' download the file

   My.Computer.Network.DownloadFile(strSourceFilePath, strDestinationFilePath, "", "", _
                                    True, 10000, True)

   If My.Computer.FileSystem.FileExists(strDestinationFilePath) Then
    Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strDestinationFilePath)
    If fi.Length = 0 Then
     ' supprime le fichier si taille nulle
     My.Computer.FileSystem.DeleteFile(strDestinationFilePath)
     Exit Try
    End If

    txtOutput.Text += String.Format("{0:f} - Transfert de {1} réussi." + vbCrLf, Now, fileName)
    Return True
   End If

  Catch ex As Exception
   Syvoza.slTools.SyvozaMessage.Show("Une erreur s'est produite durant le transfert du fichier:", ex.Message, _
                                     "Mise à jour extension")
   If My.Computer.FileSystem.FileExists(strDestinationFilePath) _
   Then My.Computer.FileSystem.DeleteFile(strDestinationFilePath)
  End Try

  Return False
 End Function

 Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

  If m.Msg = WM_QUERYENDSESSION Then
   forceClose = True
  End If
  MyBase.WndProc(m)
 End Sub

 Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
 Handles Me.Closing
  ' Cancelling here sets the window to minimized, which raises Resize and hides the form in the
  ' tray through ResizeWindow.
  If Not forceClose Then
   ' on réduit fenêtre
   Me.WindowState = FormWindowState.Minimized
   e.Cancel = True
  Else
   ' Hides the icon before exit so no stale tray icon is left behind.
   Me.notifyIcon.Visible = False
  End If
 End Sub

 Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

  ResizeWindow()

 End Sub

 Private Sub mnuTrayExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTrayExit.Click
  forceClose = True
  Me.Close()
 End Sub

 Private Sub notifyIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles notifyIcon.DoubleClick
  MaxMe()
 End Sub

 Private Sub mnuTrayShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayShow.Click
  MaxMe()
 End Sub

 Private Sub mnuTrayPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles mnuTrayPublish.Click
  LaunchGeneration()
 End Sub

 Private Sub UpdateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
  LaunchGeneration()
 End Sub

 Private Sub mnuTrayUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayUpdate.Click
  ' The file lands in the update folder instead of over the running executable, so the user is
  ' told to move it by hand.
  If UpdateModule("extExportSrv.exe") Then
   Syvoza.slTools.SyvozaMessage.Show("Les fichiers doivent être déplacés depuis le répertoire Admin/Update",
                                     "Mise à jour extension", Syvoza.slTools.SyvozaMessageBoxButtons.OK,
                                     MessageBoxIcon.Information)
  End If
 End Sub

 Private Sub mnuTraySettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles mnuTraySettings.Click
  frmSettings.ShowDialog()
 End Sub


End Class
