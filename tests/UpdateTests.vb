''' <summary>
''' Clicks the tray update item of frmMain against a local server whose folder holds
''' extExportSrv.exe. It then checks the message titles shown, the log, and the file written to the
''' update folder beside the program.
''' </summary>
Public Class UpdateTests

    Private ReadOnly served As String = Path.Combine(UpdateFolder, "extExportSrv.exe")
    Private ReadOnly downloaded As String = Path.Combine(Application.StartupPath, "update", "extExportSrv.exe")

    Public Sub New()
        ' xUnit builds a new instance for each test, so this variable is set before every test.
        Environment.SetEnvironmentVariable("SYVOZA_INFO_URL", "http://127.0.0.1:8000")
    End Sub

    ''' <summary>Clicks Mise à jour; returns the log and the titles of the messages shown.</summary>
    Private Function Update(ByRef log As String) As List(Of String)
        Using f As New frmMain
            Dim shown = Dialogs(Sub() f.mnuTrayUpdate.PerformClick())
            log = f.txtOutput.Text
            Return shown
        End Using
    End Function

    <Fact>
    Public Sub NewVersionReplacesTheOneInTheUpdateFolder()
        File.WriteAllBytes(served, {1, 2, 3, 4})
        Directory.CreateDirectory(Path.GetDirectoryName(downloaded))
        ' A one-byte stale copy shows that the download replaces an existing file.
        File.WriteAllBytes(downloaded, {9})
        Dim log = ""
        Assert.Equal({"Mise à jour extension"}, Update(log))
        Assert.Contains("Transfert de extExportSrv.exe réussi.", log)
        Assert.Equal(New Byte() {1, 2, 3, 4}, File.ReadAllBytes(downloaded))
    End Sub

    <Fact>
    Public Sub EmptyOrMissingFileLeavesNothingBehind()
        File.WriteAllBytes(served, {})
        Dim log = ""
        ' An empty served file must show no message and write nothing.
        Assert.Empty(Update(log))
        Assert.False(File.Exists(downloaded))
        File.Delete(served)
        ' A missing file still shows the update message, but without a success line or a
        ' downloaded file.
        Assert.Equal({"Mise à jour extension"}, Update(log))
        Assert.DoesNotContain("réussi", log)
        Assert.False(File.Exists(downloaded))
    End Sub

End Class
