' Shows the DISM output setting as a check box and saves each change at once, so the next DISM run
' and the next start see it.
Public Class console_Settings

    Private Sub console_Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CheckBox_DISMOutput.Checked = My.Settings.DISMOutput
    End Sub

    Private Sub CheckBox_DISMOutput_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_DISMOutput.CheckedChanged
        My.Settings.DISMOutput = CheckBox_DISMOutput.Checked
        My.Settings.Save()
    End Sub
End Class
