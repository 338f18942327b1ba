' The main window's console list. The DISM workers add lines and move the selection to the last
' one straight from their own threads; under Mono, scrolling a list box from a thread other than
' the one that owns it can hang in the X11 driver, so the selection is handed to the owning thread.
Public Class ConsoleListBox
    Inherits ListBox

    Public Overrides Property SelectedIndex As Integer
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(value As Integer)
            If InvokeRequired Then
                BeginInvoke(New Action(Of Integer)(AddressOf SelectOnOwnThread), value)
            Else
                MyBase.SelectedIndex = value
            End If
        End Set
    End Property

    Private Sub SelectOnOwnThread(index As Integer)
        MyBase.SelectedIndex = index
    End Sub
End Class
