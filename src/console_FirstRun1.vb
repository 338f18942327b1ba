' Lets the user pick the ADK DISM executable and finishes first-run setup once the path passes a
' check. Browsing stores the trimmed path in ADKPath and in the ADKPath setting and enables Next,
' while cancelling disables Next. Next re-checks the text box, keeps its path in the ADKPath
' setting and saves settings with FirstRun cleared. It then unlocks console_MAIN's controls
' except four, shows console_FirstRun2 and closes.
Public Class console_FirstRun1

    Public ADKPath As String = ""
    Private Sub Button_ADKBrowser_Click(sender As Object, e As EventArgs) Handles Button_ADKBrowser.Click
        Dim _OpenDialog As New OpenFileDialog()
        _OpenDialog.Title = "Path to ADK DISM Utility"

        _OpenDialog.ShowDialog()

        'Exit sub if OpenDialog aborted
        If _OpenDialog.FileName = "" Then
            ' A new dialog starts with an empty FileName, so an empty value here means the user
            ' cancelled; Next is disabled so an earlier accepted path cannot go through.
            Button_Next.Enabled = False
            MessageBox.Show("You must supply the location of an ADKs DISM utility to continue.  This can usually be found in Program Files (x86)\Windows Kits", "Must Supply ADK")
            Exit Sub
        End If

        ADKPath = _OpenDialog.FileName
        ADKPath = ADKPath.TrimStart(" ")
        ADKPath = ADKPath.TrimEnd(" ")
        TextBox_ADKPath.Text = ADKPath
        Button_Next.Enabled = True

        ' This only changes the setting in memory; Button_Next_Click sets it again from the text
        ' box, which may have been edited since, and writes it to disk.
        My.Settings.ADKPath = ADKPath

    End Sub

    Private Sub Button_Next_Click(sender As Object, e As EventArgs) Handles Button_Next.Click

        TextBox_ADKPath.Text = TextBox_ADKPath.Text.TrimStart(" ")
        TextBox_ADKPath.Text = TextBox_ADKPath.Text.TrimEnd(" ")

        'Make sure a DISM utility is supplied
        If TextBox_ADKPath.Text.Contains("dism.exe") Then

            My.Settings.ADKPath = TextBox_ADKPath.Text

            'Unset First Run Wizard - leave it enabled until here in case they cancel out without selecting an ADK
            My.Settings.FirstRun = False
            My.Settings.Save()

            'Enable all controls for main form
            Dim ctrl As Control
            ' This runs before the four disables below, which the loop would otherwise undo.
            For Each ctrl In console_MAIN.Controls
                ctrl.Enabled = True
            Next

            'Disable some controls because they have updating dependencies
            console_MAIN.TextBox_DriverSourceDir.Enabled = False
            console_MAIN.TextBox_LoadedImage.Enabled = False
            console_MAIN.RadioButton_MountNo.Enabled = False
            console_MAIN.RadioButton_MountYes.Enabled = False

            'Show next screen
            console_FirstRun2.Show()

            'Close this form
            Me.Close()

        Else  'DISM not found; error out

            MessageBox.Show("You must supply the location of an ADKs DISM utility to continue.  This can usually be found in Program Files (x86)\Windows Kits", "Must Supply ADK")
            Exit Sub

        End If

    End Sub

    Private Sub console_FirstRun1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
