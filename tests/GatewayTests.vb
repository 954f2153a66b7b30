''' <summary>
''' The Data-Gateway Settings window's jobs, through its own buttons and menus, against the gateway
''' stand-in and the server stand-in (and serve-tls.sh on 127.0.0.1:443) that tests/run.sh starts.
''' Each test starts from the gateway's factory settings (AT&amp;Y8) and leaves it there.
''' </summary>
Public Class GatewayTests

    ''' <summary>
    ''' The port comes from SERVER_PORT, so the address matches the port the server was started on.
    ''' </summary>
    Private Shared ReadOnly Server As String = "http://127.0.0.1:" & Environment.GetEnvironmentVariable("SERVER_PORT")

    Private Shared Function Ask(query As String) As String
        Return AttachedDevice_Command(query)
    End Function

    Private Shared Function UnixNow() As Long
        ' Whole seconds since 1970-01-01 UTC, the form ATRTC takes. The tests offset it by 3600 or
        ' 7200 s.
        Return CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds)
    End Function

    ''' <summary>
    ''' Attaches the gateway, turns dev and admin mode on, opens the window from the Settings menu,
    ''' runs body on it, then puts the gateway, the modes and the key_set address back.
    ''' </summary>
    Private Shared Sub WithWindow(body As Action(Of winAttachedDeviceSettings))
        UI.Run(Sub()
                   ' The saved key_set URL and serial port name are kept before anything changes
                   ' them, so the Finally can put the user's settings back.
                   Dim url As String = My.MySettings.Default.GatewayKeySetUrl
                   Dim port As String = My.MySettings.Default.LastSerialPortName
                   Try
                       ' Setting the default instance to Nothing disposes any window left from an
                       ' earlier test, so the menu click builds a new one.
                       My.MyProject.Forms.winAttachedDeviceSettings = Nothing
                       Dim w As winMain = Nothing
                       UI.Attach("DEVICE_GATEWAY", w)
                       GlobalDevMode = True
                       GlobalAdminMode = True
                       ' Factory settings are restored before the window opens, so every body
                       ' reads the same values, such as Gateway North.
                       Ask("AT&Y8")
                       My.MySettings.Default.GatewayKeySetUrl = Server & "/api/gateway/key_set/"
                       w.AttachedDeviceSettingsToolStripMenuItem.PerformClick()
                       Dim s = My.MyProject.Forms.winAttachedDeviceSettings
                       Assert.True(s.Visible)
                       body(s)
                   Finally
                       ' Runs even when body fails, so the next test still starts from factory
                       ' settings.
                       Ask("AT&Y8")
                       ' Leaves the clock an hour behind: for example, 1700003600 is sent as
                       ' 1700000000.
                       Ask("ATRTC=" & (UnixNow() - 3600))
                       My.MySettings.Default.GatewayKeySetUrl = url
                       My.MySettings.Default.LastSerialPortName = port
                       GlobalDevMode = False
                       GlobalAdminMode = False
                       My.MyProject.Forms.winAttachedDeviceSettings = Nothing
                   End Try
               End Sub)
    End Sub

    Private Shared Sub ReadAll(s As winAttachedDeviceSettings)
        s.cmdReadAll.PerformClick()
        Settled(s)
    End Sub

    ''' <summary>
    ''' Waits for a Read All (also the one after Write All) to end; one that finds the cellular module
    ''' off switches it on and waits 20 s first.
    ''' </summary>
    Private Shared Sub Settled(s As winAttachedDeviceSettings)
        ' Both conditions are needed. Write All is re-enabled when the read ends, and txtRTCC is
        ' filled by the read, so a blank RTC box means it is still running. The 40000 ms covers
        ' the 20 s module start plus the read.
        Assert.True(UI.WaitFor(Function() s.cmdWriteAll.Enabled AndAlso s.txtRTCC.Text <> "", 40000))
    End Sub

    ''' <summary>
    ''' Runs action while answering its modal windows (UI.AnswerDialogs), a winUserInput with entry
    ''' and OK (kept as "[title]"); waits until count of them were seen.
    ''' </summary>
    Private Shared Function Answer(action As Action, Optional entry As String = "", Optional count As Integer = 0) As List(Of String)
        Return UI.AnswerDialogs(action, Sub(frm, seen)
                                            Dim input = TryCast(frm, winUserInput)
                                            ' Other windows are left to AnswerDialogs. Their
                                            ' message texts still land in the list, as Confirm
                                            ' before [Security Key] shows.
                                            If input Is Nothing Then Return
                                            ' The brackets tell an input window apart from a
                                            ' message in the returned list.
                                            seen.Add("[" & input.Text & "]")
                                            input.txtValue.Text = entry
                                            input.cmdOK.PerformClick()
                                        End Sub, count)
    End Function

    ''' <summary>
    ''' Only the start of the confirmation, since the full message goes on; tests compare it with
    ''' StartsWith.
    ''' </summary>
    Private Const Confirm As String = "You are about to change the security key in the unit."

    <Fact>
    Public Sub ReadAllFillsEveryField()
        WithWindow(Sub(s)
                       ReadAll(s)
                       Dim boxes = {s.txtUnitType, s.txtUID, s.txtSerial, s.txtMainSoftware, s.txtFleckSoftware, s.txtUnitName,
                           s.txtCellularICCID, s.txtCellularAPNName, s.txtCellularDataServerSocket, s.txtCellularSignalPower,
                           s.txtSatelliteModule, s.txtBatteryVotlage, s.txtExternalVoltage, s.txtBatteryVoltageOffload,
                           s.txtBatteryChargeCurrent, s.txtChargingActive, s.txtInternalSolarConnectorMated, s.txtExternalSupplyPresent, s.txtRTCC}
                       ' All 19 boxes must be filled, including txtRTCC.
                       Assert.DoesNotContain(boxes, Function(b) b.Text = "")
                       ' Take(18) leaves out txtRTCC, whose text depends on the clock. The serial
                       ' shows as eight hex digits without the 0x the device uses.
                       Assert.Equal({"Data-Gateway", "3337001", "0001E240", "1.1.5", "2.1.3", "Gateway North", "8944501234567890123",
                                     "iot.1nce.net", "127.0.0.1:" & Environment.GetEnvironmentVariable("SERVER_PORT"), "18", "IRIDIUM 9603",
                                     "3.71", "12.10", "3.65", "85", "Yes", "Yes", "Yes"},
                                    boxes.Take(18).Select(Function(b) b.Text))
                       Assert.Equal("869.450 MHz", s.cmbFrequency.Text)
                       Assert.Equal("1 hour", s.cmbDataTransferPeriod.Text)
                       Assert.Equal("LTE-M; 2G", s.cmbCellularAccessTechnology.Text)
                       ' The button names the current state; with ATSATEN at 0 it reads Disabled.
                       Assert.Equal("Satellite Disabled", s.cmdSatelliteEnable.Text)
                       Assert.Equal("0", Ask("ATSATEN?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WriteAllWritesEachFieldAndReadsBack()
        WithWindow(Sub(s)
                       ReadAll(s)
                       s.txtUnitName.Text = "Gateway South"
                       s.cmbFrequency.SelectedItem = "869.525 MHz"
                       ' Index 3 is 6 hour, written as 21600 s (6 × 3600).
                       s.cmbDataTransferPeriod.SelectedIndex = 3
                       s.txtCellularAPNName.Text = "internet.example"
                       ' Written as the list 8,7,9 and shown again by name after the read.
                       s.cmbCellularAccessTechnology.Text = "NB-IoT; LTE-M; 2G"
                       s.txtCellularDataServerSocket.Text = " 127.0.0.1:9 "
                       s.cmdWriteAll.PerformClick()
                       Settled(s)
                       ' The frequency goes out in Hz: 869.525 MHz becomes 869525000.
                       Assert.Equal({"Gateway South", "869525000", "21600", "internet.example", "8,7,9", "127.0.0.1:9"},
                                    {"ATUNAME?", "ATF?", "ATGWTQP?", "ATAPN?", "AT+URAT?", "ATSOCKET1?"}.Select(AddressOf Ask))
                       ' Read back into the window
                       Assert.Equal("Gateway South", s.txtUnitName.Text)
                       Assert.Equal("869.525 MHz", s.cmbFrequency.Text)
                       Assert.Equal("6 hour", s.cmbDataTransferPeriod.Text)
                       Assert.Equal("internet.example", s.txtCellularAPNName.Text)
                       Assert.Equal("NB-IoT; LTE-M; 2G", s.cmbCellularAccessTechnology.Text)
                       Assert.Equal("127.0.0.1:9", s.txtCellularDataServerSocket.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub WriteAllWritesOnlyWhatWasRead()
        WithWindow(Sub(s)
                       ' The blank form writes nothing.
                       Assert.Equal({"Please read the unit settings first."}, Answer(Sub() s.cmdWriteAll.PerformClick()))
                       ' The name is still the factory one, showing nothing was written.
                       Assert.Equal("Gateway North", Ask("ATUNAME?"))
                       ' An unset socket shows "Not set" and stays unset.
                       Ask("ATSOCKET1=")
                       ReadAll(s)
                       Assert.Equal("Not set", s.txtCellularDataServerSocket.Text)
                       s.cmdWriteAll.PerformClick()
                       Settled(s)
                       ' Write All leaves the unset socket empty instead of writing the text Not
                       ' set.
                       Assert.Equal("", Ask("ATSOCKET1?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReadAllShowsWhatShortRepliesHold()
        WithWindow(Sub(s)
                       ' With only one version in the ATSOFT reply, the second software box stays
                       ' empty. An ERROR supplies reply leaves the battery voltage empty instead
                       ' of showing the error.
                       Ask("ATSOFT=1.1.5")
                       Ask("ATSUPPLIES=ERROR")
                       ReadAll(s)
                       Assert.Equal({"1.1.5", "", ""}, {s.txtMainSoftware.Text, s.txtFleckSoftware.Text, s.txtBatteryVotlage.Text})
                   End Sub)
    End Sub

    <Fact>
    Public Sub WakeProgressFillsOverALongWait()
        UI.Run(Sub()
                   Dim p As New winProgress
                   ' 200000 ms is the requested wait. The timer is ticked by hand 400 times
                   ' (200000 \ 500), one tick per 500 ms, instead of waiting 200 s.
                   Dim wait = p.StartProgressBar(200000, "Waking unit...")
                   Dim tick = GetType(winProgress).GetMethod("timTick_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   For i = 1 To 200000 \ 500    ' the ticks of 200 s
                       ' The window may dispose itself once the bar is full, and ticking a
                       ' disposed form would fail.
                       If p.IsDisposed Then Exit For
                       tick.Invoke(p, {Nothing, EventArgs.Empty})
                   Next
                   ' The task from StartProgressBar completes when the wait ends.
                   Assert.True(UI.WaitFor(Function() wait.IsCompleted, 2000))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetSecurityKeySendsItToTheGatewayThenTheServer()
        WithWindow(Sub(s)
                       ReadAll(s)
                       ' count 3 waits for the confirmation, the key input and the result message,
                       ' in that order.
                       Dim said = Answer(Sub() s.cmdSetSecurityKey.PerformClick(), "0123ABCDEF", 3)
                       Assert.Equal(3, said.Count)
                       Assert.StartsWith(Confirm, said(0))
                       Assert.Equal("[Security Key]", said(1))
                       Assert.StartsWith("SUCCESS!", said(2))
                       Assert.Contains("Security key changed in the unit and on the remote server.", said(2))
                       Assert.Equal("0123ABCDEF", Ask("ATKEY?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SetSecurityKeyRefusesAKeyOfTheWrongFormat()
        WithWindow(Sub(s)
                       ReadAll(s)
                       ' G is not a hex digit. The next two keys are 7 and 17 characters long, one
                       ' either side of the 8-to-16 range.
                       Dim said = Answer(Sub() s.cmdSetSecurityKey.PerformClick(), "0123ABCG", 3)
                       Assert.Equal("The security key must be a hexadecimal string." & vbCrLf & "Please try again.", said.Last())
                       said = Answer(Sub() s.cmdSetSecurityKey.PerformClick(), "0123ABC", 3)
                       Assert.StartsWith("The security key must be between 8 and 16 characters long.", said.Last())
                       said = Answer(Sub() s.cmdSetSecurityKey.PerformClick(), "0123456789ABCDEF0", 3)
                       Assert.StartsWith("The security key must be between 8 and 16 characters long.", said.Last())
                       ' None of the refused keys reached the unit.
                       Assert.Equal("", Ask("ATKEY?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SetSecurityKeyReportsAServerThatRefuses()
        WithWindow(Sub(s)
                       ReadAll(s)
                       ' The server stand-in refuses (404) an address that is not its key_set.
                       My.MySettings.Default.GatewayKeySetUrl = Server & "/api/gateway/no_key_set/"
                       Dim said = Answer(Sub() s.cmdSetSecurityKey.PerformClick(), "89abcdef", 3)
                       Assert.Equal(3, said.Count)
                       ' The failure message carries the exception text, including the HTTP
                       ' status.
                       Assert.StartsWith("Failed to change security key on remote server: Exception: GET failed:", said(2))
                       Assert.Contains("404", said(2))
                       ' The unit keeps the new key, as the message says.
                       Assert.Equal("89abcdef", Ask("ATKEY?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TestRemoteConnectionSucceedsAfterTheHeartbeat()
        WithWindow(Sub(s)
                       ReadAll(s)
                       Assert.True(s.cmdTestRemoteConnection.Enabled)
                       ' Only the result message is expected; no input window opens, so the
                       ' default entry is never used.
                       Dim said = Answer(Sub() s.cmdTestRemoteConnection.PerformClick(), , 1)
                       Assert.Equal({"SUCCESS!" & vbCrLf & vbCrLf & "The remote data connection is working"}, said)
                       ' Read All is enabled again afterwards, so the window is usable once the
                       ' test ends.
                       Assert.True(s.cmdReadAll.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SatelliteButtonTogglesTheModule()
        WithWindow(Sub(s)
                       ReadAll(s)
                       ' Each click flips ATSATEN on the unit and the button text together.
                       s.cmdSatelliteEnable.PerformClick()
                       Assert.Equal("Satellite Enabled", s.cmdSatelliteEnable.Text)
                       Assert.Equal("1", Ask("ATSATEN?"))
                       s.cmdSatelliteEnable.PerformClick()
                       Assert.Equal("Satellite Disabled", s.cmdSatelliteEnable.Text)
                       Assert.Equal("0", Ask("ATSATEN?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SleepSendsTheGatewayToSleep()
        WithWindow(Sub(s)
                       ReadAll(s)
                       Assert.True(s.cmdSleep.Enabled)
                       s.cmdSleep.PerformClick()
                       ' The flags are already set when PerformClick returns, so Sleep waits for
                       ' its reply inside the click.
                       Assert.True(AT_response_received)
                       Assert.False(AT_timed_out)
                       Assert.Equal("OK", LastATResponse)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RtcMenuSetsTheClockToUtc()
        WithWindow(Sub(s)
                       ' Two hours off makes the read report the clock as Incorrect.
                       Ask("ATRTC=" & (UnixNow() - 7200))
                       ReadAll(s)
                       Assert.Equal("Incorrect", s.txtRTCC.Text)
                       ' The RTC box carries its own menu, and a right click must open it.
                       Assert.Same(s.ContextMenuStrip_RTCC, s.txtRTCC.ContextMenuStrip)
                       Assert.True(UI.RightClickOpensItsMenu(s.txtRTCC))
                       s.SetToUTCToolStripMenuItem.PerformClick()
                       Assert.Equal("Correct", s.txtRTCC.Text)
                       ' The clock set must be within 5 s of now, allowing for the round trip.
                       Assert.InRange(CLng(Ask("ATRTC?")), UnixNow() - 5, UnixNow() + 5)
                       ' The tooltip shows the date in UTC; only the day is compared.
                       Assert.StartsWith("RTCC Date: " & Date.UtcNow.ToString("yyyy-MM-dd"), s.ToolTip1.GetToolTip(s.txtRTCC))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SerialEditSetsAnUnsetSerialInDevMode()
        WithWindow(Sub(s)
                       ' Calls the box's protected OnMouseDoubleClick by reflection to raise its
                       ' double-click handler.
                       Dim doubleClick As Action = Sub() GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                           .Invoke(s.txtSerial, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
                       ReadAll(s)
                       ' A serial already set is not offered for editing.
                       Assert.Empty(Answer(doubleClick))
                       ' Sets the serial that the window then shows as 00000000 and offers for
                       ' editing.
                       Ask("ATSERIAL=0x00000000")
                       ReadAll(s)
                       Assert.Equal("00000000", s.txtSerial.Text)
                       ' XYZ is refused with a message and nothing is written.
                       Assert.Equal({"[Serial]", "Invalid Serial Number"}, Answer(doubleClick, "XYZ", 2))
                       Assert.Equal("0x00000000", Ask("ATSERIAL?"))
                       ' A valid 0x-prefixed serial is written to the unit and shown without the
                       ' prefix.
                       Assert.Equal({"[Serial]"}, Answer(doubleClick, "0x0001E241", 1))
                       Assert.Equal("0001E241", s.txtSerial.Text)
                       Assert.Equal("0x0001E241", Ask("ATSERIAL?"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ApnMenuFillsTheApn()
        WithWindow(Sub(s)
                       ReadAll(s)
                       Assert.Same(s.ContextMenuStrip_APN, s.txtCellularAPNName.ContextMenuStrip)
                       Assert.True(UI.RightClickOpensItsMenu(s.txtCellularAPNName))
                       Dim items = s.ContextMenuStrip_APN.Items.Cast(Of ToolStripItem)
                       Assert.Equal({"1NCE", "Vodafone UK", "Vodafone", "POD"}, items.Select(Function(i) i.Text))
                       Dim apns As New List(Of String)
                       ' Each click overwrites the APN box, so the list records what each item
                       ' fills in; the last one, data641003, is left in place.
                       For Each item In items
                           item.PerformClick()
                           apns.Add(s.txtCellularAPNName.Text)
                       Next
                       Assert.Equal({"iot.1nce.net", "web.vodafone.co.uk", "internet.vodafone.com", "data641003"}, apns)
                       ' Write All then sends the APN left in the box.
                       s.cmdWriteAll.PerformClick()
                       Settled(s)
                       Assert.Equal("data641003", Ask("ATAPN?"))
                   End Sub)
    End Sub
End Class
