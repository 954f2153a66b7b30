Namespace ValsaZo_Data_View
Public Class winUserInput
    ''' <summary>
    ''' The caller sets Value and Title before showing the dialog, since Load copies them into the
    ''' controls; Value changes only when OK is clicked.
    ''' </summary>
    Property Value As String
    Property Title As String

    Private Sub winUserInput_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Title
        txtValue.Text = Value
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Value = txtValue.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtValue_TextChanged(sender As Object, e As EventArgs) Handles txtValue.TextChanged
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        ' Enter in the multiline box adds a line break, so trailing CR and LF are trimmed and
        ' treated as OK, e.g. "abc" plus vbCrLf becomes "abc".
        If txtValue.Text.EndsWith(vbCrLf) Then
            txtValue.Text = txtValue.Text.TrimEnd(vbCrLf.ToCharArray)
            cmdOK.PerformClick()
        End If
    End Sub

    Private Sub cmdGenerate_Click(sender As Object, e As EventArgs) Handles cmdGenerate.Click

        Dim Generator As New Random

        Dim sID As String = String.Empty
        For i = 1 To 12
            ' Each of the twelve random values from 0 to 15 becomes one hex digit, so 10 gives
            ' "A".
            sID &= Generator.Next(0, 16).ToString("X")
        Next

        txtValue.Text = sID

    End Sub

End Class
End Namespace
