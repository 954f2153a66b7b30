Imports System.IO

Namespace ValsaZo_Data_View
''' <summary>
''' Main window: it opens the serial link once the form is shown, probes the attached radio once
''' through timSerialTask, and turns menu actions into AT commands sent through Cmd. Dev and admin
''' state live in the globals GlobalDevMode and GlobalAdminMode, and AdminMode_Changed copies that
''' state into the menus.
''' </summary>
Public Class winMain
#Region "Private vars"
    ''' <summary>
    ''' SerialPort1_DataReceived checks this flag, and while it is True incoming serial data is not
    ''' handed to RxData.
    ''' </summary>
    Public AppClosing As Boolean = False

    Private RxBuffer As String
    Private MyTreeView As New clsTreeViewinteraction
    ''' <summary>
    ''' Grid row last pressed with the mouse, which every context-menu action reads. It stays -1
    ''' until a data row is clicked. At -1 the grid indexer throws, and the Try in
    ''' ContextMenuStrip_Grid_ItemClicked catches the exception, so nothing happens.
    ''' </summary>
    Private DataGridViewSelectedRowIndex As Integer = -1

#End Region

    ''' <summary>
    ''' Startup order matters: the baud setting is fixed and the saved port and baud are copied into
    ''' globals before SerialPort.InitSerialPort runs. The DEV_MODE and ELEVATED_MODE files are
    ''' checked after that, and AdminMode_Changed applies the result to the menus once.
    ''' </summary>
    Private Sub winMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Application.ProductName

        'Global app settings
        If My.Settings.LastSerialBaudRate <> 230400 Then
            ' Any saved baud rate is rewritten to 230400, so a stored 9600, for example, is
            ' replaced and PreferedBaudRate always starts at 230400.
            My.Settings.LastSerialBaudRate = 230400
        End If


        'Get my last used serial port, if it exists
        PreferedSerialPort = My.Settings.LastSerialPortName
        ' Both values are set before SerialPort.InitSerialPort is called below, so they hold the
        ' saved values when it runs.
        PreferedBaudRate = My.Settings.LastSerialBaudRate

        ' Clears the designer placeholder text so the label starts blank.
        lblConfigToolStatus.Text = ""

        ' ComPort
        SerialPort.InitSerialPort()

        'Developer mode?
        GlobalDevMode = False
        ' The DEV_MODE file must sit in the executable's folder. A missing file, empty content or
        ' content that fails DevPasswordCheck leaves GlobalDevMode False.
        Dim DevModeFile As String = Path.GetDirectoryName(Application.ExecutablePath) & "\DEV_MODE"
        If IO.File.Exists(DevModeFile) Then
            Dim FileData As String
            Dim PasswordErrorMsg As String = ""
            FileData = LoadTextFile(DevModeFile, PasswordErrorMsg)
            ' Len returns 0 for Nothing as well as for "", so a failed load is treated as empty
            ' and skipped.
            If Len(FileData) > 0 Then
                If DevPasswordCheck(FileData) Then
                    GlobalDevMode = True
                    ' Dev mode always brings admin mode with it.
                    GlobalAdminMode = True
                End If
            End If
        End If

        'Dev Mode?
        DevModeToolStripMenuItem.Visible = GlobalDevMode
        DevModeToolStripMenuItem.Checked = GlobalDevMode
        ' The Debug menu is shown only in dev mode.
        DebugToolStripMenuItem.Visible = GlobalDevMode

        'Admin mode?
        Dim AdminModeFile As String = Path.GetDirectoryName(Application.ExecutablePath) & "\ELEVATED_MODE"
        ' ELEVATED_MODE can only raise admin mode; it never clears admin mode that DEV_MODE has
        ' already set.
        If IO.File.Exists(AdminModeFile) Then
            Dim FileData As String
            Dim PasswordErrorMsg As String = ""
            FileData = LoadTextFile(AdminModeFile, PasswordErrorMsg)
            If Len(FileData) > 0 Then
                If AdminPasswordCheck(FileData) Then
                    GlobalAdminMode = True
                End If
            End If
        End If

        ' Applies the admin state from both files to menus and windows in one pass.
        AdminMode_Changed()

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click

        End
    End Sub

    ''' <summary>
    ''' DataReceived fires on a serial worker thread. BeginInvoke queues RxData for the UI thread
    ''' without waiting, so RxData may touch controls and a port closed on the UI thread meanwhile
    ''' cannot deadlock with this thread; RxData then runs only while the port is still open, and
    ''' any exception raised in between is written to the log.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Try

            ' Skips marshalling to the UI thread while the application is shutting down.
            If AppClosing = True Then
                Return ' forget it
            End If

            BeginInvoke(Sub()
                            Try
                                If SerialPort1.IsOpen Then RxData(Me, EventArgs.Empty)
                            Catch ex As Exception
                                Log(ex.Message)
                            End Try
                        End Sub)

        Catch ex As Exception
            Log(ex.Message)
        End Try

    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewLogToolStripMenuItem.Click
        winLog.Show()
        ' BringToFront raises the log window when it is already open behind other windows.
        winLog.BringToFront()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MyMsgBox("Version " & Application.ProductVersion, MsgBoxStyle.Information, Nothing)
    End Sub

    Private Sub ClearLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearLogToolStripMenuItem.Click
        ' Clears the log window's text box directly.
        winLog.txt.Text = ""
    End Sub

    ''' <summary>
    ''' Opening the port after the form is visible lets the probe in timSerialTask_Tick run with the
    ''' UI up. If Open throws, execution jumps past the timer line, so the attached device is not
    ''' probed.
    ''' </summary>
    Private Sub winMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            If SerialPort1.IsOpen = False Then
                SerialPort1.Open()
            End If
            timSerialTask.Enabled = True

        Catch ex As Exception
        End Try

    End Sub


    Private Sub Logger_Msg(ByVal Uid As String, ByVal Signal As String, ByVal Battery As String, ByVal str As String)

        Dim arr() As String = {}
        Dim rowcount As Integer

        Dim parts() As String = Split(str, ",")
        ' UBound is the last index, one less than the field count: "a,b,c" gives 2, and "" splits
        ' into one empty field, giving 0.
        rowcount = UBound(parts)

        Return
    End Sub

    Private Sub VerbosityOnToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Cmd("ATVERB=2", "NoThInG", True)
    End Sub

    ''' <summary>
    ''' This item also owns the verbosity submenu, so ATVERB=0 is sent whenever the item itself is
    ''' clicked.
    ''' </summary>
    Private Sub VerbosityOffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerbosityOffToolStripMenuItem.Click
        Cmd("ATVERB=0", "NoThInG", True)
    End Sub

    Private Sub DarkModeToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs)

        ' isDarkMode is fixed at False here, so this handler always saves and applies the light
        ' scheme.
        Dim isDarkMode As Boolean = False

        Dim sDarkMode As String = If(isDarkMode = True, "1", "0")
        Console.WriteLine("DarkMode: " & sDarkMode)

        'Save
        If My.Settings.DarkMode <> isDarkMode Then
            My.Settings.DarkMode = isDarkMode
        End If

        DarkMode(isDarkMode)
        winLog.DarkMode(isDarkMode)

    End Sub

    Private Sub winMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The disconnect runs only while the advanced panel is loaded, and it runs before End
        ' stops the process.
        If IsFormLoaded(My.Forms.winAdvancedPanel) = True Then
            Closing_Form_Disconnect_From_DataSlave()
        End If

        ' temp
        Try
            End
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Dark mode recolours the form and both strips. The light branch resets only the form's own
    ''' colours and leaves the strips as they are.
    ''' </summary>
    Public Sub DarkMode(ByVal DarkMode As Boolean)

        If DarkMode = True Then
            Me.BackColor = DARK_MODE_WINDOW_BACKCOLOR
            Me.ForeColor = DARK_MODE_WINDOW_FORECOLOR
            StatusStrip1.BackColor = DARK_MODE_WINDOW_BACKCOLOR
            MenuStrip1.BackColor = DARK_MODE_WINDOW_BACKCOLOR
            MenuStrip1.ForeColor = DARK_MODE_WINDOW_FORECOLOR

        Else
            Me.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        End If

    End Sub


    Private Sub dataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView.CellClick
    End Sub
    Private Sub AdvancedPanelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdvancedPanelToolStripMenuItem.Click
        ' Nothing opens the panel without a particular unit.
        LoadAdvancedFormForUnit(Nothing)
    End Sub

    Private Sub RefreshPortsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshPortsToolStripMenuItem.Click

        ' Clears the cached device details and refreshes the status display before the port is
        ' closed and set up again.
        AttachedDevice.Clear()
        UpdateAttachedDeviceStatus()

        Try
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If

        Catch ex As Exception
        End Try

        ' ComPort
        SerialPort.InitSerialPort()

    End Sub

    Private Sub CD255ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CD255ToolStripMenuItem.Click
        ' Clears the destination on the device and in GlobalConfigDestination so the two agree.
        ConfigDestinationSet("")
        GlobalConfigDestination = ""
    End Sub

    Private Sub BpsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BpsToolStripMenuItem.Click
        Cmd("ATRADIOBAUD=2400", "NoThInG", True)
    End Sub

    Private Sub KbpsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KbpsToolStripMenuItem.Click
        Cmd("ATRADIOBAUD=100000", "NoThInG", True)
    End Sub

    Private Sub TransmitAt1mWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmitAt1mWToolStripMenuItem.Click
        ' The ATPL values match the menu labels in mW: 1, 5, 25 and 100.
        Cmd("ATPL=1", "NoThInG", True)
    End Sub

    Private Sub TransmitAt5mWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmitAt5mWToolStripMenuItem.Click
        Cmd("ATPL=5", "NoThInG", True)
    End Sub

    Private Sub TransmitAt25mWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmitAt25mWToolStripMenuItem.Click
        Cmd("ATPL=25", "NoThInG", True)
    End Sub

    Private Sub TransmitAt100mWToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmitAt100mWToolStripMenuItem.Click
        Cmd("ATPL=100", "NoThInG", True)
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        ' The Baud menu that holds these items is hidden by the designer.
        SetNewBaudRate(230400)
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        SetNewBaudRate(9600)
    End Sub

    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs)
        Cmd("ATBAUD=9600", "NoThInG", True)
    End Sub

    Private Sub ToolStripMenuItem15_Click(sender As Object, e As EventArgs)
        Cmd("ATBAUD=230400", "NoThInG", True)
    End Sub

    ''' <summary>
    ''' One-shot probe of the attached device. The timer disables itself first, so the long
    ''' synchronous exchange below runs once for each time the timer is enabled. The probe
    ''' identifies the hardware, rejects unknown hardware or software, configures config-tool
    ''' hardware, adjusts the gateway settings menu, then reads the frequency.
    ''' </summary>
    Private Sub timSerialTask_Tick(sender As Object, e As EventArgs) Handles timSerialTask.Tick

        timSerialTask.Enabled = False

        'Disable verbosity
        AttachedDevice_DisableVerbosity()

        '' Clear all
        AttachedDevice.Clear()
        ' The status display is cleared before the hardware ID is read, so stale details from an
        ' earlier device are not shown.
        UpdateAttachedDeviceStatus()

        'Get the hardware ID
        AttachedDevice_GetUnitType()
        AttachedDevice_GetHardwareId()

        'ID Found?
        If AttachedDevice.HardwareIdString.ToLower <> "" Then
            'Ok, we have something ...
            UpdateAttachedDeviceStatus()

            'Check device is a DataSlave
            If Not AttachedDeviceIsConfigToolHarware() And Not AttachedDeviceIsDataGatewayHarware() Then
                MyMsgBox("The hardware is not compatible with this GUI", MsgBoxStyle.Exclamation, Nothing)
                Return
            End If

            'Get current software version in attached device
            AttachedDevice_GetSoftware()

            ' Get UID
            AttachedDevice_GetUID()

            'Check device has correct software to work with this application
            If AttachedDeviceHasCorrectSoftware() = False Then
                ' Version mismatch ends the probe here, so the frequency is never read and the
                ' menus keep their old text.
                MyMsgBox("The attached device is not compatible with this GUI." & vbCrLf & vbCrLf &
                         "The device software version is " & AttachedDevice.Software & ".", MsgBoxStyle.Information, Nothing)
                Return
            End If

            'Check device has correct software to use config mode - indended for unit setup
            Dim RequiredSoftware As String = device_type_minimum_software_string(AttachedDevice.HardwareIdString)

            ' Integer forms of the two version strings are compared, so only a config tool at or
            ' above the minimum for its hardware ID gets Connect Unit and the setup sequence.
            If VersionAsInteger(AttachedDevice.Software) >= VersionAsInteger(RequiredSoftware) And AttachedDeviceIsConfigToolHarware() Then
                ConnectUnitToolStripMenuItem.Enabled = True

                ' Unlock is sent first; the commands after it set addressing, radio baud, modes,
                ' retry and hop limits, transmit mode and sync word.
                AttachedDevice_UnLock()
                AttachedDevice_ClearAddress() ' Don't filter by ID
                AttachedDevice_ClearConfigDestination()
                AttachedDevice_SetBaud(2400)
                AttachedDevice_SetRxMode(RXMODE_t.NORMAL)
                AttachedDevice_SetPacketMode(PKTMODE_t.MESH)
                AttachedDevice_SetPacketModeVolatile(PKTMODE_t.NORMAL)
                AttachedDevice_SetTxAttemptsLimit(3)
                AttachedDevice_SetHopsTTLLimit(3)
                AttachedDevice_SetTxModeOn()
                AttachedDevice_SetSyncWord(&HE64C)

                ' The two limits just written are read back at the end of the sequence.
                AttachedDevice_GetTxAttemptsLimit()
                AttachedDevice_GetHopsTTLLimit()

            End If

            'Allow user to edit settings for datagateway
            If AttachedDeviceIsDataGatewayHarware() Then
                ' Only data-gateway hardware gets the settings menu. For other hardware the menu
                ' is hidden and any open settings window is closed.
                AttachedDeviceSettingsToolStripMenuItem.Enabled = True
                AttachedDeviceSettingsToolStripMenuItem.Visible = True
            Else
                AttachedDeviceSettingsToolStripMenuItem.Enabled = False
                AttachedDeviceSettingsToolStripMenuItem.Visible = False
                If IsFormLoaded(My.Forms.winAttachedDeviceSettings) Then
                    My.Forms.winAttachedDeviceSettings.Close()
                End If
            End If

            'Update menu items
            AttachedDeviceInfoToolStripMenuItem.Text = device_type_description_string(AttachedDevice.HardwareIdString) & " Info..."
            AttachedDeviceFrequencyToolStripMenuItem.Text = device_type_description_string(AttachedDevice.HardwareIdString) & " Frequency..."
            AttachedDeviceSettingsToolStripMenuItem.Text = device_type_description_string(AttachedDevice.HardwareIdString) & " Settings..."

            ' The frequency is read last, and only after a hardware ID was found.
            AttachedDevice_GetFrequency()

        End If


    End Sub

    Private Sub ClosePortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClosePortToolStripMenuItem.Click
        Try
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        Catch ex As Exception

        End Try

        ' Device details are cleared only after the port is closed, then the port status display
        ' is refreshed.
        AttachedDevice.Clear()
        UpdateAttachedDeviceStatus()

        SerialPort.UpdateSerialPortStatus()

    End Sub

    Private Sub ConfigToolInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AttachedDeviceInfoToolStripMenuItem.Click
        winConfigToolInfo.Show()
        winConfigToolInfo.BringToFront()
        ' Centred after Show so the window has its final size when placed.
        CenterOnForm(Me, My.Forms.winConfigToolInfo)
    End Sub

    ''' <summary>
    ''' CheckOnClick has already flipped Checked before Click fires, so the new state is simply
    ''' copied. Turning dev mode off hides the Debug menu but leaves admin mode as it is.
    ''' </summary>
    Private Sub DevModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DevModeToolStripMenuItem.Click

        GlobalDevMode = DevModeToolStripMenuItem.Checked
        DebugToolStripMenuItem.Visible = GlobalDevMode

    End Sub

    Private Sub ConfigureUnitToolStripMenuItem_Click(sender As Object, e As EventArgs)
        winUnitSearch.Show()
        winUnitSearch.BringToFront()
        CenterOnForm(Me, My.Forms.winUnitSearch)
    End Sub

    Private Sub ANNOUNCEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ANNOUNCEToolStripMenuItem.Click
        Cmd("ATANNOUNCE", "NoThInG", True)
    End Sub

    Private Sub ClearTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearTableToolStripMenuItem.Click
        ' Only the rows are removed; DataGridViewSelectedRowIndex keeps its old value.
        dataGridView.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Stores the pressed row for the context menu. Header presses (RowIndex -1) are ignored. The
    ''' selection is always cleared; a right click then selects the pressed row, and a left click
    ''' leaves nothing selected.
    ''' </summary>
    Private Sub dataGridView_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dataGridView.CellMouseDown
        Console.WriteLine("CellMouseDown")
        If e.RowIndex > -1 Then
            DataGridViewSelectedRowIndex = e.RowIndex
            Console.WriteLine(e.RowIndex)
            Console.WriteLine(dataGridView.CurrentRow.Index)
            dataGridView.ClearSelection()

            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
                dataGridView.Rows(e.RowIndex).Selected = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name. Every action reads the ID cell of the stored row, and
    ''' any exception from a bad index or an empty cell is caught and ignored.
    ''' </summary>
    Private Sub ContextMenuStrip_Grid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip_Grid.ItemClicked
        Try
            Select Case e.ClickedItem.Name
                Case WakeUnitToolStripMenuItem.Name
                    ConfigureUnit(dataGridView(colID.Index, DataGridViewSelectedRowIndex).Value.ToString)

                Case ClearFromListToolStripMenuItem.Name
                    RemoveRow(DataGridViewSelectedRowIndex)

                Case CopySerialToolStripMenuItem.Name
                    Clipboard.SetText(dataGridView(colID.Index, DataGridViewSelectedRowIndex).Value.ToString)

                Case IdentifyToolStripMenuItem.Name
                    IdentifyUnit_LongPreamble(dataGridView(colID.Index, DataGridViewSelectedRowIndex).Value.ToString)

                Case PingUnitToolStripMenuItem.Name
                    PingUnit_LongPreamble(dataGridView(colID.Index, DataGridViewSelectedRowIndex).Value.ToString)

                Case Else
                    MyMsgBox("Un-handled menu item", MsgBoxStyle.Information, Nothing)

            End Select

        Catch ex As Exception

        End Try


    End Sub

    Private Sub AdminModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdminModeToolStripMenuItem.Click

        ' Admin mode is cleared first, so cancelling the dialog or entering a wrong code leaves it
        ' off.
        GlobalAdminMode = False

        Dim pword As New winPassword()
        If pword.ShowDialog = DialogResult.OK Then
            ' The one-day code is tried before the admin password. It also sets admin mode and
            ' records when the one-day mode was started.
            If CompareOneDayPassword(pword.Value) Then
                MyMsgBox("Correct Password", MsgBoxStyle.Information, Nothing)
                OneDayPasswordModeActive = True
                OneDayPasswordModeDate = Now()
                GlobalAdminMode = True
            Else
                GlobalAdminMode = AdminPasswordCheck(pword.Value)
                If GlobalAdminMode = False Then
                    MyMsgBox("Incorrect Password", MsgBoxStyle.Information, Nothing)
                End If
            End If
        End If

        ' Runs on every path, including cancel, so the menus always match GlobalAdminMode.
        AdminMode_Changed()

    End Sub

    ''' <summary>
    ''' Applies GlobalAdminMode to the UI. The access-codes tab is added to or removed from an open
    ''' advanced panel, and the log items, their separator and the frequency menu follow the mode.
    ''' Leaving admin mode also closes an open log window.
    ''' </summary>
    Private Sub AdminMode_Changed()


        If GlobalAdminMode = True Then
            If IsFormOpen(My.Forms.winAdvancedPanel) Then
                My.Forms.winAdvancedPanel.TabControl.TabPages.Add(My.Forms.winAdvancedPanel.tabAccessCodes)
            End If

            ViewLogToolStripMenuItem.Visible = True
            ClearLogToolStripMenuItem.Visible = True

            ViewLogToolStripMenuItem.Enabled = True
            ClearLogToolStripMenuItem.Enabled = True
            mnuLogSeperator.Visible = True

            AttachedDeviceFrequencyToolStripMenuItem.Enabled = True

        Else

            If IsFormOpen(My.Forms.winAdvancedPanel) Then
                My.Forms.winAdvancedPanel.TabControl.TabPages.Remove(My.Forms.winAdvancedPanel.tabAccessCodes)
            End If

            ViewLogToolStripMenuItem.Visible = False
            ClearLogToolStripMenuItem.Visible = False

            ViewLogToolStripMenuItem.Enabled = False
            ClearLogToolStripMenuItem.Enabled = False
            mnuLogSeperator.Visible = False

            AttachedDeviceFrequencyToolStripMenuItem.Enabled = False

            If IsFormOpen(My.Forms.winLog) = True Then
                My.Forms.winLog.Close()
            End If

        End If

        ' The menu check mark mirrors the final admin state.
        AdminModeToolStripMenuItem.Checked = GlobalAdminMode
    End Sub

    Private Sub ConnectUnitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectUnitToolStripMenuItem.Click
        winUnitSearch.Show()
        winUnitSearch.BringToFront()
        CenterOnForm(Me, My.Forms.winUnitSearch)
    End Sub

    ''' <summary>
    ''' One handler serves every frequency item and takes the value from the clicked item's text.
    ''' For example, "869.425MHz" becomes "869.425", then 869425000 Hz, then "ATF=869425000".
    ''' PadRight adds zeros only when the number has fewer than 9 characters, which none of these
    ''' menu values do.
    ''' </summary>
    Private Sub F_ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles F869_400ToolStripMenuItem.Click, F869_425ToolStripMenuItem.Click,
        F869_450ToolStripMenuItem.Click, F869_475ToolStripMenuItem.Click,
        F869_500ToolStripMenuItem.Click, F869_525ToolStripMenuItem.Click, F869_550ToolStripMenuItem.Click, F869_575ToolStripMenuItem.Click,
        F869_600ToolStripMenuItem.Click, F869_625ToolStripMenuItem.Click, F869_650ToolStripMenuItem.Click

        Dim Success As Boolean
        Dim str As String

        Success = False

        Try

            'Remove text...
            str = DirectCast(sender, ToolStripMenuItem).Text.Replace("MHz", "")

            'Convert
            str = CStr(CDbl(str) * 1000000.0).PadRight(9, "0"c)

            'Specify frequency
            Cmd("ATF=" & str, "NoThInG", True)

            'Wait for response
            WaitForResponse(1500)

            'Check response
            If AT_response_received = True Then
                If LastATResponse = "OK" Then
                    Success = True
                End If
            End If


        Catch ex As Exception

        End Try

        If Success = True Then
            MyMsgBox("Config tool frequency changed successfully", MsgBoxStyle.Information, Nothing)
        Else
            MyMsgBox("An error occured trying to select a frequency", MsgBoxStyle.Information, Nothing)
        End If

    End Sub

    Private Sub ConfigToolFrquencyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AttachedDeviceFrequencyToolStripMenuItem.Click
        winConfigToolFrequency.Show()
        CenterOnForm(Me, My.Forms.winConfigToolFrequency)
    End Sub

    ''' <summary>
    ''' Clears the config destination, waits, then sends ATRLM=0305. DoEvents keeps the window
    ''' responsive between steps. A topmost progress window at 50% then closes after its 7000
    ''' timeout.
    ''' </summary>
    Private Sub ScanChannelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanChannelToolStripMenuItem.Click
        ConfigDestinationSet("")
        WaitForResponse(1500)
        Application.DoEvents()
        Cmd("ATRLM=0305", "NoThInG", True)
        Application.DoEvents()
        winProgress.Show()
        winProgress.TopMost = True
        CenterOnForm(Me, My.Forms.winProgress)
        winProgress.Text = "Searching for units..."
        winProgress.Percentage = 50
        winProgress.SetTimeout(7000)
    End Sub

    ''' <summary>
    ''' A one-day code grants admin mode. Any other entry is checked as a dev password, so a wrong
    ''' code also turns dev mode off and hides the Debug menu, while admin mode stays as it was.
    ''' </summary>
    Private Sub EnterCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnterCodeToolStripMenuItem.Click
        Dim pword As New winPassword()
        If pword.ShowDialog = DialogResult.OK Then
            If CompareOneDayPassword(pword.Value) Then
                MyMsgBox("Correct Password", MsgBoxStyle.Information, Nothing)
                OneDayPasswordModeActive = True
                OneDayPasswordModeDate = Now()
                GlobalAdminMode = True
                AdminMode_Changed()
            Else
                GlobalDevMode = DevPasswordCheck(pword.Value)
                DevModeToolStripMenuItem.Visible = GlobalDevMode
                DevModeToolStripMenuItem.Checked = GlobalDevMode
                DebugToolStripMenuItem.Visible = GlobalDevMode
                If GlobalDevMode = True Then
                    GlobalAdminMode = True
                    AdminMode_Changed()
                End If
            End If
        End If
    End Sub

    Private Sub AttachedDeviceSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AttachedDeviceSettingsToolStripMenuItem.Click
        winAttachedDeviceSettings.Show()
        CenterOnForm(Me, My.Forms.winAttachedDeviceSettings)
        My.Forms.winAttachedDeviceSettings.BringToFront()
    End Sub

    ''' <summary>
    ''' A new instance supplies the current daily code, and the input must equal it exactly.
    ''' </summary>
    Private Function CompareOneDayPassword(ByVal input As String) As Boolean
        Dim pword As New clsValsaZoOneDayPassword
        Dim CurrentPassword As String = pword.GetDailyCode
        Return CurrentPassword = input
    End Function

    Private Sub SLEEPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SLEEPToolStripMenuItem.Click
        Cmd("ATSLEEP", "NoThInG", True)
    End Sub


    ''' <summary>
    ''' The verbosity items send levels 0, 2 and 255 for Off, Normal and All.
    ''' </summary>
    Private Sub OffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OffToolStripMenuItem.Click
        Cmd("ATVERB=0", "NoThInG", True)
    End Sub

    Private Sub NormalMessagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NormalMessagesToolStripMenuItem.Click
        Cmd("ATVERB=2", "NoThInG", True)
    End Sub

    Private Sub AllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllToolStripMenuItem.Click
        Cmd("ATVERB=255", "NoThInG", True)
    End Sub

    Private Sub GatewayHB1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GatewayHB1ToolStripMenuItem.Click
        ' The wait between the two commands keeps ATGWTQ from going out before the first reply.
        Cmd("ATGWHB1", "NoThInG", True)
        WaitForResponse(1500)
        Cmd("ATGWTQ", "NoThInG", True)
    End Sub

    Private Sub GatewayHB2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GatewayHB2ToolStripMenuItem.Click
        Cmd("ATGWHB2", "NoThInG", True)
        WaitForResponse(1500)
        Cmd("ATGWTQ", "NoThInG", True)
    End Sub

    Private Sub ManualCommandToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualCommandToolStripMenuItem.Click
        winSendCommand.Show()
        winSendCommand.BringToFront()
        CenterOnForm(Me, My.Forms.winSendCommand)
    End Sub


End Class
End Namespace
