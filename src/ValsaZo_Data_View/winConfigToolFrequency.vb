' Lists the default 869 and 915 MHz channels, shows the attached device's frequency and writes a
' chosen one. ShowFrequency runs on load and after every set attempt, so the display shows what
' the device reports rather than what was chosen.
Namespace ValsaZo_Data_View
''' <summary>
''' Shows the attached device's frequency and sets one chosen from the default channel lists.
''' </summary>
Public Class winConfigToolFrequency

    Private Sub winConfigToolFrequency_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbFrequency.Items.Clear()
        For Each frequency In DEFAULT_FREQUENCIES_869.Concat(DEFAULT_FREQUENCIES_915)
            cmbFrequency.Items.Add(Format(frequency, "000.000") & " MHz")
        Next
        ShowFrequency()
    End Sub

    Private Sub ShowFrequency()
        Dim freq As String = AttachedDevice_GetFrequency()
        If isNumber(freq) Then
            ' The device reports hertz, so "869450000" is shown as "869.450 MHz", the same text as
            ' its list item.
            txtCurrent.Text = Format(CDbl(freq) / 1000000, "000.000") & " MHz"
            cmbFrequency.Text = txtCurrent.Text
        Else
            txtCurrent.Text = "Unknown"
        End If
    End Sub

    Private Sub cmdSet_Click(sender As Object, e As EventArgs) Handles cmdSet.Click
        Dim Success As Boolean = False
        Try
            ' Text that does not parse as a number throws here, and the empty catch leaves Success
            ' False.
            Dim hz As UInteger = CUInt(Math.Round(CDbl(cmbFrequency.Text.Replace("MHz", "")) * 1000000))
            ' Success needs both a True return and an "OK" reply.
            Success = AttachedDevice_SetFrequency(hz) AndAlso LastATResponse = "OK"
        Catch ex As Exception
        End Try

        If Success Then
            MyMsgBox("Attached device frequency changed successfully", MsgBoxStyle.Information, Nothing)
        Else
            MyMsgBox("An error occured trying to set the frequency", MsgBoxStyle.Information, Nothing)
        End If
        ShowFrequency()
    End Sub

End Class
End Namespace
