Namespace AlveLix
''' <summary>
''' Stands in for Windows' way with a text box's ContextMenuStrip, which Mono does not share:
''' compiled into the program only off Windows (App.vbproj). Mono's TextBox carries its own
''' Cut/Copy/Paste menu and shows it on a right click instead of the strip, so the log window's
''' menu, "Set to UTC" on the RTCC box and the APN list on the APN and socket boxes would never
''' open. On load this drops that built-in menu from those boxes, so a right click opens their
''' strips as on Windows.
''' </summary>
Partial Class winAttachedDeviceSettings

    Private Sub winAttachedDeviceSettings_ShowContextMenuStrips(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each box As TextBox In {txtRTCC, txtCellularAPNName, txtCellularDataServerSocket}
            box.ContextMenu = Nothing
        Next
    End Sub

End Class

Partial Class winLog

    Private Sub winLog_ShowContextMenuStrip(sender As Object, e As EventArgs) Handles MyBase.Load
        txt.ContextMenu = Nothing
    End Sub

End Class
End Namespace
