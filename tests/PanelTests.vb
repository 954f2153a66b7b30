''' <summary>
''' The remote-unit panel's jobs through its buttons against the device stand-in's unit 3339332,
''' then the table rules and the decoding of the unit's replies.
''' </summary>
Public Class PanelTests
    Private Const Unit As String = "3339332"
    ''' <summary>
    ''' The winMain instance last attached through UI.Attach. Panel compares it with the current
    ''' default instance so that it re-attaches only when that instance has been replaced or its
    ''' serial port has closed.
    ''' </summary>
    Private Shared Attached As winMain

    ''' <summary>The panel, connected as a user does (Connect Unit..., access code) unless still so.</summary>
    Private Shared Function Panel() As winAdvancedPanel
        Dim w = My.MyProject.Forms.winMain
        Dim fresh = w IsNot Attached OrElse Not w.SerialPort1.IsOpen
        If fresh Then UI.Attach("DEVICE_CONFIG_TOOL", w) : Attached = w
        ' Reconnects through the menu if any of these holds: the main window was just attached,
        ' the panel is hidden, the panel talks to another unit, or the awake counter is under 100.
        ' AwakeCounterCountsDownAndStops, for example, leaves the counter at 3, so the next test
        ' connects afresh.
        If fresh OrElse Not My.MyProject.Forms.winAdvancedPanel.Visible OrElse GlobalConfigDestination <> Unit OrElse GlobalConfigDestinationAwakeCounter < 100 Then
            ' Passing Nothing as the answer means only message boxes are answered; the search
            ' window is driven directly below.
            UI.AnswerDialogs(Sub()
                w.ConnectUnitToolStripMenuItem.PerformClick()
                Dim s = My.MyProject.Forms.winUnitSearch
                ' An empty serial field leaves the search to the access code alone.
                s.txtSerial.Text = ""
                s.txtCode.Text = "1A2B3C"
                s.cmdSearch.PerformClick()
                ' Waits up to 8 s until three things hold: the panel is shown, its destination is
                ' this unit, and no AT command is still recorded as pending. Fails the test
                ' otherwise.
                Assert.True(UI.WaitFor(Function() My.MyProject.Forms.winAdvancedPanel.Visible AndAlso GlobalConfigDestination = Unit AndAlso LastATcommand = "", 8000))
                ' Lets any messages still queued after the connection settle before the caller
                ' starts clicking.
                UI.Pump(200)
            End Sub, Nothing)
        End If
        Return My.MyProject.Forms.winAdvancedPanel
    End Function

    ''' <summary>Clicks a button, answering the message boxes it shows, whose texts are returned.</summary>
    Private Shared Function Click(b As Button, Optional after As Func(Of Boolean) = Nothing) As List(Of String)
        ' A button on an unselected tab page is not visible. PerformClick does nothing for a
        ' button that cannot be selected, so its page is brought forward first.
        OnTab(b)
        Return UI.AnswerDialogs(Sub()
            b.PerformClick()
            ' The wait happens inside the answered action, so message boxes that appear while the
            ' job runs are still answered and their texts collected.
            If after IsNot Nothing Then Assert.True(UI.WaitFor(after, 8000))
        End Sub, Nothing)
    End Function

    ''' <summary>Brings up the tab page holding the control, as a user does before using it.</summary>
    Private Shared Sub OnTab(c As Control)
        Dim t = c
        ' Walks up the parents until it reaches a TabPage. If none is found, t ends as Nothing and
        ' no tab is changed.
        Do Until t Is Nothing OrElse TypeOf t Is TabPage : t = t.Parent : Loop
        ' A TabPage's parent is taken to be its TabControl, and selecting the page is what brings
        ' it forward.
        If t IsNot Nothing Then CType(t.Parent, TabControl).SelectedTab = CType(t, TabPage)
    End Sub

    ''' <summary>Sends a request to the unit with the program's Cmd and waits for its RM: reply.</summary>
    Private Shared Sub Send(ParamArray payload() As Byte)
        ' "RM:" is the reply prefix Cmd is told to expect, which the two lines below wait for and
        ' check.
        Cmd(payload, "RM:")
        WaitForExpectedRemoteResponse()
        Assert.True(ExpectedRemoteResponse_Received)
    End Sub

    ''' <summary>
    ''' Builds a byte message from mixed parts, such as Bytes(5, "ab") giving {5, 97, 98}.
    ''' </summary>
    Private Shared Function Bytes(ParamArray parts() As Object) As Byte()
        ' Strings become their ASCII bytes; every other part goes through CByte, so a number
        ' outside 0 to 255 throws an OverflowException instead of wrapping.
        Return parts.SelectMany(Function(x) If(TypeOf x Is String, Text.Encoding.ASCII.GetBytes(CStr(x)), {CByte(x)})).ToArray
    End Function

    Private Shared Function Cells(g As DataGridView, row As Integer) As String()
        ' Each cell's value as a string, in column order, so a whole row can be compared with one
        ' array.
        Return g.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray
    End Function

    Private Shared Function Shown() As winAdvancedPanel
        ' Shows the panel without connecting. Used by the tests that feed replies straight into
        ' the decoders or only check the grids.
        My.MyProject.Forms.winAdvancedPanel.Show()
        Return My.MyProject.Forms.winAdvancedPanel
    End Function

    Private Shared Function Popup(title As String) As winMsgBox
        ' Returns the first open winMsgBox with that title, or Nothing. Tests use this as the wait
        ' condition for jobs that end in a non-modal box.
        Return Application.OpenForms.OfType(Of winMsgBox).FirstOrDefault(Function(m) m.Text = title)
    End Function

    '---- Jobs ----

    <Fact>
    Public Sub AwakeCounterCountsDownAndStops()
        UI.Run(Sub()
            Dim p = Panel()
            ' Starts the count at 3 so that the timer runs out within the test's waits.
            GlobalConfigDestinationAwakeCounter = 3
            p.timAwakeCounter.Enabled = True
            ' One tick takes 3 down to 2 on the label. The next wait then checks that the timer
            ' switches itself off and blanks the label at the end.
            Assert.True(UI.WaitFor(Function() p.lblAwakeCounter.Text = "2", 1500))
            Assert.True(UI.WaitFor(Function() Not p.timAwakeCounter.Enabled, 3000))
            Assert.Equal("", p.lblAwakeCounter.Text)
        End Sub)
    End Sub

    ''' <summary>
    ''' Starting a logger erase starts the erase timer, whose ticks move the progress window
    ''' forward.
    ''' </summary>
    <Fact>
    Public Sub EraseTimerTickShowsProgress()
        UI.Run(Sub()
            Dim p = Panel()
            ' Called under AnswerDialogs in case it shows message boxes, which would otherwise
            ' block this thread.
            UI.AnswerDialogs(Sub() DataLoggerErase_Started(), Nothing)
            Dim pr = My.MyProject.Forms.winProgress
            Assert.True(UI.WaitFor(Function() pr.Percentage > 0, 2000))
            ' Stops the timer and closes the progress window so neither carries over into later
            ' tests on the same UI thread.
            p.timDataloggerEraseTimer.Enabled = False
            pr.FinishNow()
        End Sub)
    End Sub

    ''' <summary>
    ''' Closing the panel clears the destination and returns the attached device to the answer
    ''' checked below.
    ''' </summary>
    <Fact>
    Public Sub ClosingThePanelDisconnects()
        UI.Run(Sub()
            Panel().Close()
            ' Gives the close handler's serial traffic time to finish before the state is read.
            UI.Pump(300)
            Assert.Equal("", GlobalConfigDestination)
            ' The attached device itself is asked for its destination, so this checks what was
            ' sent to it, not just what the program records.
            Assert.Equal("255", AttachedDevice_Command("ATCD?"))
            Assert.False(My.MyProject.Forms.winAdvancedPanel.Visible)
        End Sub)
    End Sub

    ''' <summary>
    ''' A ping reply's version field is shown as a dotted version, or as a build number when its top
    ''' bit is set.
    ''' </summary>
    <Fact>
    Public Sub PingShowsTheUnitsSoftware()
        UI.Run(Sub()
            Dim p = Panel()
            ' Cleared first so the assertion proves the ping reply filled the field.
            p.txtSoftwareVersion.Text = ""
            Assert.Empty(Click(p.cmdPing))
            Assert.Equal("2.1.3", p.txtSoftwareVersion.Text)
            ' a version field with the top bit set is a build number
            Assert.True(RPING("RPING:3339332,-68,-71,3.61,0,0,0,0x80000123,0,0"))
            ' 0x80000123 has its top bit set, and its low part 0x123 is 291.
            Assert.Equal("build 291", p.txtSoftwareVersion.Text)
        End Sub)
    End Sub

    ''' <summary>
    ''' Keep-awake sends the chosen period and restarts the panel's countdown from it.
    ''' </summary>
    <Fact>
    Public Sub KeepAwakeRestartsTheCounter()
        UI.Run(Sub()
            Dim p = Panel()
            p.nudKeepAwakeSeconds.Value = 700
            Assert.Empty(Click(p.cmdKeepAwake))
            ' Allows up to 10 s of countdown ticks between the reply and this check.
            Assert.InRange(CInt(p.lblAwakeCounter.Text), 690, 700)
            Assert.Equal("Awake", p.lblNodeState.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub ReadFrequencyShowsTheUnitsFrequency()
        UI.Run(Sub()
            Dim p = Panel()
            ' Sets the unit's frequency directly so the read below has a known value to show:
            ' 869600000 Hz shows as "869.600 MHz", with three decimals.
            Assert.True(Remote_SetFrequency(869600000UI))
            p.txtF.Text = ""
            Assert.Empty(Click(p.cmdReadFrequency))
            Assert.Equal("869.600 MHz", p.txtF.Text)
            ' The raw figure in Hz goes to a separate field.
            Assert.Equal("869600000", p.txtRadioFrequency.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub SetFrequencySetsTheUnitsFrequency()
        UI.Run(Sub()
            Dim p = Panel()
            p.cmbFrequency.Text = "869.575 MHz"
            ' The confirmation repeats the frequency as typed in the box.
            Assert.Equal({"The unit's frequency was set to 869.575 MHz"}, Click(p.cmdSetFrequency))
            p.txtF.Text = ""
            ' Reading back confirms the unit was really changed, not only the message.
            Click(p.cmdReadFrequency)
            Assert.Equal("869.575 MHz", p.txtF.Text)
            ' A lower-case unit and fewer decimals are accepted too; the message echoes the text
            ' exactly as entered.
            p.cmbFrequency.Text = "869.5 mhz"
            Assert.Equal({"The unit's frequency was set to 869.5 mhz"}, Click(p.cmdSetFrequency))
            ' the unit NAKs a frequency outside its bands
            p.cmbFrequency.Text = "100.000 MHz"
            Assert.Equal({"The unit's frequency could not be set"}, Click(p.cmdSetFrequency))
        End Sub)
    End Sub

    ''' <summary>
    ''' One button sets frequency, data rate and power together, and refuses when either of the
    ''' first two is blank.
    ''' </summary>
    <Fact>
    Public Sub SetFrequencyDataRateAndPower()
        UI.Run(Sub()
            Dim p = Panel()
            p.cmbFrequency.Text = "869.425 MHz"
            p.cmbRADIOBAUD.Text = "2400"
            p.cmbPower.Text = "100 mW"
            Assert.Equal({"The unit's frequency, data rate and power were set"}, Click(p.cmdSetFBP))
            p.cmbRADIOBAUD.Text = ""
            ' With no data rate chosen, only a prompt is shown and nothing is sent.
            Assert.Equal({"Choose a frequency and a data rate"}, Click(p.cmdSetFBP))
            p.cmbFrequency.Text = "100.000 MHz"
            p.cmbRADIOBAUD.Text = "2400"
            Assert.Equal({"The unit's frequency, data rate and power could not be set"}, Click(p.cmdSetFBP))
            p.txtF.Text = ""
            ' The unit still reports 869.425 MHz, so neither the refused nor the NAKed request
            ' changed it.
            Click(p.cmdReadFrequency)
            Assert.Equal("869.425 MHz", p.txtF.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub ReadSettingsFillsThePanel()
        UI.Run(Sub()
            Dim p = Panel()
            ' Blanks every field the read should fill, so each assertion below proves a fresh
            ' value.
            For Each t In {p.txtUnitName, p.txtUnitName2, p.txtRRI2, p.txtSupplyIdleTime, p.txtProps, p.txtRDL_entries} : t.Text = "" : Next
            p.lblSerialNumber.Text = ""
            ' Brings up the page holding the logger fields before the read, as a user would.
            OnTab(p.txtProps)
            ' Shown beforehand so the assertion at the end proves that a good logger config reply
            ' hides it.
            p.lblDataLoggerConfigNakMsg.Visible = True
            Assert.Empty(Click(p.cmdReadSettings))
            Assert.Equal({"Borehole 1", "Borehole 1", "001001", "900", "500"},
                         {p.txtUnitName.Text, p.txtUnitName2.Text, p.lblSerialNumber.Text, p.txtRRI2.Text, p.txtSupplyIdleTime.Text})
            Assert.True(IsNumeric(p.txtRDL_entries.Text))
            ' The unit's clock is shown as a UTC date; only the day is compared, so time spent in
            ' the read does not matter.
            Assert.StartsWith(Date.UtcNow.ToString("yyyy-MM-dd"), p.lblCurrentDateAndTime.Text)
            ' the logger config reply
            Assert.Equal("0", p.txtProps.Text)
            Assert.True(p.chkOverwriteOldestData.Checked)
            Assert.False(p.lblDataLoggerConfigNakMsg.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub EraseRunsToCompletionAndEmptiesTheLogger()
        UI.Run(Sub()
            Dim p = Panel()
            p.lblDataLoggerConfigNakMsg.Visible = True    ' a success hides the NAK message
            ' The click waits until the NAK label is hidden, which is how the end of the erase
            ' shows on the panel.
            Dim said = Click(p.cmdLoggerErase, Function() Not p.lblDataLoggerConfigNakMsg.Visible)
            Assert.Equal({"The erase process can take upto 30 seconds"}, said)
            ' The erase timer has stopped by the time the erase completes.
            Assert.False(p.timDataloggerEraseTimer.Enabled)
            Click(p.cmdReadSettings)
            ' A fresh settings read finds no entries left in the logger.
            Assert.Equal("0", p.txtRDL_entries.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub DownloadKeepsTheRecordsInACsvFile()
        UI.Run(Sub()
            Dim p = Panel()
            ' Cleared so the download starts a new file and its end can be seen by this being
            ' empty again.
            DataLoggerDownload_File = ""
            Cmd(New Byte() {&H21, &HF}, "")          ' the unit logs a record
            ' Gives the unit a moment to store the record before the count is read.
            UI.Pump(1000)
            Click(p.cmdReadSettings)
            ' The entry count from the settings read is what the file must hold.
            Dim records = CInt(p.txtRDL_entries.Text)
            Assert.Empty(Click(p.cmdLoggerDownload, Function() Popup("Data Logger") IsNot Nothing))
            Dim m = Popup("Data Logger")
            ' The box's second line is taken as the saved file's path.
            Dim file = m.txtText.Lines(1)
            m.Close()
            Dim lines = IO.File.ReadAllLines(file)
            ' Deleted right away so test runs leave no files behind.
            IO.File.Delete(file)
            Assert.Equal("Record,Seconds,Milliseconds,DateTime,Readings", lines(0))
            Assert.Equal(records, lines.Length - 1)
            ' Record numbers in the first column run 0, 1, 2 and so on, one per line.
            Assert.Equal(Enumerable.Range(0, records).Select(Function(i) CStr(i)), lines.Skip(1).Select(Function(l) l.Split(","c)(0)))
            ' The download resets the file name when it finishes.
            Assert.Equal("", DataLoggerDownload_File)
        End Sub)
    End Sub

    <Fact>
    Public Sub SampleNowShowsTheSensorData()
        UI.Run(Sub()
            Dim p = Panel()
            ' The job ends with a non-modal "Sensor Data Received" box, so the click waits for it
            ' rather than for a message box.
            Assert.Empty(Click(p.cmdSampleNow, Function() Popup("Sensor Data Received") IsNot Nothing))
            Dim m = Popup("Sensor Data Received")
            Assert.StartsWith("External Voltage: 12.1V" & vbCrLf & "Data: ", m.txtText.Text)
            m.Close()
            ' The request flag is cleared once the reply has been shown.
            Assert.False(ManualSensorSampleRequested)
        End Sub)
    End Sub

    ''' <summary>
    ''' Two Modbus table entries, stored on the unit as raw requests by the tests that need a known
    ''' table. ModbusReadFillsTheGrid shows the grid row each one becomes.
    ''' </summary>
    Private Shared ReadOnly ModbusRows As Byte()() = {
        Bytes(&H21, 8, 0, 0, &H25, &H80, 1, 3, 1, 0, 0, 2, 5, 0, 5, "Level"),
        Bytes(&H21, 8, 0, 1, &H4B, 0, &H11, 4, 0, &H20, 0, 1, 0, 2, 4, "Pump")}

    <Fact>
    Public Sub ModbusReadFillsTheGrid()
        UI.Run(Sub()
            Dim p = Panel()
            For Each r In ModbusRows : Send(r) : Next
            ' Extra local rows prove that a read replaces the grid rather than adding to it.
            For i = 1 To 3 : Click(p.cmdModbusAddRow) : Next
            ' The read is complete once the grid holds exactly the two stored entries.
            Assert.Empty(Click(p.cmdModbusRead, Function() p.dataGridView_Modbus.Rows.Count = 2))
            ' Lets any late replies land before the cells are compared.
            UI.Pump(300)
            Dim g = p.dataGridView_Modbus
            Assert.Equal({"9600", "N", "0x01", "Read Holding Registers", "0x0100", "2", "FLOAT", "Level"}, Cells(g, 0))
            Assert.Equal({"19200", "O", "0x11", "Read Input Register", "0x0020", "1", "Ignore", "Pump"}, Cells(g, 1))
        End Sub)
    End Sub

    ''' <summary>
    ''' Writing the grid and reading it back must give the same rows.
    ''' </summary>
    <Fact>
    Public Sub ModbusWriteStoresTheTable()
        UI.Run(Sub()
            Dim p = Panel()
            Dim g = p.dataGridView_Modbus
            Click(p.cmdPing)    ' the software version decides the row layout
            ModbusGrid_Clear()
            ' Row 0 keeps the defaults and row 1 is edited, so both a default row and an edited
            ' row make the round trip.
            Click(p.cmdModbusAddRow) : Click(p.cmdModbusAddRow)
            g.Item(p.colModbusParity.Index, 1).Value = "E"
            g.Item(p.colModbusRegisterAddress.Index, 1).Value = "0x0010"
            g.Item(p.colModbusRegisterCount.Index, 1).Value = "1"
            g.Item(p.colModbusDataType.Index, 1).Value = "UINT16"
            g.Item(p.colModbusDescription.Index, 1).Value = "Flow"
            ' Captured before writing, so the comparison is against the grid as the user left it.
            Dim written = {Cells(g, 0), Cells(g, 1)}
            Assert.Equal({"The Modbus table was written to the unit"}, Click(p.cmdModbusWrite))
            Click(p.cmdModbusRead, Function() g.Rows.Count = 2)
            UI.Pump(300)
            Assert.Equal(written, {Cells(g, 0), Cells(g, 1)})
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusWriteRefusesAnInvalidTable()
        UI.Run(Sub()
            Dim p = Panel()
            ModbusGrid_Clear()
            ' With no rows, the write stops at this message.
            Assert.Equal({"The Modbus table is empty"}, Click(p.cmdModbusWrite))
            Click(p.cmdModbusAddRow)
            ' 57600 is not among the accepted rates, so validation names the baud field.
            p.dataGridView_Modbus.Item(p.colModbusBaud.Index, 0).Value = "57600"
            Assert.Equal({"Invalid Baud"}, Click(p.cmdModbusWrite))
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusAddSensorSendsEachPresetEntry()
        UI.Run(Sub()
            Dim p = Panel()
            ' A known first entry, which must survive after the sensor's entries are added behind
            ' it.
            Send(ModbusRows(0))
            Click(p.cmdModbusAddSensor)
            Dim a = My.MyProject.Forms.winModbusAdd
            UI.Pump(300)
            ' Choosing this preset and pressing Done sends its entries to the unit. Two more rows
            ' appear after the existing one.
            a.cmbPresetSensors.SelectedItem = "PT12 [Pressure,Temperature]"
            Click(a.cmdDone)
            a.Close()
            Click(p.cmdModbusRead, Function() p.dataGridView_Modbus.Rows.Count = 3)
            UI.Pump(300)
            Dim g = p.dataGridView_Modbus
            Assert.Equal("Level", Cells(g, 0)(7))
            ' The preset's first entry as read back, with defaults in the fields it does not set.
            Assert.Equal({"19200", "N", "0x02", "Read Holding Registers", "0x0000", "2", "FLOAT", ""}, Cells(g, 1))
            ' The preset's second entry differs at the register address.
            Assert.Equal("0x0002", Cells(g, 2)(4))
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusAddFieldsFollowTheFunctionCode()
        UI.Run(Sub()
            Dim p = Panel()
            Click(p.cmdModbusAddSensor)
            Dim a = My.MyProject.Forms.winModbusAdd
            UI.Pump(300)
            ' A write function disables the data type and shows a data field; a read function does
            ' the reverse.
            a.cmbFunctionCode.SelectedItem = "WRITE_HOLDING_REGISTER"
            Assert.False(a.cmbDataType.Enabled)
            Assert.True(a.txtData.Visible)
            a.cmbFunctionCode.SelectedItem = "READ_COILS"
            Assert.True(a.cmbDataType.Enabled)
            Assert.False(a.txtData.Visible)
            a.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusAddRowAndRemoveRow()
        UI.Run(Sub()
            Dim p = Panel()
            Dim g = p.dataGridView_Modbus
            ModbusGrid_Clear()
            Click(p.cmdModbusAddRow) : Click(p.cmdModbusAddRow)
            ' The values a new row starts with.
            Assert.Equal({"19200", "N", "0x01", "Read Holding Registers", "0x0000", "2", "FLOAT", ""}, Cells(g, 1))
            g.Item(p.colModbusDescription.Index, 1).Value = "kept"
            ' Remove Row acts on the current cell's row, so row 0 goes and the "kept" row moves up
            ' to 0.
            g.CurrentCell = g.Item(0, 0)
            Click(p.cmdModbusRemoveRow)
            Assert.Equal(1, g.Rows.Count)
            Assert.Equal("kept", Cells(g, 0)(7))
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusParameterCountComesFromTheUnit()
        UI.Run(Sub()
            Dim p = Panel()
            For Each r In ModbusRows : Send(r) : Next   ' one FLOAT row, one Ignore row
            p.lblModbusParameters.Text = ""
            ' The count shown is the unit's own answer, not a count of the grid's rows.
            Assert.Empty(Click(p.cmdModbusParameterCount))
            Assert.Equal("1", p.lblModbusParameters.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12ReadFillsTheGrid()
        UI.Run(Sub()
            Dim p = Panel()
            ' Two SDI-12 table entries stored raw on the unit; the grid rows below show what each
            ' becomes.
            Send(Bytes(&H21, 8, 1, 0, 4, &HB0, "0", 1, "M", 0, 0))
            Send(Bytes(&H21, 8, 1, 1, 4, &HB0, "0", 2, "D0", 6, 5, "Stage"))
            For i = 1 To 3 : Click(p.cmdSDI12AddRow) : Next
            Assert.Empty(Click(p.cmdSDI12Read, Function() p.dataGridView_SDI12.Rows.Count = 2))
            UI.Pump(300)
            ' An M command row carries no data mask and shows "NA".
            Assert.Equal({"1200", "0", "M", "NA", ""}, Cells(p.dataGridView_SDI12, 0))
            Assert.Equal({"1200", "0", "D0", "0x06", "Stage"}, Cells(p.dataGridView_SDI12, 1))
            p.lblSDI12Parameters.Text = ""
            Click(p.cmdSDI12ParameterCount)
            ' Both SDI-12 entries count as parameters.
            Assert.Equal("2", p.lblSDI12Parameters.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12WriteStoresTheTable()
        UI.Run(Sub()
            Dim p = Panel()
            Dim g = p.dataGridView_SDI12
            ' Ping first so the software version is known before the table is packed for writing.
            Click(p.cmdPing)
            SDI12Grid_Clear()
            Click(p.cmdSDI12AddRow) : Click(p.cmdSDI12AddRow)
            g.Item(p.colSDI12SensorAddress.Index, 1).Value = "3"
            g.Item(p.colSDI12Command.Index, 1).Value = "D1"
            g.Item(p.colSDI12DataMask.Index, 1).Value = "0x05"
            g.Item(p.colSDI12Description.Index, 1).Value = "Depth"
            Assert.Equal({"The SDI-12 table was written to the unit"}, Click(p.cmdSDI12Write))
            ' Cleared before the read so the rows compared come only from the unit.
            SDI12Grid_Clear()
            Click(p.cmdSDI12Read, Function() g.Rows.Count = 2)
            UI.Pump(300)
            Assert.Equal({"1200", "0", "M", "NA", ""}, Cells(g, 0))
            Assert.Equal({"1200", "3", "D1", "0x05", "Depth"}, Cells(g, 1))
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12MaskCellOpensTheMaskEditor()
        UI.Run(Sub()
            Dim p = Panel()
            Dim g = p.dataGridView_SDI12
            SDI12Grid_Clear()
            Click(p.cmdSDI12AddRow) : Click(p.cmdSDI12AddRow)
            g.Item(p.colSDI12DataMask.Index, 1).Value = "0x81"
            ' OnCellClick is protected, so it is called through reflection to act as a click on
            ' row 1's mask cell.
            GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(g, {New DataGridViewCellEventArgs(p.colSDI12DataMask.Index, 1)})
            Dim m = My.MyProject.Forms.winSDI12Add
            Assert.True(m.Visible)
            ' 0x81 is 0x80 + 0x01, which ticks boxes 8 and 1 only.
            Assert.True(m.chkMask1.Checked AndAlso m.chkMask8.Checked AndAlso Not m.chkMask2.Checked)
            m.chkMask1.Checked = False
            m.chkMask3.Checked = True
            m.cmdDone.PerformClick()
            ' Clearing box 1 and ticking box 3 leaves 0x80 + 0x04 = 0x84.
            Assert.Equal("0x84", g.Item(p.colSDI12DataMask.Index, 1).Value)
            ' Row 0's M command keeps "NA"; only the clicked row changed.
            Assert.Equal("NA", g.Item(p.colSDI12DataMask.Index, 0).Value)
            Assert.False(m.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12AddRowAndRemoveRow()
        UI.Run(Sub()
            Dim p = Panel()
            Dim g = p.dataGridView_SDI12
            SDI12Grid_Clear()
            ' New rows start with M and an "NA" mask.
            Click(p.cmdSDI12AddRow) : Click(p.cmdSDI12AddRow)
            Assert.Equal({"1200", "0", "M", "NA", ""}, Cells(g, 1))
            g.Item(p.colSDI12Description.Index, 1).Value = "kept"
            g.CurrentCell = g.Item(0, 0)
            Click(p.cmdSDI12RemoveRow)
            Assert.Equal(1, g.Rows.Count)
            ' The description is the fifth column (index 4).
            Assert.Equal("kept", Cells(g, 0)(4))
        End Sub)
    End Sub

    '---- Table rules ----

    ''' <summary>Two default rows, row 1's first cells set to the values given.</summary>
    Private Shared Function ModbusGrid(version As String, ParamArray row() As String) As winAdvancedPanel
        Dim p = Shown()
        ' The packing depends on the software version shown, so the version is set before each
        ' case.
        p.txtSoftwareVersion.Text = version
        ModbusGrid_Clear()
        Click(p.cmdModbusAddRow) : Click(p.cmdModbusAddRow)
        ' Row 1's cells are filled from column 0 onward. Row 0 keeps the defaults, and the tests
        ' use it as a row that still packs.
        For i = 0 To row.Length - 1 : p.dataGridView_Modbus.Item(i, 1).Value = row(i) : Next
        Return p
    End Function

    Private Shared Function Sdi12Grid(ParamArray row() As String) As winAdvancedPanel
        Dim p = Shown()
        ' A fixed version, so these tests do not depend on a ping.
        p.txtSoftwareVersion.Text = "2.1.3"
        SDI12Grid_Clear()
        Click(p.cmdSDI12AddRow) : Click(p.cmdSDI12AddRow)
        For i = 0 To row.Length - 1 : p.dataGridView_SDI12.Item(i, 1).Value = row(i) : Next
        Return p
    End Function

    <Fact>
    Public Sub ModbusRowsPackToTheirBytes()
        UI.Run(Sub()
            Dim row = {"9600", "E", "0x11", "Read Input Register", "0x0102", "2", "UINT16 DIV10", "Tank"}
            ' The same row packed for two firmware versions; the older one gets a shorter message.
            ModbusGrid("2.1.3", row)
            Assert.Equal(Bytes(&H21, 8, 0, 1, &H25, &H80, &H11, 4, 1, 2, 0, 2, &HA, 1, 4, "Tank"), ConvertModbusDataViewRowToInstruction(1))
            ' firmware before 1.4.1 gets no parity and name
            ModbusGrid("1.4.0", row)
            Assert.Equal(Bytes(&H21, 8, 0, 1, &H25, &H80, &H11, 4, 1, 2, 0, 2, &HA, 0), ConvertModbusDataViewRowToInstruction(1))
            ' a time delay: the period in the register field, no baud or count
            ModbusGrid("2.1.3", "0", "O", "0x01", "Time Delay", "2000", "3", "UINT32 DIV10", "")
            Assert.Equal(Bytes(&H21, 8, 0, 1, 0, 0, 1, &HFE, 7, &HD0, 0, 0, &HB, 2, 0), ConvertModbusDataViewRowToInstruction(1))
            ' a single register write keeps the value in the count column; a multiple write is code 16
            ModbusGrid("2.1.3", "9600", "N", "0x01", "Write Holding Register", "0x0010", "1", "UINT16", "")
            Assert.Equal(Bytes(&H21, 8, 0, 1, &H25, &H80, 1, 6, 0, &H10, 0, 1, 2, 0, 0), ConvertModbusDataViewRowToInstruction(1))
            ModbusGrid("2.1.3", "9600", "N", "0x01", "Write Holding Registers", "0x0010", "2", "UINT16", "")
            Assert.Equal(Bytes(&H21, 8, 0, 1, &H25, &H80, 1, &H10, 0, &H10, 0, 2, 2, 0, 0), ConvertModbusDataViewRowToInstruction(1))
            ' The last table built above passes validation; the empty string passed in is only a
            ' discard for the message.
            Assert.True(DataGridView_Modbus_Validate(""))
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusRowsWithAnUnreadableFieldAreNotPacked()
        UI.Run(Sub()
            ' Each pair is a column index and an unusable value: a rate not accepted, a non-number
            ' address, a code in place of a function name, a bad register, and a bad count.
            For Each c In {(0, "57600"), (2, "zz"), (3, "0x05"), (4, "x"), (5, "-")}
                Dim p = ModbusGrid("2.1.3")
                p.dataGridView_Modbus.Item(c.Item1, 1).Value = c.Item2
                Assert.Empty(ConvertModbusDataViewRowToInstruction(1))
                ' Row 0 still packs, so only the damaged row is refused.
                Assert.NotEmpty(ConvertModbusDataViewRowToInstruction(0))
            Next
        End Sub)
    End Sub

    <Fact>
    Public Sub ModbusValidateNamesTheFirstBadField()
        UI.Run(Sub()
            ' Each triple is a column, its bad value and the message expected. The messages show
            ' that empty, unknown and badly formed values are each named.
            For Each c In {(0, "", "Invalid Baud"), (0, "57600", "Invalid Baud"), (0, "9k6", "Invalid Baud"), (1, "", "Invalid Parity"),
                           (2, "", "Sensor Address is not set"), (2, "zz", "Sensor Address must be decimal or hexadecimal (0x)"),
                           (4, "", "Register Address is not set"), (5, "3", "Register Count must be 1, 2 or 4"),
                           (5, "two", "Register Count must be an integer")}
                Dim p = ModbusGrid("2.1.3")
                p.dataGridView_Modbus.Item(c.Item1, 1).Value = c.Item2
                Dim e As String = ""
                Assert.False(DataGridView_Modbus_Validate(e))
                Assert.Equal(c.Item3, e)
            Next
            ' Rebuilds a default table so the final check sees all rows valid.
            ModbusGrid("2.1.3")
            Assert.True(DataGridView_Modbus_Validate(""))
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12RowsPackToTheirBytes()
        UI.Run(Sub()
            Sdi12Grid("1200", "3", "D1", "0x06", "Stage")
            ' The default row 0 packs to exactly the request Sdi12ReadFillsTheGrid stored for its
            ' first entry (33 is &H21).
            Assert.Equal(Bytes(33, 8, 1, 1, 4, &HB0, "3", 2, "D1", 6, 5, "Stage"), ConvertSDI12DataViewRowToInstruction(1))
            Assert.Equal(Bytes(33, 8, 1, 0, 4, &HB0, "0", 1, "M", 0, 0), ConvertSDI12DataViewRowToInstruction(0))
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12RowsWithAnUnusableFieldAreNotPacked()
        UI.Run(Sub()
            ' 9600 is not accepted for SDI-12; only row 1 is made unusable each time.
            Sdi12Grid("9600")
            Assert.Empty(ConvertSDI12DataViewRowToInstruction(1))
            ' A six-character command is refused.
            Sdi12Grid("1200", "0", "DABCDE")
            Assert.Empty(ConvertSDI12DataViewRowToInstruction(1))
            ' An empty sensor address is refused.
            Sdi12Grid("1200", "")
            Assert.Empty(ConvertSDI12DataViewRowToInstruction(1))
        End Sub)
    End Sub

    <Fact>
    Public Sub Sdi12ValidateNamesTheFirstBadField()
        UI.Run(Sub()
            ' A case with an empty message is valid. "12OO" has letters O in it, and a D command
            ' needs a data mask while M does not.
            For Each c In {("1200", "M", ""), ("", "M", "Invalid Baud"), ("9600", "M", "Invalid Baud"), ("12OO", "M", "Invalid Baud"),
                           ("1200", "", "Command is not set"), ("1200", "D0", "Data Mask is not set")}
                Sdi12Grid(c.Item1, "0", c.Item2, "")
                Dim e As String = ""
                ' Validation succeeds exactly when no message is expected, and the message left in
                ' e must match.
                Assert.Equal(c.Item3 = "", DataGridView_SDI12_Validate(e))
                Assert.Equal(c.Item3, e)
            Next
        End Sub)
    End Sub

    '---- Decoding of the unit's replies ----

    Private Shared Function BE(v As UInteger) As Byte()
        ' On a little-endian machine, reversing gives the value most significant byte first; for
        ' example, 600 becomes 00 00 02 58.
        Return BitConverter.GetBytes(v).Reverse.ToArray
    End Function

    <Fact>
    Public Sub UnitConfigFillsThePanel()
        UI.Run(Sub()
            ' Only shown, not connected, since the reply is handed straight to FLeckMac_Rx below.
            Dim p = Shown()
            Dim m As New List(Of Byte) From {&H21, &H14, 1, 1, 5, &H20, 1, 1, 2, 1, 3}
            ' 869525000 Hz is expected back as "869.525 MHz".
            m.AddRange(BE(869525000UI)) : m.AddRange({&HE6, &H4C, (2 << 6) Or 36, 93, 121})
            ' 1700000000 seconds after 1970 is 2023-11-14 22:13:20 UTC, the time checked below.
            m.AddRange(BE(1700000000UI)) : m.AddRange(BE(0)) : m.AddRange({1, 2})
            ' 600 appears twice below: as "600" and as "10 minutes", since 600 / 60 = 10.
            m.AddRange(BE(77)) : m.AddRange(BE(600)) : m.AddRange(BE(250)) : m.Add(1) : m.AddRange(BE(12))
            ' The serial 4660 is shown padded to six digits as "004660".
            m.AddRange(Bytes(3, 0, 3, 6, "Tank 7")) : m.AddRange(BE(&H5100201UI)) : m.AddRange(BE(4660)) : m.Add(1)
            FLeckMac_Rx(Unit, m.ToArray)
            Assert.Equal("2023-11-14 22:13:20 +00:00", p.lblCurrentDateAndTime.Text)
            Assert.Equal("869.525 MHz", p.txtF.Text)
            Assert.Equal({"10 minutes", "600", "250", "SDI12", "12", "3", "Tank 7", "Tank 7", "77", "004660"},
                         {p.txtRRI.Text, p.txtRRI2.Text, p.txtSupplyIdleTime.Text, p.lblBusMode.Text, p.txtRDL_entries.Text,
                          p.txtProps.Text, p.txtUnitName.Text, p.txtUnitName2.Text, p.txtPulseCountPulses.Text, p.lblSerialNumber.Text})
            Assert.Equal({1, 2}, {p.cmbSendDataOptions.SelectedIndex, p.cmbPulseCountMode.SelectedIndex})
            Assert.Equal({False, True, True, False, True},
                         {p.chkOverwriteOldestData.Checked, p.chkReceiverPowerCycling.Checked, p.chkHourSynchronised.Checked,
                          p.RDLCONFIG_Group.Enabled, p.lblSerialNumber.Visible})
        End Sub)
    End Sub

    <Fact>
    Public Sub LoggerConfigNakShowsTheMessage()
        UI.Run(Sub()
            Dim p = Shown()
            p.lblDataLoggerConfigNakMsg.Visible = False
            p.RDLCONFIG_Group.Enabled = False
            OnTab(p.lblDataLoggerConfigNakMsg)
            ' A NAK to this logger config request shows the message and leaves the config group
            ' usable.
            ProcessACK("NAK", "ATRM=2104")
            Assert.True(p.lblDataLoggerConfigNakMsg.Visible)
            Assert.True(p.RDLCONFIG_Group.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub LoggerDataBecomesCsvLines()
        UI.Run(Sub()
            DataLoggerDownload_File = ""
            ' The records below are written with BitConverter unreversed, so, unlike BE above,
            ' their values are least significant byte first.
            Dim m As New List(Of Byte) From {&H21, &H11, 0, 0, 5, 0, 0, 9, 2}
            ' The second time is 60 s after the first, so the CSV times are 22:13:20 and 22:14:20.
            For Each r In {(1700000000UI, 1.5F), (1700000060UI, -2.25F)}
                m.AddRange({3, 4}) : m.AddRange(BitConverter.GetBytes(r.Item1)) : m.AddRange(BitConverter.GetBytes(r.Item2))
            Next
            ' Receiving logger data itself creates the file and sets DataLoggerDownload_File to
            ' its path.
            FLeckMac_Rx(Unit, m.ToArray)
            Dim lines = IO.File.ReadAllLines(DataLoggerDownload_File)
            IO.File.Delete(DataLoggerDownload_File)
            ' Reset so the next download in the run starts a new file.
            DataLoggerDownload_File = ""
            Assert.Equal({"Record,Seconds,Milliseconds,DateTime,Readings", "5,0.3,0.4,2023-11-14T22:13:20,1.5",
                          "6,0.3,0.4,2023-11-14T22:14:20,-2.25"}, lines)
            Assert.Equal(66, My.MyProject.Forms.winProgress.Percentage)
            ' Closes the progress window the download opened, so it does not carry into other
            ' tests.
            My.MyProject.Forms.winProgress.FinishNow()
        End Sub)
    End Sub

    <Fact>
    Public Sub BusConfigRepliesBecomeGridRows()
        UI.Run(Sub()
            Dim p = Shown()
            ' Both grids are cleared so that the rows below come only from these two replies.
            ModbusGrid_Clear()
            SDI12Grid_Clear()
            FLeckMac_Rx(Unit, Bytes(&H21, 7, 0, 1, &H4B, 0, 2, 3, 0, 4, 0, 2, &HA, 2, 3, "Foo"))
            FLeckMac_Rx(Unit, Bytes(&H21, 7, 1, 0, 4, &HB0, "5", 2, "D0", &HC, 3, "Bar"))
            ' The Modbus reply is placed at row 1, leaving the grid with two rows, while the
            ' SDI-12 reply fills row 0.
            Assert.Equal(2, p.dataGridView_Modbus.Rows.Count)
            Assert.Equal({"19200", "O", "0x02", "Read Holding Registers", "0x0004", "2", "UINT16 DIV10", "Foo"}, Cells(p.dataGridView_Modbus, 1))
            Assert.Equal({"1200", "5", "D0", "0x0C", "Bar"}, Cells(p.dataGridView_SDI12, 0))
            ' After these replies the parameter count comes out as 1.
            Assert.Equal(1, Modbus_GetParameterCount())
        End Sub)
    End Sub
End Class
