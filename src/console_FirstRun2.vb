' Shows a welcome screen whose Continue button simply closes it.
Public Class console_FirstRun2

    Private Sub Button_Continue_Click(sender As Object, e As EventArgs) Handles Button_Continue.Click

        'Close and go back to main form
        Me.Close()

    End Sub
End Class
