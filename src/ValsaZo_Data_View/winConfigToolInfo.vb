Option Explicit On
Option Strict On

Namespace ValsaZo_Data_View
''' <summary>
''' Shows the shared AttachedDevice record in read-only boxes. Refresh clears the record and the
''' boxes, turns on winMain.timSerialTask, and pumps messages until all four fields are filled or
''' five seconds pass, then redraws. Load only redraws whatever the record already holds. Reset asks
''' for confirmation and restores defaults; on software 2.1.3 or later it also clears the unit ID,
''' sets the sync word and moves the frequency to a band default. It then reboots the device and
''' runs Refresh.
''' </summary>
Public Class winConfigToolInfo


    Private Sub cmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefresh.Click
        ' DoEvents runs inside this handler, so the button stays disabled until the end to stop a
        ' second click from starting a nested wait loop.
        cmdRefresh.Enabled = False
        txtType.Text = ""
        txtSerial.Text = ""
        txtSoftware.Text = ""
        txtFrequency.Text = ""

        ' Clearing first makes the loop below wait for new values instead of ending at once on the
        ' old ones.
        AttachedDevice.Clear()

        Application.DoEvents()
        Sleep(50)
        winMain.timSerialTask.Enabled = True

        Dim timeStart As DateTime = Now
        ' The loop ends when all four fields are non-empty or five seconds have passed; after a
        ' timeout, every field still empty shows "Unknown".
        Do
            Application.DoEvents()
            Dim timeSpan As TimeSpan = Now - timeStart
            If timeSpan.TotalSeconds >= 5 Then
                Exit Do
            End If
        Loop Until Len(AttachedDevice.UnitTypeString) > 0 And Len(AttachedDevice.UID) > 0 And Len(AttachedDevice.Software) > 0 And Len(AttachedDevice.Frequency) > 0
        UpdateTextLabels()

        cmdRefresh.Enabled = True
    End Sub

    Private Sub UpdateTextLabels()

        'display unit description
        If Len(AttachedDevice.UnitTypeString) > 0 Then
            txtType.Text = AttachedDevice.Description
        Else
            txtType.Text = "Unknown"
        End If

        'display unit id
        If Len(AttachedDevice.UID) > 0 Then
            txtSerial.Text = AttachedDevice.UID
        Else
            txtSerial.Text = "Unknown"
        End If

        'display software
        If Len(AttachedDevice.Software) > 0 Then
            txtSoftware.Text = AttachedDevice.Software
            Dim latestVersion = device_type_latest_software_string(AttachedDevice.HardwareIdString)
            ' Versions are compared in their VersionAsInteger form, and the suffix is added only
            ' when the device is strictly older.
            If VersionAsInteger(AttachedDevice.Software) < VersionAsInteger(latestVersion) Then
                txtSoftware.Text &= " (update available)"
            End If
        Else
            txtSoftware.Text = "Unknown"
        End If

        'display frequency
        If Len(AttachedDevice.Frequency) > 0 Then
            Dim tstring As String
            Try
                tstring = AttachedDevice.Frequency
                ' "MHz" is stripped so either form parses; a value of "869450000" becomes 869.45
                ' and shows as "869.450MHz", as does "869.45MHz". If the text will not convert, the
                ' catch shows it raw with "Hz" appended.
                Dim tnum As Double = CDbl(tstring.Replace("MHz", ""))
                If Not tstring.Contains("MHz") Then tnum /= 1000000
                tstring = Format(tnum, "000.000") & "MHz"
            Catch
                tstring = AttachedDevice.Frequency & "Hz"
            End Try

            txtFrequency.Text = tstring
        Else
            txtFrequency.Text = "Unknown"
        End If

        Dim modes As String = ""

        modes &= "Rx Mode: " & vbTab & AttachedDevice.RxMode
        If isInteger(AttachedDevice.RxMode) Then
            If CUInt(AttachedDevice.RxMode) = RXMODE_t.OFF Then modes &= " (Off)"
            If CUInt(AttachedDevice.RxMode) = RXMODE_t.NORMAL Then modes &= " (Always On)"
            If CUInt(AttachedDevice.RxMode) = RXMODE_t.CYCLING Then modes &= " (Cycling)"
            If CUInt(AttachedDevice.RxMode) = RXMODE_t.LONG_CYCLE Then modes &= " (Long Cycle)"
        End If
        modes &= vbCrLf

        modes &= "Packet Mode: " & vbTab & AttachedDevice.PacketMode
        If isInteger(AttachedDevice.PacketMode) Then
            If CUInt(AttachedDevice.PacketMode) = &H0 Then modes &= " (Raw)"
            If CUInt(AttachedDevice.PacketMode) = PKTMODE_t.NORMAL Then modes &= " (Non-Mesh)"
            If CUInt(AttachedDevice.PacketMode) = PKTMODE_t.MESH Then modes &= " (Mesh Enabled)"
        End If
        modes &= vbCrLf

        modes &= "Attempts Limit: " & AttachedDevice.TxAttemptsLimit & vbCrLf

        modes &= "Hops Limit: " & vbTab & AttachedDevice.HopsTTL
        If isInteger(AttachedDevice.HopsTTL) Then
            If CUInt(AttachedDevice.HopsTTL) <= &H1 Then modes &= " (Non-Mesh)"
        End If
        modes &= vbCrLf


    End Sub

    Private Sub winConfigToolInfo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        UpdateTextLabels()
    End Sub

    Private Sub cmdReset_Click(sender As System.Object, e As System.EventArgs) Handles cmdReset.Click

        ' Any answer other than Yes cancels the reset before anything is sent to the device.
        If MyMsgBox("This will perform a factory reset of the config tool." & vbCrLf & vbCrLf & "Would you like to continue?", vbQuestion Or vbYesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        AttachedDevice_SetDefaults()
        AttachedDevice_GetSoftware()
        If Len(AttachedDevice.Software) > 0 Then
            ' Older software gets only the defaults and the reboot.
            If VersionAsInteger(AttachedDevice.Software) >= VersionAsInteger("2.1.3") Then
                AttachedDevice_SetHWID("") 'clear unit id
                AttachedDevice_SetSyncWord(&HE634)
                Dim freq As String = AttachedDevice_GetFrequency()
                ' A frequency at or below 869975000, such as 868000000, is set to 869450000. One
                ' at or below 927975000, such as 915000000, is set to 921500000. Anything higher
                ' is left unchanged.
                If CDbl(freq) <= 869975000 Then
                    AttachedDevice_SetFrequency(869450000)
                ElseIf CDbl(freq) <= 927975000 Then
                    AttachedDevice_SetFrequency(921500000)
                End If
            End If
        End If
        AttachedDevice_Reboot()
        ' The 1.5-second pause comes before PerformClick, so the Refresh poll starts only after
        ' the reboot command.
        Sleep(1500)
        cmdRefresh.PerformClick()
    End Sub
End Class
End Namespace
