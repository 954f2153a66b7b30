''' <summary>
''' The main window's jobs against the device stand-ins that tests/run.sh starts.
''' </summary>
Public Class AttachedDeviceTests

    ''' <summary>Asks the attached device for a setting through the program's own routine.</summary>
    Private Shared Function Ask(query As String) As String
        ' Setter queries such as ATHWID= and ATF= also go through here and their return is
        ' ignored. Whatever they change on the device carries into later tests unless the test
        ' puts it back.
        Return AttachedDevice_Command(query)
    End Function

    ''' <summary>
    ''' Used where the test needs the window and not the probe's messages. The list UI.Attach
    ''' returns is dropped, so a test that must see a refused probe calls UI.Attach directly.
    ''' ClosePortAndRefreshPorts reads the same name from the environment as the port name.
    ''' </summary>
    Private Shared Function ConfigTool() As winMain
        Dim w As winMain = Nothing
        ' w is passed by reference and filled by UI.Attach; if it were not, w would still be
        ' Nothing when returned.
        UI.Attach("DEVICE_CONFIG_TOOL", w)
        Return w
    End Function

    <Fact>
    Public Sub ProbeIdentifiesTheConfigTool()
        UI.Run(Sub()
                   Dim w As winMain = Nothing
                   ' An empty list means the probe raised no dialog. The probe also fills
                   ' AttachedDevice.Frequency and HopsTTL, which are checked below.
                   Assert.Empty(UI.Attach("DEVICE_CONFIG_TOOL", w))
                   Assert.Equal("Config Tool Connected", w.lblConfigToolStatus.Text)
                   Assert.True(w.ConnectUnitToolStripMenuItem.Enabled)
                   ' The frequency is kept in Hz as text: 869450000 is 869.450 MHz, the value
                   ' other tests restore with ATF=869450000.
                   Assert.Equal("869450000", AttachedDevice.Frequency)
                   Assert.Equal("3", AttachedDevice.HopsTTL)
                   Assert.Equal("2", Ask("ATPKTMODE?"))
                   ' The attached-device settings item belongs to the gateway, so for the config
                   ' tool it is not available.
                   Assert.False(w.AttachedDeviceSettingsToolStripMenuItem.Available)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProbeIdentifiesTheDataGateway()
        UI.Run(Sub()
                   Dim w As winMain = Nothing
                   Assert.Empty(UI.Attach("DEVICE_GATEWAY", w))
                   Assert.Equal("Data-Gateway Connected", w.lblConfigToolStatus.Text)
                   ' For the gateway the same menu item is made available and relabelled, which is
                   ' how GatewayTests opens its window.
                   Assert.True(w.AttachedDeviceSettingsToolStripMenuItem.Available)
                   Assert.Equal("Data-Gateway Settings...", w.AttachedDeviceSettingsToolStripMenuItem.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProbeRefusesUnknownHardware()
        UI.Run(Sub()
                   ConfigTool()
                   ' Overwrites the hardware ID so the next probe sees an unknown one. The Finally
                   ' sends ATHWID= with no value even when an assertion fails, so later tests do
                   ' not probe this ID.
                   Ask("ATHWID=99-9999-999")
                   Try
                       Dim w As winMain = Nothing
                       Assert.Equal({"The hardware is not compatible with this GUI"}, UI.Attach("DEVICE_CONFIG_TOOL", w))
                       ' A refused probe leaves the status label blank instead of naming a device.
                       Assert.Equal("", w.lblConfigToolStatus.Text)
                   Finally
                       Ask("ATHWID=")
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosePortAndRefreshPorts()
        UI.Run(Sub()
                   Dim w = ConfigTool()
                   ' Both menu paths are exercised: closing shows the closed status, and
                   ' refreshing reopens the same port.
                   w.ClosePortToolStripMenuItem.PerformClick()
                   Assert.False(w.SerialPort1.IsOpen)
                   Assert.Equal("Serial Port Closed", w.lblSerialStatus.Text)
                   w.RefreshPortsToolStripMenuItem.PerformClick()
                   Assert.True(w.SerialPort1.IsOpen)
                   ' The status reads port name, then 230400 baud, 8 data bits, no parity. Only
                   ' that prefix is compared, so the stop-bit part can vary.
                   Assert.StartsWith(Environment.GetEnvironmentVariable("DEVICE_CONFIG_TOOL") & " 230400,8,N,", w.lblSerialStatus.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ScanChannelFillsTheGridAndItsMenuWorks()
        UI.Run(Sub()
                   Dim w = ConfigTool()
                   ' Clearing first makes the row count exact: three units answer the scan.
                   w.ClearTableToolStripMenuItem.PerformClick()
                   w.ScanChannelToolStripMenuItem.PerformClick()
                   ' Rows and their cells fill in as replies arrive. The wait therefore needs both
                   ' three rows and a State value on every row before any cell is read.
                   Assert.True(UI.WaitFor(Function() w.dataGridView.Rows.Count = 3 AndAlso w.dataGridView.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Cells(w.colState.Index).Value IsNot Nothing)))
                   ' 3339417 is the unit the other tests also expect; ConnectUnit resolves code
                   ' 4d5e6f to it.
                   Dim row = w.dataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(w.colID.Index).Value) = "3339417")
                   Assert.Equal("MiniDataSlave", row.Cells(w.colType.Index).Value)
                   Assert.Contains(CStr(row.Cells(w.colState.Index).Value), {"Sleeping", "Awake"})
                   Assert.True(isNumber(CStr(row.Cells(w.colSignal.Index).Value)))
                   Assert.True(isNumber(CStr(row.Cells(w.colSupply.Index).Value)))

                   ' A right click on the row, then a click on each item of the grid's menu.
                   Dim nonPublic = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                   ' The grid's protected OnCellMouseDown is invoked by reflection to act as a
                   ' right click at (5,5) in column 0 of that row. Afterwards the grid's
                   ' ContextMenuStrip is ContextMenuStrip_Grid.
                   GetType(DataGridView).GetMethod("OnCellMouseDown", nonPublic).Invoke(w.dataGridView, {New DataGridViewCellMouseEventArgs(0, row.Index, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
                   Assert.Same(w.ContextMenuStrip_Grid, w.dataGridView.ContextMenuStrip)
                   ' choose raises ItemClicked through the protected OnItemClicked, the same event
                   ' a real click fires, so each handler acts on the row clicked above.
                   Dim choose = Sub(item As ToolStripItem) GetType(ToolStrip).GetMethod("OnItemClicked", nonPublic).Invoke(w.ContextMenuStrip_Grid, {New ToolStripItemClickedEventArgs(item)})
                   choose(w.CopySerialToolStripMenuItem)
                   ' The clipboard text may not be there at once, so this polls for up to 2000 ms.
                   Assert.True(UI.WaitFor(Function() Clipboard.GetText() = "3339417", 2000))
                   choose(w.IdentifyToolStripMenuItem)
                   ' Identify is checked by the exact command text kept in LastATcommand. The test
                   ' expects WaitForACKResponse to return 1 for the acknowledgement.
                   Assert.Equal("ATRLM=0521", LastATcommand)
                   Assert.Equal(1, WaitForACKResponse())
                   ' The date cell is emptied so that only the ping's reply can refill it.
                   row.Cells(w.colDateTime.Index).Value = Nothing
                   choose(w.PingUnitToolStripMenuItem)
                   Assert.True(UI.WaitFor(Function() row.Cells(w.colDateTime.Index).Value IsNot Nothing))
                   choose(w.ClearFromListToolStripMenuItem)
                   ' Clear From List removes that row only; the other units stay.
                   Assert.DoesNotContain(w.dataGridView.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(w.colID.Index).Value) = "3339417")
               End Sub)
    End Sub

    <Fact>
    Public Sub ConnectUnitOpensThePanelForTheUnitWithThatCode()
        UI.Run(Sub()
                   Dim w = ConfigTool()
                   ' A panel left open by an earlier test would satisfy the wait at once, so it is
                   ' closed first.
                   If isFormLoaded(My.MyProject.Forms.winAdvancedPanel) Then My.MyProject.Forms.winAdvancedPanel.Close()
                   Dim search = My.MyProject.Forms.winUnitSearch
                   search.Show()
                   ' A six-hex-digit code. The search resolves it to unit 3339417 and opens the
                   ' panel with GlobalConfigDestination set to that serial.
                   search.txtCode.Text = "4d5e6f"
                   search.cmdSearch.PerformClick()
                   Assert.True(UI.WaitFor(Function() isFormLoaded(My.MyProject.Forms.winAdvancedPanel) AndAlso GlobalConfigDestination = "3339417"))
                   Assert.True(My.MyProject.Forms.winAdvancedPanel.Visible)
                   Assert.Equal("Awake", My.MyProject.Forms.winAdvancedPanel.lblNodeState.Text)
                   My.MyProject.Forms.winAdvancedPanel.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ConnectUnitRefusesABadCodeAndReportsAnUnknownOne()
        UI.Run(Sub()
                   ConfigTool()
                   Dim search = My.MyProject.Forms.winUnitSearch
                   search.Show()
                   search.txtCode.Text = "12345"
                   ' Five characters are refused before anything is sent, with the format message
                   ' as the only dialog.
                   Assert.Equal({"The code is not formatted correctly"}, UI.AnswerDialogs(Sub() search.cmdSearch.PerformClick(), Nothing))
                   search.txtCode.Text = "ABCDEF"
                   ' ABCDEF passes the format check and is sent. The search button is re-enabled
                   ' only when the reply wait ends, so waiting up to 12 s for it keeps the
                   ' no-response message inside AnswerDialogs.
                   Dim said = UI.AnswerDialogs(Sub()
                                                   search.cmdSearch.PerformClick()
                                                   UI.WaitFor(Function() search.cmdSearch.Enabled, 12000)
                                               End Sub, Nothing)
                   Assert.Equal({"The remote unit did not respond"}, said)
                   ' With no response, no panel is opened.
                   Assert.False(isFormLoaded(My.MyProject.Forms.winAdvancedPanel))
                   search.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CodeEntryOpensThePanelOnlyForAnAwakeOrLongCycleUnit()
        UI.Run(Sub()
                   ' No device is attached: GetListenBeforeRadioOff is handed a reply directly.
                   UI.MainWindow()
                   For Each mode In {RXMODE_t.OFF, RXMODE_t.CYCLING, RXMODE_t.NORMAL, RXMODE_t.LONG_CYCLE}
                       ' Reset on each pass so every mode starts from the same pending code entry
                       ' and no earlier search.
                       GlobalUnitSearch = ""
                       GlobalCodeEntry = "7A8B9C"
                       ' The unit's receive mode goes in the third byte; the other bytes stay
                       ' fixed across passes.
                       GetListenBeforeRadioOff("3340051", {5, 15, CByte(mode), 0, 0, 1, 44})
                       Dim opened = isFormLoaded(My.MyProject.Forms.winAdvancedPanel)
                       ' Only NORMAL and LONG_CYCLE open the panel; OFF and CYCLING leave it
                       ' closed.
                       Assert.Equal(mode = RXMODE_t.NORMAL Or mode = RXMODE_t.LONG_CYCLE, opened)
                       ' Closing it lets the next pass's isFormLoaded see only that pass's result.
                       If opened Then My.MyProject.Forms.winAdvancedPanel.Close()
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AttachedDeviceInfoRefreshesAndResetsDefaults()
        UI.Run(Sub()
                   ConfigTool()
                   Dim info = My.MyProject.Forms.winConfigToolInfo
                   info.Show()
                   info.cmdRefresh.PerformClick()
                   Assert.Equal("Config Tool", info.txtType.Text)
                   Assert.Equal("2.1.3", info.txtSoftware.Text)
                   ' Contains, not Equal: the box holds 869.45 with other formatting around it.
                   Assert.Contains("869.45", info.txtFrequency.Text)

                   ' Moves the frequency off its default so the factory reset has something to
                   ' undo.
                   Ask("ATF=869600000")
                   ' said collects the text of each dialog the reset shows, including its
                   ' confirmation.
                   Dim said = UI.AnswerDialogs(Sub() info.cmdReset.PerformClick(), Nothing)
                   Assert.Contains("This will perform a factory reset of the config tool." & vbCrLf & vbCrLf & "Would you like to continue?", said)
                   ' After the reset, both the frequency and the hardware ID are back at their
                   ' defaults.
                   Assert.Equal("869450000", Ask("ATF?"))
                   Assert.Equal("05-1004-001", Ask("ATHWID?"))
                   info.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AttachedDeviceFrequencyReadsAndSets()
        UI.Run(Sub()
                   ConfigTool()
                   Dim freq = My.MyProject.Forms.winConfigToolFrequency
                   freq.Show()
                   ' The window reads 869450000 Hz from the device and shows it in MHz with three
                   ' decimals.
                   Assert.Equal("869.450 MHz", freq.txtCurrent.Text)
                   freq.cmbFrequency.Text = "869.525 MHz"
                   Assert.Equal({"Attached device frequency changed successfully"}, UI.AnswerDialogs(Sub() freq.cmdSet.PerformClick(), Nothing))
                   Assert.Equal("869.525 MHz", freq.txtCurrent.Text)
                   ' A choice that is not a frequency takes the error path.
                   freq.cmbFrequency.Text = "none"
                   Assert.Equal({"An error occured trying to set the frequency"}, UI.AnswerDialogs(Sub() freq.cmdSet.PerformClick(), Nothing))
                   ' Puts back the default frequency, since the set above succeeded.
                   Ask("ATF=869450000")
                   freq.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DebugMenuItemsSetTheAttachedDevice()
        UI.Run(Sub()
                   Dim w = ConfigTool()
                   ' UI.Pump(200) lets the click's command go out before the value is queried.
                   w.AllToolStripMenuItem.PerformClick() : UI.Pump(200)
                   Assert.Equal("255", Ask("ATVERB?"))
                   w.KbpsToolStripMenuItem.PerformClick() : UI.Pump(200)
                   Assert.Equal("100000", Ask("ATRADIOBAUD?"))
                   w.TransmitAt5mWToolStripMenuItem.PerformClick() : UI.Pump(200)
                   Assert.Equal("5", Ask("ATPL?"))
                   ' This item reports with a dialog, so it runs inside AnswerDialogs.
                   Assert.Equal({"Config tool frequency changed successfully"}, UI.AnswerDialogs(Sub() w.F869_500ToolStripMenuItem.PerformClick(), Nothing))
                   Assert.Equal("869500000", Ask("ATF?"))
                   ' Gives the device a config destination so CD255 has one to clear.
                   Ask("ATCD=3339332")
                   w.CD255ToolStripMenuItem.PerformClick() : UI.Pump(200)
                   ' CD255 leaves the program's GlobalConfigDestination empty.
                   Assert.Equal("", GlobalConfigDestination)
                   ' Waits on the reply flag instead of a fixed pump, and then reads the reply
                   ' text.
                   w.ANNOUNCEToolStripMenuItem.PerformClick() : UI.WaitFor(Function() AT_response_received)
                   Assert.Equal("OK", LastATResponse)

                   w.ManualCommandToolStripMenuItem.PerformClick()
                   ' The manual command is sent as typed; reading ATPL back shows 1, which
                   ' replaces the 5 set above.
                   My.MyProject.Forms.winSendCommand.txtCommand.Text = "ATPL=1"
                   My.MyProject.Forms.winSendCommand.cmdSend.PerformClick()
                   Assert.Equal("1", Ask("ATPL?"))
                   My.MyProject.Forms.winSendCommand.Close()

                   w.AdvancedPanelToolStripMenuItem.PerformClick()
                   Assert.True(My.MyProject.Forms.winAdvancedPanel.Visible)
                   My.MyProject.Forms.winAdvancedPanel.Close()
                   ' Puts the frequency back to 869450000, the value ProbeIdentifiesTheConfigTool
                   ' expects.
                   Ask("ATF=869450000")
               End Sub)
    End Sub

    <Fact>
    Public Sub GatewayHeartbeatItemsAskForTheQueue()
        UI.Run(Sub()
                   Dim w As winMain = Nothing
                   ' Attaches the gateway; the probe's message list is not checked here.
                   UI.Attach("DEVICE_GATEWAY", w)
                   w.GatewayHB1ToolStripMenuItem.PerformClick()
                   ' AT_response_received is set when a reply arrives, and LastATResponse holds
                   ' its text.
                   Assert.True(UI.WaitFor(Function() AT_response_received))
                   Assert.Equal("OK", LastATResponse)
                   w.SLEEPToolStripMenuItem.PerformClick()
                   Assert.True(UI.WaitFor(Function() AT_response_received))
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewLogShowsWhatWasSentAndReceived()
        UI.Run(Sub()
                   Dim w = ConfigTool()
                   ' Dev mode is entered first, because the log items only become available in it.
                   UI.AnswerDialogs(Sub() w.EnterCodeToolStripMenuItem.PerformClick(), UI.Enter("dev524"))
                   w.ViewLogToolStripMenuItem.PerformClick()
                   ' Sent after the log opens, so the log must append new traffic: the query and
                   ' its reply, each ending in CRLF.
                   Ask("ATSOFT?")
                   Assert.Contains("ATSOFT?" & vbCrLf & "2.1.3" & vbCrLf, My.MyProject.Forms.winLog.txt.Text)
                   Assert.True(IsFormOpen("winLog"))
                   ' IsFormOpen finds open forms by name; this flow must not have opened
                   ' winUnitSearch.
                   Assert.False(IsFormOpen("winUnitSearch"))
                   w.ClearLogToolStripMenuItem.PerformClick()
                   Assert.Equal("", My.MyProject.Forms.winLog.txt.Text)
                   My.MyProject.Forms.winLog.Close()
                   ' Entering the code turned on both modes, so both are turned off by hand for
                   ' later tests.
                   GlobalAdminMode = False
                   GlobalDevMode = False
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveTextFileReplacesALongerFile()
        Dim file = IO.Path.GetTempFileName()
        ' A shorter text written over a longer one must leave no tail of the old text.
        Assert.True(SaveTextFile("a much longer old log text", file))
        Assert.True(SaveTextFile("new log", file))
        Assert.Equal("new log", IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub RepliesSetTheFlagsTheWaitsReadOn()
        UI.Run(Sub()
                   ConfigTool()
                   ' An unknown query sets AT_error as well as AT_response_received, so waits on
                   ' the reply also end on an error.
                   Ask("ATNOSUCH?")
                   Assert.True(AT_error)
                   Assert.True(AT_response_received)

                   ' With the destination cleared, the remote command gets no expected response
                   ' within 800 ms, so the flag stays False.
                   ConfigDestinationSet("")
                   Cmd(New Byte() {5, &H24}, "RM:")
                   WaitForExpectedRemoteResponse(800)
                   Assert.False(ExpectedRemoteResponse_Received)

                   ' With a destination set, the same command Identify sends is acknowledged.
                   ConfigDestinationSet("3339332")
                   Cmd("ATRLM=0521")
                   Assert.Equal(1, WaitForACKResponse())
               End Sub)
    End Sub
End Class
