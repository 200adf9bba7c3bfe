' Shows the saved settings in this dialog when it loads, and checks and saves them when OK is
' clicked. If either check fails, OK shows an error and leaves the dialog open. Otherwise it
' writes the interval, compression flag and output format to My.Settings and persists them.
Imports Syvoza.slTools

Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtIntervalle.Text = My.Settings.intervalleH
        chkCompress.Checked = My.Settings.Compress

        ' A value matching neither case leaves the designer default, rbSocloz, checked.
        Select Case My.Settings.OutputFormat
            Case defs.outputFormatEnum.socloz
                rbSocloz.Checked = True
            Case defs.outputFormatEnum.kiki
                rbKiki.Checked = True
        End Select

    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If Not CheckMagList() Then
            SyvozaMessage.Show("La liste des magasins doit être composés de nombres entiers séparés par un ;", "Contactez Syvoza pour obtenir cette liste", "Erreur de saisie")
            ' Resetting DialogResult to None keeps the form open so the user can correct the
            ' input.
            DialogResult = Windows.Forms.DialogResult.None
            Return
        End If

        If Not cTools.IsInteger(txtIntervalle.Text) Then
            SyvozaMessage.Show("L'intervalle (en heure) entre deux synchronisations doit être un nombre entier.", "Erreur de saisie")
            DialogResult = Windows.Forms.DialogResult.None
            Return
        End If
        ' This runs only after the interval text has passed the integer check above.
        My.Settings.intervalleH = txtIntervalle.Text
        My.Settings.Compress = chkCompress.Checked
        If rbSocloz.Checked Then
            My.Settings.OutputFormat = defs.outputFormatEnum.socloz
        ElseIf rbKiki.Checked Then
            My.Settings.OutputFormat = defs.outputFormatEnum.kiki
        End If

        ' Without Save, the changes would last only for this run of the program.
        My.Settings.Save()
    End Sub

    Private Function CheckMagList() As Boolean
        Try
            Dim tabMag() As String
            ' For example, "12;34;" splits into "12", "34" and "", and every element, including
            ' the empty one, must pass the check.
            tabMag = txtMagList.Text.Split(";")
            For Each m In tabMag
                If Not cTools.IsInteger(m) Then Return False
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
