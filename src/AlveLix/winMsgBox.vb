Namespace AlveLix
''' <summary>
''' Centres the OK and Cancel button panel horizontally across the form's width when it loads.
''' OK closes the message.
''' </summary>
Public Class winMsgBox
    Private Sub winMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        panelButtons.Location = New Point(Me.Width / 2 - panelButtons.Width / 2, panelButtons.Location.Y)
    End Sub

    Private Sub cmdButtonLeft_Click(sender As Object, e As EventArgs) Handles cmdButtonLeft.Click
        Me.Close()
    End Sub
End Class
End Namespace
