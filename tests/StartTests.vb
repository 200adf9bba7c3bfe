''' <summary>
''' Drives frmMain and the settings dialog through the Dialogs helper, which runs an action and
''' handles each form it opens. The tests check the startup log, the first-start cancel path, tray
''' close versus quit, and how settings are saved or rejected. Settings.FTPPass picks the startup
''' path: a non-empty value reaches "Serveur démarré", while an empty one opens frmSettings first.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartWithPasswordLogsServerStartedAndExportedColumns()
        Settings.FTPPass = "export"
        Using f As New frmMain
            f.Show()
            Assert.Contains("Serveur démarré", f.txtOutput.Text)
            Assert.Contains("code magasin;code EAN;code Syvoza;Quantité;Prix vente;Prix vente solde", f.txtOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnnulerAtTheFirstStartEndsTheProgram()
        ' With an empty password the first Show opens frmSettings, and Cancel there must end the
        ' program.
        Settings.FTPPass = ""
        Dim f As New frmMain
        Dialogs(Sub() f.Show(), Sub(d) DirectCast(d, frmSettings).btCancel.PerformClick())
        ' Pumps pending messages so the close started by Cancel finishes before disposal is
        ' checked.
        Application.DoEvents()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub CloseWithoutQuitterMinimisesAndQuitterCloses()
        Settings.FTPPass = "export"
        Using f As New frmMain
            f.Show()
            f.mnuTrayShow.PerformClick()
            ' After the tray shows the window, Close alone must keep the form alive; only the tray
            ' exit disposes it.
            f.Close()
            Assert.False(f.IsDisposed)
            f.mnuTrayExit.PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsDialogSavesTheKikiLayout()
        Dim result = DialogResult.None
        Dialogs(Sub() result = extExportSrv.My.Forms.frmSettings.ShowDialog(),
                Sub(f)
                    Dim s = DirectCast(f, frmSettings)
                    s.txtMagList.Text = "4;5"
                    s.txtIntervalle.Text = "3"
                    s.rbKiki.Checked = True
                    s.btOK.PerformClick()
                End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal(defs.outputFormatEnum.kiki, CType(Settings.OutputFormat, defs.outputFormatEnum))
        Assert.Equal("4;5", Settings.magList)
        Assert.Equal(3, Settings.intervalleH)
    End Sub

    <Fact>
    Public Sub SettingsDialogStaysOpenOnAnInvalidEntry()
        Settings.intervalleH = 2
        For Each entry In {({"1;x", "3"}), ({"1;2", "deux"})}
            Dim stayed = DialogResult.OK
            Dim shown = Dialogs(Sub() extExportSrv.My.Forms.frmSettings.ShowDialog(),
                                Sub(f)
                                    Dim s = TryCast(f, frmSettings)
                                    ' Any other form, such as a message box, is closed so nothing
                                    ' waits on it.
                                    If s Is Nothing Then f.Close() : Return
                                    s.txtMagList.Text = entry(0)
                                    s.txtIntervalle.Text = entry(1)
                                    s.btOK.PerformClick()
                                    ' A dialog that is still visible should report None after OK;
                                    ' if OK closed it, Abort makes the assertion fail.
                                    stayed = If(s.Visible, s.DialogResult, DialogResult.Abort)
                                    s.btCancel.PerformClick()
                                End Sub)
            Assert.Equal(DialogResult.None, stayed)
            Assert.Contains("Erreur de saisie", shown)
        Next
        ' Neither rejected entry may overwrite the interval set before the loop.
        Assert.Equal(2, Settings.intervalleH)
    End Sub

End Class
