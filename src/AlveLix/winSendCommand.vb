Namespace AlveLix
''' <summary>
''' Sends the typed text to the attached device with 1000 as the second argument, and Escape closes
''' the window.
''' </summary>
Public Class winSendCommand
    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        AttachedDevice_Command(txtCommand.Text, 1000)
        ' Reselecting the text lets the next typed command replace the last one.
        txtCommand.SelectAll()
    End Sub

    Private Sub winSendCommand_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        txtCommand.SelectAll()
    End Sub

    Private Sub txtCommand_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCommand.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub winSendCommand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = winMain.Icon
    End Sub
End Class
End Namespace
