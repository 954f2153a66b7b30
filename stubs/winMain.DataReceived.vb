Namespace ValsaZo_Data_View
''' <summary>
''' Stands in for SerialPort1's DataReceived event, which Mono never raises: compiled into the
''' program only off Windows (App.vbproj), it polls the open port every 10 ms and, when input is
''' waiting, calls the same SerialPort1_DataReceived handler the event would, so RxData runs as on
''' Windows.
''' </summary>
Partial Class winMain

    Private WithEvents timSerialDataReceived As New System.Windows.Forms.Timer With {.Interval = 10}

    Private Sub winMain_StartSerialDataReceived(sender As Object, e As EventArgs) Handles MyBase.Load
        timSerialDataReceived.Enabled = True
    End Sub

    Private Sub timSerialDataReceived_Tick(sender As Object, e As EventArgs) Handles timSerialDataReceived.Tick
        Try
            If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then
                SerialPort1_DataReceived(SerialPort1, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
