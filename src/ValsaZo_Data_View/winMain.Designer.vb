Namespace ValsaZo_Data_View
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(winMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ConnectUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClosePortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshPortsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScanChannelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AttachedDeviceInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttachedDeviceFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttachedDeviceSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesOnStartupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CaptureScreenshotsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportAProblemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdminModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnterCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerbosityOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CD255ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.BpsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KbpsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.FrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_400ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_425ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_450ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_475ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_500ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_525ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_550ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_575ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_600ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_625ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.F869_650ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TransmitAt1mWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmitAt5mWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmitAt25mWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmitAt100mWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvancedPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ANNOUNCEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SLEEPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GatewayHB1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GatewayHB2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblSerialStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblConfigToolStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.dataGridView = New System.Windows.Forms.DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSignal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSupply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExtSupply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip_Grid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WakeUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearFromListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySerialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IdentifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PingUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.timSerialTask = New System.Windows.Forms.Timer(Me.components)
        Me.ManualCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Grid.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectUnitToolStripMenuItem, Me.FileToolStripMenuItem, Me.menuSetup, Me.HelpToolStripMenuItem, Me.DebugToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(929, 25)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConnectUnitToolStripMenuItem
        '
        Me.ConnectUnitToolStripMenuItem.Enabled = False
        Me.ConnectUnitToolStripMenuItem.Name = "ConnectUnitToolStripMenuItem"
        Me.ConnectUnitToolStripMenuItem.Size = New System.Drawing.Size(98, 19)
        Me.ConnectUnitToolStripMenuItem.Text = "Connect Unit..."
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLogToolStripMenuItem, Me.ClearLogToolStripMenuItem, Me.mnuLogSeperator, Me.ClearTableToolStripMenuItem, Me.ToolStripMenuItem3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 19)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ViewLogToolStripMenuItem
        '
        Me.ViewLogToolStripMenuItem.Enabled = False
        Me.ViewLogToolStripMenuItem.Name = "ViewLogToolStripMenuItem"
        Me.ViewLogToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.ViewLogToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ViewLogToolStripMenuItem.Text = "View log"
        '
        'ClearLogToolStripMenuItem
        '
        Me.ClearLogToolStripMenuItem.Enabled = False
        Me.ClearLogToolStripMenuItem.Name = "ClearLogToolStripMenuItem"
        Me.ClearLogToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ClearLogToolStripMenuItem.Text = "Clear log"
        '
        'mnuLogSeperator
        '
        Me.mnuLogSeperator.Name = "mnuLogSeperator"
        Me.mnuLogSeperator.Size = New System.Drawing.Size(156, 6)
        '
        'ClearTableToolStripMenuItem
        '
        Me.ClearTableToolStripMenuItem.Name = "ClearTableToolStripMenuItem"
        Me.ClearTableToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ClearTableToolStripMenuItem.Text = "Clear Table"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(156, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'menuSetup
        '
        Me.menuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.BaudToolStripMenuItem, Me.ToolStripMenuItem9, Me.ClosePortToolStripMenuItem, Me.RefreshPortsToolStripMenuItem, Me.ToolStripMenuItem13, Me.ScanChannelToolStripMenuItem, Me.ToolStripMenuItem8, Me.AttachedDeviceInfoToolStripMenuItem, Me.AttachedDeviceFrequencyToolStripMenuItem, Me.AttachedDeviceSettingsToolStripMenuItem})
        Me.menuSetup.Name = "menuSetup"
        Me.menuSetup.Size = New System.Drawing.Size(61, 19)
        Me.menuSetup.Text = "Settings"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(224, 6)
        '
        'BaudToolStripMenuItem
        '
        Me.BaudToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11})
        Me.BaudToolStripMenuItem.Name = "BaudToolStripMenuItem"
        Me.BaudToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.BaudToolStripMenuItem.Text = "Baud"
        Me.BaudToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem10.Text = "9600"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem11.Text = "230400"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(224, 6)
        '
        'ClosePortToolStripMenuItem
        '
        Me.ClosePortToolStripMenuItem.Name = "ClosePortToolStripMenuItem"
        Me.ClosePortToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ClosePortToolStripMenuItem.Text = "Close Port"
        '
        'RefreshPortsToolStripMenuItem
        '
        Me.RefreshPortsToolStripMenuItem.Name = "RefreshPortsToolStripMenuItem"
        Me.RefreshPortsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.RefreshPortsToolStripMenuItem.Text = "Refresh ports"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(224, 6)
        '
        'ScanChannelToolStripMenuItem
        '
        Me.ScanChannelToolStripMenuItem.Name = "ScanChannelToolStripMenuItem"
        Me.ScanChannelToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ScanChannelToolStripMenuItem.Text = "Scan Channel..."
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(224, 6)
        '
        'AttachedDeviceInfoToolStripMenuItem
        '
        Me.AttachedDeviceInfoToolStripMenuItem.Name = "AttachedDeviceInfoToolStripMenuItem"
        Me.AttachedDeviceInfoToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AttachedDeviceInfoToolStripMenuItem.Text = "Attached Device Info..."
        '
        'AttachedDeviceFrequencyToolStripMenuItem
        '
        Me.AttachedDeviceFrequencyToolStripMenuItem.Name = "AttachedDeviceFrequencyToolStripMenuItem"
        Me.AttachedDeviceFrequencyToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AttachedDeviceFrequencyToolStripMenuItem.Text = "Attached Device Frequency..."
        '
        'AttachedDeviceSettingsToolStripMenuItem
        '
        Me.AttachedDeviceSettingsToolStripMenuItem.Enabled = False
        Me.AttachedDeviceSettingsToolStripMenuItem.Name = "AttachedDeviceSettingsToolStripMenuItem"
        Me.AttachedDeviceSettingsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AttachedDeviceSettingsToolStripMenuItem.Text = "Attached Device Settings..."
        Me.AttachedDeviceSettingsToolStripMenuItem.Visible = False
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesNowToolStripMenuItem, Me.CheckForUpdatesOnStartupToolStripMenuItem, Me.ToolStripMenuItem1, Me.CaptureScreenshotsToolStripMenuItem, Me.ReportAProblemToolStripMenuItem, Me.ToolStripMenuItem2, Me.AdminModeToolStripMenuItem, Me.DevModeToolStripMenuItem, Me.EnterCodeToolStripMenuItem, Me.ToolStripMenuItem16, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 19)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'CheckForUpdatesNowToolStripMenuItem
        '
        Me.CheckForUpdatesNowToolStripMenuItem.Enabled = False
        Me.CheckForUpdatesNowToolStripMenuItem.Name = "CheckForUpdatesNowToolStripMenuItem"
        Me.CheckForUpdatesNowToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CheckForUpdatesNowToolStripMenuItem.Text = "Check for updates now..."
        Me.CheckForUpdatesNowToolStripMenuItem.Visible = False
        '
        'CheckForUpdatesOnStartupToolStripMenuItem
        '
        Me.CheckForUpdatesOnStartupToolStripMenuItem.CheckOnClick = True
        Me.CheckForUpdatesOnStartupToolStripMenuItem.Enabled = False
        Me.CheckForUpdatesOnStartupToolStripMenuItem.Name = "CheckForUpdatesOnStartupToolStripMenuItem"
        Me.CheckForUpdatesOnStartupToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CheckForUpdatesOnStartupToolStripMenuItem.Text = "Check for updates on startup"
        Me.CheckForUpdatesOnStartupToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 6)
        Me.ToolStripMenuItem1.Visible = False
        '
        'CaptureScreenshotsToolStripMenuItem
        '
        Me.CaptureScreenshotsToolStripMenuItem.Enabled = False
        Me.CaptureScreenshotsToolStripMenuItem.Name = "CaptureScreenshotsToolStripMenuItem"
        Me.CaptureScreenshotsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CaptureScreenshotsToolStripMenuItem.Text = "Capture screenshots"
        Me.CaptureScreenshotsToolStripMenuItem.Visible = False
        '
        'ReportAProblemToolStripMenuItem
        '
        Me.ReportAProblemToolStripMenuItem.Enabled = False
        Me.ReportAProblemToolStripMenuItem.Name = "ReportAProblemToolStripMenuItem"
        Me.ReportAProblemToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ReportAProblemToolStripMenuItem.Text = "Report a problem"
        Me.ReportAProblemToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(224, 6)
        Me.ToolStripMenuItem2.Visible = False
        '
        'AdminModeToolStripMenuItem
        '
        Me.AdminModeToolStripMenuItem.Name = "AdminModeToolStripMenuItem"
        Me.AdminModeToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AdminModeToolStripMenuItem.Text = "Admin mode"
        '
        'DevModeToolStripMenuItem
        '
        Me.DevModeToolStripMenuItem.CheckOnClick = True
        Me.DevModeToolStripMenuItem.Name = "DevModeToolStripMenuItem"
        Me.DevModeToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.DevModeToolStripMenuItem.Text = "Development mode"
        '
        'EnterCodeToolStripMenuItem
        '
        Me.EnterCodeToolStripMenuItem.Name = "EnterCodeToolStripMenuItem"
        Me.EnterCodeToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.EnterCodeToolStripMenuItem.Text = "Enter Code..."
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(224, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualCommandToolStripMenuItem, Me.VerbosityOffToolStripMenuItem, Me.CD255ToolStripMenuItem, Me.ToolStripMenuItem7, Me.BpsToolStripMenuItem, Me.KbpsToolStripMenuItem, Me.ToolStripMenuItem6, Me.FrequencyToolStripMenuItem, Me.ToolStripMenuItem4, Me.TransmitAt1mWToolStripMenuItem, Me.TransmitAt5mWToolStripMenuItem, Me.TransmitAt25mWToolStripMenuItem, Me.TransmitAt100mWToolStripMenuItem, Me.ToolStripMenuItem12, Me.AdvancedPanelToolStripMenuItem, Me.ToolStripMenuItem14, Me.ANNOUNCEToolStripMenuItem, Me.SLEEPToolStripMenuItem, Me.GatewayHB1ToolStripMenuItem, Me.GatewayHB2ToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(54, 19)
        Me.DebugToolStripMenuItem.Text = "Debug"
        '
        'VerbosityOffToolStripMenuItem
        '
        Me.VerbosityOffToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OffToolStripMenuItem, Me.NormalMessagesToolStripMenuItem, Me.AllToolStripMenuItem})
        Me.VerbosityOffToolStripMenuItem.Name = "VerbosityOffToolStripMenuItem"
        Me.VerbosityOffToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.VerbosityOffToolStripMenuItem.Text = "Verbosity..."
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'NormalMessagesToolStripMenuItem
        '
        Me.NormalMessagesToolStripMenuItem.Name = "NormalMessagesToolStripMenuItem"
        Me.NormalMessagesToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.NormalMessagesToolStripMenuItem.Text = "Normal (Messages)"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AllToolStripMenuItem.Text = "All"
        '
        'CD255ToolStripMenuItem
        '
        Me.CD255ToolStripMenuItem.Name = "CD255ToolStripMenuItem"
        Me.CD255ToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.CD255ToolStripMenuItem.Text = "CD Clear"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(221, 6)
        '
        'BpsToolStripMenuItem
        '
        Me.BpsToolStripMenuItem.Name = "BpsToolStripMenuItem"
        Me.BpsToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.BpsToolStripMenuItem.Text = "DataRate 2400bps"
        '
        'KbpsToolStripMenuItem
        '
        Me.KbpsToolStripMenuItem.Name = "KbpsToolStripMenuItem"
        Me.KbpsToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.KbpsToolStripMenuItem.Text = "DataRate 100kbps"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(221, 6)
        '
        'FrequencyToolStripMenuItem
        '
        Me.FrequencyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.F869_400ToolStripMenuItem, Me.F869_425ToolStripMenuItem, Me.F869_450ToolStripMenuItem, Me.F869_475ToolStripMenuItem, Me.F869_500ToolStripMenuItem, Me.F869_525ToolStripMenuItem, Me.F869_550ToolStripMenuItem, Me.F869_575ToolStripMenuItem, Me.F869_600ToolStripMenuItem, Me.F869_625ToolStripMenuItem, Me.F869_650ToolStripMenuItem})
        Me.FrequencyToolStripMenuItem.Name = "FrequencyToolStripMenuItem"
        Me.FrequencyToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FrequencyToolStripMenuItem.Text = "Frequency"
        '
        'F869_400ToolStripMenuItem
        '
        Me.F869_400ToolStripMenuItem.Name = "F869_400ToolStripMenuItem"
        Me.F869_400ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_400ToolStripMenuItem.Text = "869.400MHz"
        '
        'F869_425ToolStripMenuItem
        '
        Me.F869_425ToolStripMenuItem.Name = "F869_425ToolStripMenuItem"
        Me.F869_425ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_425ToolStripMenuItem.Text = "869.425MHz"
        '
        'F869_450ToolStripMenuItem
        '
        Me.F869_450ToolStripMenuItem.Name = "F869_450ToolStripMenuItem"
        Me.F869_450ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_450ToolStripMenuItem.Text = "869.450MHz"
        '
        'F869_475ToolStripMenuItem
        '
        Me.F869_475ToolStripMenuItem.Name = "F869_475ToolStripMenuItem"
        Me.F869_475ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_475ToolStripMenuItem.Text = "869.475MHz"
        '
        'F869_500ToolStripMenuItem
        '
        Me.F869_500ToolStripMenuItem.Name = "F869_500ToolStripMenuItem"
        Me.F869_500ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_500ToolStripMenuItem.Text = "869.500MHz"
        '
        'F869_525ToolStripMenuItem
        '
        Me.F869_525ToolStripMenuItem.Name = "F869_525ToolStripMenuItem"
        Me.F869_525ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_525ToolStripMenuItem.Text = "869.525MHz"
        '
        'F869_550ToolStripMenuItem
        '
        Me.F869_550ToolStripMenuItem.Name = "F869_550ToolStripMenuItem"
        Me.F869_550ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_550ToolStripMenuItem.Text = "869.550MHz"
        '
        'F869_575ToolStripMenuItem
        '
        Me.F869_575ToolStripMenuItem.Name = "F869_575ToolStripMenuItem"
        Me.F869_575ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_575ToolStripMenuItem.Text = "869.575MHz"
        '
        'F869_600ToolStripMenuItem
        '
        Me.F869_600ToolStripMenuItem.Name = "F869_600ToolStripMenuItem"
        Me.F869_600ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_600ToolStripMenuItem.Text = "869.600MHz"
        '
        'F869_625ToolStripMenuItem
        '
        Me.F869_625ToolStripMenuItem.Name = "F869_625ToolStripMenuItem"
        Me.F869_625ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_625ToolStripMenuItem.Text = "869.625MHz"
        '
        'F869_650ToolStripMenuItem
        '
        Me.F869_650ToolStripMenuItem.Name = "F869_650ToolStripMenuItem"
        Me.F869_650ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.F869_650ToolStripMenuItem.Text = "869.650MHz"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(221, 6)
        '
        'TransmitAt1mWToolStripMenuItem
        '
        Me.TransmitAt1mWToolStripMenuItem.Name = "TransmitAt1mWToolStripMenuItem"
        Me.TransmitAt1mWToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TransmitAt1mWToolStripMenuItem.Text = "Transmit at 1mW"
        '
        'TransmitAt5mWToolStripMenuItem
        '
        Me.TransmitAt5mWToolStripMenuItem.Name = "TransmitAt5mWToolStripMenuItem"
        Me.TransmitAt5mWToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TransmitAt5mWToolStripMenuItem.Text = "Transmit at 5mW"
        '
        'TransmitAt25mWToolStripMenuItem
        '
        Me.TransmitAt25mWToolStripMenuItem.Name = "TransmitAt25mWToolStripMenuItem"
        Me.TransmitAt25mWToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TransmitAt25mWToolStripMenuItem.Text = "Transmit at 25mW"
        '
        'TransmitAt100mWToolStripMenuItem
        '
        Me.TransmitAt100mWToolStripMenuItem.Name = "TransmitAt100mWToolStripMenuItem"
        Me.TransmitAt100mWToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TransmitAt100mWToolStripMenuItem.Text = "Transmit at 100mW"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(221, 6)
        '
        'AdvancedPanelToolStripMenuItem
        '
        Me.AdvancedPanelToolStripMenuItem.Name = "AdvancedPanelToolStripMenuItem"
        Me.AdvancedPanelToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AdvancedPanelToolStripMenuItem.Text = "DataSlave Config..."
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(221, 6)
        '
        'ANNOUNCEToolStripMenuItem
        '
        Me.ANNOUNCEToolStripMenuItem.Name = "ANNOUNCEToolStripMenuItem"
        Me.ANNOUNCEToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ANNOUNCEToolStripMenuItem.Text = "ANNOUNCE"
        '
        'SLEEPToolStripMenuItem
        '
        Me.SLEEPToolStripMenuItem.Name = "SLEEPToolStripMenuItem"
        Me.SLEEPToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.SLEEPToolStripMenuItem.Text = "SLEEP"
        '
        'GatewayHB1ToolStripMenuItem
        '
        Me.GatewayHB1ToolStripMenuItem.Name = "GatewayHB1ToolStripMenuItem"
        Me.GatewayHB1ToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.GatewayHB1ToolStripMenuItem.Text = "Gateway HB1"
        '
        'GatewayHB2ToolStripMenuItem
        '
        Me.GatewayHB2ToolStripMenuItem.Name = "GatewayHB2ToolStripMenuItem"
        Me.GatewayHB2ToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.GatewayHB2ToolStripMenuItem.Text = "Gateway HB2"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSerialStatus, Me.lblConfigToolStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 414)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(929, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblSerialStatus
        '
        Me.lblSerialStatus.Name = "lblSerialStatus"
        Me.lblSerialStatus.Size = New System.Drawing.Size(40, 17)
        Me.lblSerialStatus.Text = "COM?"
        '
        'lblConfigToolStatus
        '
        Me.lblConfigToolStatus.Name = "lblConfigToolStatus"
        Me.lblConfigToolStatus.Size = New System.Drawing.Size(104, 17)
        Me.lblConfigToolStatus.Text = "Config Tool Status"
        '
        'SerialPort1
        '
        Me.SerialPort1.ReadBufferSize = 100000
        '
        'dataGridView
        '
        Me.dataGridView.AllowUserToAddRows = False
        Me.dataGridView.AllowUserToDeleteRows = False
        Me.dataGridView.AllowUserToResizeColumns = False
        Me.dataGridView.AllowUserToResizeRows = False
        Me.dataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colType, Me.colSignal, Me.colSupply, Me.colExtSupply, Me.colState, Me.colDateTime})
        Me.dataGridView.ContextMenuStrip = Me.ContextMenuStrip_Grid
        Me.dataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridView.Location = New System.Drawing.Point(0, 25)
        Me.dataGridView.Margin = New System.Windows.Forms.Padding(6, 8, 6, 8)
        Me.dataGridView.Name = "dataGridView"
        Me.dataGridView.ReadOnly = True
        Me.dataGridView.RowHeadersVisible = False
        Me.dataGridView.Size = New System.Drawing.Size(929, 389)
        Me.dataGridView.TabIndex = 4
        '
        'colID
        '
        Me.colID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 115
        '
        'colSignal
        '
        Me.colSignal.HeaderText = "Signal"
        Me.colSignal.Name = "colSignal"
        Me.colSignal.ReadOnly = True
        Me.colSignal.Width = 75
        '
        'colSupply
        '
        Me.colSupply.HeaderText = "Battery"
        Me.colSupply.Name = "colSupply"
        Me.colSupply.ReadOnly = True
        Me.colSupply.Width = 75
        '
        'colExtSupply
        '
        Me.colExtSupply.HeaderText = "Ext Supply"
        Me.colExtSupply.Name = "colExtSupply"
        Me.colExtSupply.ReadOnly = True
        Me.colExtSupply.Width = 110
        '
        'colState
        '
        Me.colState.HeaderText = "State"
        Me.colState.Name = "colState"
        Me.colState.ReadOnly = True
        '
        'colDateTime
        '
        Me.colDateTime.HeaderText = "Last Comms"
        Me.colDateTime.Name = "colDateTime"
        Me.colDateTime.ReadOnly = True
        Me.colDateTime.Width = 200
        '
        'ContextMenuStrip_Grid
        '
        Me.ContextMenuStrip_Grid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WakeUnitToolStripMenuItem, Me.ClearFromListToolStripMenuItem, Me.CopySerialToolStripMenuItem, Me.IdentifyToolStripMenuItem, Me.PingUnitToolStripMenuItem})
        Me.ContextMenuStrip_Grid.Name = "ContextMenuStrip_Grid"
        Me.ContextMenuStrip_Grid.Size = New System.Drawing.Size(201, 114)
        '
        'WakeUnitToolStripMenuItem
        '
        Me.WakeUnitToolStripMenuItem.Name = "WakeUnitToolStripMenuItem"
        Me.WakeUnitToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.WakeUnitToolStripMenuItem.Text = "Configure Unit"
        Me.WakeUnitToolStripMenuItem.Visible = False
        '
        'ClearFromListToolStripMenuItem
        '
        Me.ClearFromListToolStripMenuItem.Name = "ClearFromListToolStripMenuItem"
        Me.ClearFromListToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ClearFromListToolStripMenuItem.Text = "Remove Unit From List"
        '
        'CopySerialToolStripMenuItem
        '
        Me.CopySerialToolStripMenuItem.Name = "CopySerialToolStripMenuItem"
        Me.CopySerialToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CopySerialToolStripMenuItem.Text = "Copy ID"
        '
        'IdentifyToolStripMenuItem
        '
        Me.IdentifyToolStripMenuItem.Name = "IdentifyToolStripMenuItem"
        Me.IdentifyToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.IdentifyToolStripMenuItem.Text = "Identify Unit (Flash LED)"
        '
        'PingUnitToolStripMenuItem
        '
        Me.PingUnitToolStripMenuItem.Name = "PingUnitToolStripMenuItem"
        Me.PingUnitToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PingUnitToolStripMenuItem.Text = "Ping Unit"
        '
        'timSerialTask
        '
        '
        'ManualCommandToolStripMenuItem
        '
        Me.ManualCommandToolStripMenuItem.Name = "ManualCommandToolStripMenuItem"
        Me.ManualCommandToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ManualCommandToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ManualCommandToolStripMenuItem.Text = "Manual Command..."
        '
        'winMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 436)
        Me.Controls.Add(Me.dataGridView)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "winMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data View"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Grid.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshPortsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClosePortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesOnStartupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CaptureScreenshotsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportAProblemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblSerialStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerbosityOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AdvancedPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CD255ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BpsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KbpsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransmitAt1mWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmitAt5mWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmitAt25mWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmitAt100mWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents timSerialTask As System.Windows.Forms.Timer
    Friend WithEvents lblConfigToolStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AttachedDeviceInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DevModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ANNOUNCEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Grid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents WakeUnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearFromListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdminModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopySerialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectUnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_400ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_425ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_450ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_475ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_500ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_525ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_550ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_575ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_600ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_625ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F869_650ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AttachedDeviceFrequencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScanChannelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSignal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSupply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExtSupply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IdentifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PingUnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AttachedDeviceSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SLEEPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GatewayHB1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GatewayHB2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualCommandToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
