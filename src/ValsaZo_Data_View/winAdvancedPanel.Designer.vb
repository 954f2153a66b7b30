Namespace ValsaZo_Data_View
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winAdvancedPanel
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
        Me.lblUnitIDLabel = New System.Windows.Forms.Label()
        Me.txtCD = New System.Windows.Forms.TextBox()
        Me.cmdSelectUnit = New System.Windows.Forms.Button()
        Me.lblNodeStateLabel = New System.Windows.Forms.Label()
        Me.lblNodeState = New System.Windows.Forms.Label()
        Me.lblAwakeCounterLabel = New System.Windows.Forms.Label()
        Me.lblAwakeCounter = New System.Windows.Forms.Label()
        Me.lblSerialNumberLabel = New System.Windows.Forms.Label()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblUnitNameLabel = New System.Windows.Forms.Label()
        Me.txtUnitName = New System.Windows.Forms.TextBox()
        Me.lblBatteryLabel = New System.Windows.Forms.Label()
        Me.txtBattery = New System.Windows.Forms.TextBox()
        Me.lblSoftwareVersionLabel = New System.Windows.Forms.Label()
        Me.txtSoftwareVersion = New System.Windows.Forms.TextBox()
        Me.lblCurrentDateAndTimeLabel = New System.Windows.Forms.Label()
        Me.lblCurrentDateAndTime = New System.Windows.Forms.Label()
        Me.cmdPing = New System.Windows.Forms.Button()
        Me.cmdKeepAwake = New System.Windows.Forms.Button()
        Me.nudKeepAwakeSeconds = New System.Windows.Forms.NumericUpDown()
        Me.lblKeepAwakeSecondsLabel = New System.Windows.Forms.Label()
        Me.cmdReadSettings = New System.Windows.Forms.Button()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tabRadio = New System.Windows.Forms.TabPage()
        Me.tabSettings = New System.Windows.Forms.TabPage()
        Me.tabDataLogger = New System.Windows.Forms.TabPage()
        Me.tabModbus = New System.Windows.Forms.TabPage()
        Me.tabSDI12 = New System.Windows.Forms.TabPage()
        Me.tabAccessCodes = New System.Windows.Forms.TabPage()
        Me.lblFLabel = New System.Windows.Forms.Label()
        Me.txtF = New System.Windows.Forms.TextBox()
        Me.cmdReadFrequency = New System.Windows.Forms.Button()
        Me.lblPLLabel = New System.Windows.Forms.Label()
        Me.txtPL = New System.Windows.Forms.TextBox()
        Me.lblFRACOLabel = New System.Windows.Forms.Label()
        Me.txtFRACO = New System.Windows.Forms.TextBox()
        Me.chkReceiverPowerCycling = New System.Windows.Forms.CheckBox()
        Me.grpRadioFrequency = New System.Windows.Forms.GroupBox()
        Me.radioLocal = New System.Windows.Forms.RadioButton()
        Me.radioRemote = New System.Windows.Forms.RadioButton()
        Me.txtRadioFrequency = New System.Windows.Forms.TextBox()
        Me.grpPowerCal = New System.Windows.Forms.GroupBox()
        Me.lblPOW1Label = New System.Windows.Forms.Label()
        Me.txtPOW1 = New System.Windows.Forms.TextBox()
        Me.lblPOW5Label = New System.Windows.Forms.Label()
        Me.txtPOW5 = New System.Windows.Forms.TextBox()
        Me.lblPOW25Label = New System.Windows.Forms.Label()
        Me.txtPOW25 = New System.Windows.Forms.TextBox()
        Me.lblPOW100Label = New System.Windows.Forms.Label()
        Me.txtPOW100 = New System.Windows.Forms.TextBox()
        Me.grpSetRadio = New System.Windows.Forms.GroupBox()
        Me.lblFrequencyLabel = New System.Windows.Forms.Label()
        Me.cmbFrequency = New System.Windows.Forms.ComboBox()
        Me.cmdSetFrequency = New System.Windows.Forms.Button()
        Me.lblRADIOBAUDLabel = New System.Windows.Forms.Label()
        Me.cmbRADIOBAUD = New System.Windows.Forms.ComboBox()
        Me.lblPowerLabel = New System.Windows.Forms.Label()
        Me.cmbPower = New System.Windows.Forms.ComboBox()
        Me.cmdSetFBP = New System.Windows.Forms.Button()
        Me.lblUnitName2Label = New System.Windows.Forms.Label()
        Me.txtUnitName2 = New System.Windows.Forms.TextBox()
        Me.lblRRILabel = New System.Windows.Forms.Label()
        Me.txtRRI = New System.Windows.Forms.TextBox()
        Me.txtRRI2 = New System.Windows.Forms.TextBox()
        Me.lblRRI2Label = New System.Windows.Forms.Label()
        Me.lblXYZLabel = New System.Windows.Forms.Label()
        Me.txtXYZ = New System.Windows.Forms.TextBox()
        Me.lblSendDataOptionsLabel = New System.Windows.Forms.Label()
        Me.cmbSendDataOptions = New System.Windows.Forms.ComboBox()
        Me.lblBusModeLabel = New System.Windows.Forms.Label()
        Me.lblBusMode = New System.Windows.Forms.Label()
        Me.lblSupplyIdleTimeLabel = New System.Windows.Forms.Label()
        Me.txtSupplyIdleTime = New System.Windows.Forms.TextBox()
        Me.lblI2CBusScanLabel = New System.Windows.Forms.Label()
        Me.txtI2CBusScan = New System.Windows.Forms.TextBox()
        Me.chkHourSynchronised = New System.Windows.Forms.CheckBox()
        Me.panelPulseCount = New System.Windows.Forms.Panel()
        Me.lblPulseCountModeLabel = New System.Windows.Forms.Label()
        Me.cmbPulseCountMode = New System.Windows.Forms.ComboBox()
        Me.lblPulseCountPulsesLabel = New System.Windows.Forms.Label()
        Me.txtPulseCountPulses = New System.Windows.Forms.TextBox()
        Me.lblRDL_entriesLabel = New System.Windows.Forms.Label()
        Me.txtRDL_entries = New System.Windows.Forms.TextBox()
        Me.RDLCONFIG_Group = New System.Windows.Forms.GroupBox()
        Me.lblPropsLabel = New System.Windows.Forms.Label()
        Me.txtProps = New System.Windows.Forms.TextBox()
        Me.chkOverwriteOldestData = New System.Windows.Forms.CheckBox()
        Me.lblDataLoggerConfigNakMsg = New System.Windows.Forms.Label()
        Me.cmdLoggerErase = New System.Windows.Forms.Button()
        Me.cmdLoggerDownload = New System.Windows.Forms.Button()
        Me.cmdSampleNow = New System.Windows.Forms.Button()
        Me.dataGridView_Modbus = New System.Windows.Forms.DataGridView()
        Me.colModbusBaud = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModbusParity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModbusSensorAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModbusFunctionCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colModbusRegisterAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModbusRegisterCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModbusDataType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colModbusDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdModbusRead = New System.Windows.Forms.Button()
        Me.cmdModbusWrite = New System.Windows.Forms.Button()
        Me.cmdModbusAddSensor = New System.Windows.Forms.Button()
        Me.cmdModbusAddRow = New System.Windows.Forms.Button()
        Me.cmdModbusRemoveRow = New System.Windows.Forms.Button()
        Me.cmdModbusParameterCount = New System.Windows.Forms.Button()
        Me.lblModbusParameters = New System.Windows.Forms.Label()
        Me.dataGridView_SDI12 = New System.Windows.Forms.DataGridView()
        Me.colSDI12Baud = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSDI12SensorAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSDI12Command = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSDI12DataMask = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSDI12Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdSDI12Read = New System.Windows.Forms.Button()
        Me.cmdSDI12Write = New System.Windows.Forms.Button()
        Me.cmdSDI12AddRow = New System.Windows.Forms.Button()
        Me.cmdSDI12RemoveRow = New System.Windows.Forms.Button()
        Me.cmdSDI12ParameterCount = New System.Windows.Forms.Button()
        Me.lblSDI12Parameters = New System.Windows.Forms.Label()
        Me.timAwakeCounter = New System.Windows.Forms.Timer(Me.components)
        Me.timDataloggerEraseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl.SuspendLayout()
        Me.tabRadio.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.tabDataLogger.SuspendLayout()
        Me.tabModbus.SuspendLayout()
        Me.tabSDI12.SuspendLayout()
        Me.tabAccessCodes.SuspendLayout()
        Me.grpRadioFrequency.SuspendLayout()
        Me.grpPowerCal.SuspendLayout()
        Me.grpSetRadio.SuspendLayout()
        Me.panelPulseCount.SuspendLayout()
        Me.RDLCONFIG_Group.SuspendLayout()
        CType(Me.nudKeepAwakeSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataGridView_Modbus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataGridView_SDI12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUnitIDLabel
        '
        Me.lblUnitIDLabel.AutoSize = True
        Me.lblUnitIDLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblUnitIDLabel.Name = "lblUnitIDLabel"
        Me.lblUnitIDLabel.TabIndex = 0
        Me.lblUnitIDLabel.Text = "Unit ID:"
        '
        'txtCD
        '
        Me.txtCD.Location = New System.Drawing.Point(80, 12)
        Me.txtCD.Name = "txtCD"
        Me.txtCD.Size = New System.Drawing.Size(120, 20)
        Me.txtCD.TabIndex = 1
        '
        'cmdSelectUnit
        '
        Me.cmdSelectUnit.Location = New System.Drawing.Point(206, 10)
        Me.cmdSelectUnit.Name = "cmdSelectUnit"
        Me.cmdSelectUnit.Size = New System.Drawing.Size(70, 25)
        Me.cmdSelectUnit.TabIndex = 2
        Me.cmdSelectUnit.Text = "Select"
        Me.cmdSelectUnit.UseVisualStyleBackColor = True
        '
        'lblNodeStateLabel
        '
        Me.lblNodeStateLabel.AutoSize = True
        Me.lblNodeStateLabel.Location = New System.Drawing.Point(300, 15)
        Me.lblNodeStateLabel.Name = "lblNodeStateLabel"
        Me.lblNodeStateLabel.TabIndex = 3
        Me.lblNodeStateLabel.Text = "State:"
        '
        'lblNodeState
        '
        Me.lblNodeState.Location = New System.Drawing.Point(345, 15)
        Me.lblNodeState.Name = "lblNodeState"
        Me.lblNodeState.Size = New System.Drawing.Size(90, 13)
        Me.lblNodeState.TabIndex = 4
        Me.lblNodeState.Text = ""
        '
        'lblAwakeCounterLabel
        '
        Me.lblAwakeCounterLabel.AutoSize = True
        Me.lblAwakeCounterLabel.Location = New System.Drawing.Point(445, 15)
        Me.lblAwakeCounterLabel.Name = "lblAwakeCounterLabel"
        Me.lblAwakeCounterLabel.TabIndex = 5
        Me.lblAwakeCounterLabel.Text = "Awake for (s):"
        '
        'lblAwakeCounter
        '
        Me.lblAwakeCounter.Location = New System.Drawing.Point(525, 15)
        Me.lblAwakeCounter.Name = "lblAwakeCounter"
        Me.lblAwakeCounter.Size = New System.Drawing.Size(60, 13)
        Me.lblAwakeCounter.TabIndex = 6
        Me.lblAwakeCounter.Text = ""
        '
        'lblSerialNumberLabel
        '
        Me.lblSerialNumberLabel.AutoSize = True
        Me.lblSerialNumberLabel.Location = New System.Drawing.Point(600, 15)
        Me.lblSerialNumberLabel.Name = "lblSerialNumberLabel"
        Me.lblSerialNumberLabel.TabIndex = 7
        Me.lblSerialNumberLabel.Text = "Serial:"
        Me.lblSerialNumberLabel.Visible = False
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.Location = New System.Drawing.Point(645, 15)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(100, 13)
        Me.lblSerialNumber.TabIndex = 8
        Me.lblSerialNumber.Text = ""
        Me.lblSerialNumber.Visible = False
        '
        'lblUnitNameLabel
        '
        Me.lblUnitNameLabel.AutoSize = True
        Me.lblUnitNameLabel.Location = New System.Drawing.Point(12, 45)
        Me.lblUnitNameLabel.Name = "lblUnitNameLabel"
        Me.lblUnitNameLabel.TabIndex = 9
        Me.lblUnitNameLabel.Text = "Name:"
        '
        'txtUnitName
        '
        Me.txtUnitName.Location = New System.Drawing.Point(80, 42)
        Me.txtUnitName.Name = "txtUnitName"
        Me.txtUnitName.ReadOnly = True
        Me.txtUnitName.Size = New System.Drawing.Size(196, 20)
        Me.txtUnitName.TabIndex = 10
        '
        'lblBatteryLabel
        '
        Me.lblBatteryLabel.AutoSize = True
        Me.lblBatteryLabel.Location = New System.Drawing.Point(300, 45)
        Me.lblBatteryLabel.Name = "lblBatteryLabel"
        Me.lblBatteryLabel.TabIndex = 11
        Me.lblBatteryLabel.Text = "Battery:"
        '
        'txtBattery
        '
        Me.txtBattery.Location = New System.Drawing.Point(345, 42)
        Me.txtBattery.Name = "txtBattery"
        Me.txtBattery.ReadOnly = True
        Me.txtBattery.Size = New System.Drawing.Size(90, 20)
        Me.txtBattery.TabIndex = 12
        '
        'lblSoftwareVersionLabel
        '
        Me.lblSoftwareVersionLabel.AutoSize = True
        Me.lblSoftwareVersionLabel.Location = New System.Drawing.Point(445, 45)
        Me.lblSoftwareVersionLabel.Name = "lblSoftwareVersionLabel"
        Me.lblSoftwareVersionLabel.TabIndex = 13
        Me.lblSoftwareVersionLabel.Text = "Software:"
        '
        'txtSoftwareVersion
        '
        Me.txtSoftwareVersion.Location = New System.Drawing.Point(525, 42)
        Me.txtSoftwareVersion.Name = "txtSoftwareVersion"
        Me.txtSoftwareVersion.ReadOnly = True
        Me.txtSoftwareVersion.Size = New System.Drawing.Size(80, 20)
        Me.txtSoftwareVersion.TabIndex = 14
        '
        'lblCurrentDateAndTimeLabel
        '
        Me.lblCurrentDateAndTimeLabel.AutoSize = True
        Me.lblCurrentDateAndTimeLabel.Location = New System.Drawing.Point(12, 75)
        Me.lblCurrentDateAndTimeLabel.Name = "lblCurrentDateAndTimeLabel"
        Me.lblCurrentDateAndTimeLabel.TabIndex = 15
        Me.lblCurrentDateAndTimeLabel.Text = "Unit time:"
        '
        'lblCurrentDateAndTime
        '
        Me.lblCurrentDateAndTime.Location = New System.Drawing.Point(80, 75)
        Me.lblCurrentDateAndTime.Name = "lblCurrentDateAndTime"
        Me.lblCurrentDateAndTime.Size = New System.Drawing.Size(200, 13)
        Me.lblCurrentDateAndTime.TabIndex = 16
        Me.lblCurrentDateAndTime.Text = ""
        '
        'cmdPing
        '
        Me.cmdPing.Location = New System.Drawing.Point(300, 70)
        Me.cmdPing.Name = "cmdPing"
        Me.cmdPing.Size = New System.Drawing.Size(75, 25)
        Me.cmdPing.TabIndex = 17
        Me.cmdPing.Text = "Ping"
        Me.cmdPing.UseVisualStyleBackColor = True
        '
        'cmdKeepAwake
        '
        Me.cmdKeepAwake.Location = New System.Drawing.Point(385, 70)
        Me.cmdKeepAwake.Name = "cmdKeepAwake"
        Me.cmdKeepAwake.Size = New System.Drawing.Size(85, 25)
        Me.cmdKeepAwake.TabIndex = 18
        Me.cmdKeepAwake.Text = "Keep awake"
        Me.cmdKeepAwake.UseVisualStyleBackColor = True
        '
        'nudKeepAwakeSeconds
        '
        Me.nudKeepAwakeSeconds.Location = New System.Drawing.Point(476, 73)
        Me.nudKeepAwakeSeconds.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudKeepAwakeSeconds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudKeepAwakeSeconds.Name = "nudKeepAwakeSeconds"
        Me.nudKeepAwakeSeconds.Size = New System.Drawing.Size(70, 20)
        Me.nudKeepAwakeSeconds.TabIndex = 19
        Me.nudKeepAwakeSeconds.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'lblKeepAwakeSecondsLabel
        '
        Me.lblKeepAwakeSecondsLabel.AutoSize = True
        Me.lblKeepAwakeSecondsLabel.Location = New System.Drawing.Point(550, 75)
        Me.lblKeepAwakeSecondsLabel.Name = "lblKeepAwakeSecondsLabel"
        Me.lblKeepAwakeSecondsLabel.TabIndex = 20
        Me.lblKeepAwakeSecondsLabel.Text = "s"
        '
        'cmdReadSettings
        '
        Me.cmdReadSettings.Location = New System.Drawing.Point(600, 70)
        Me.cmdReadSettings.Name = "cmdReadSettings"
        Me.cmdReadSettings.Size = New System.Drawing.Size(145, 25)
        Me.cmdReadSettings.TabIndex = 21
        Me.cmdReadSettings.Text = "Read settings"
        Me.cmdReadSettings.UseVisualStyleBackColor = True
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabRadio)
        Me.TabControl.Controls.Add(Me.tabSettings)
        Me.TabControl.Controls.Add(Me.tabDataLogger)
        Me.TabControl.Controls.Add(Me.tabModbus)
        Me.TabControl.Controls.Add(Me.tabSDI12)
        Me.TabControl.Controls.Add(Me.tabAccessCodes)
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Location = New System.Drawing.Point(12, 105)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New System.Drawing.Size(836, 483)
        Me.TabControl.TabIndex = 22
        '
        'tabRadio
        '
        Me.tabRadio.Controls.Add(Me.lblFLabel)
        Me.tabRadio.Controls.Add(Me.txtF)
        Me.tabRadio.Controls.Add(Me.cmdReadFrequency)
        Me.tabRadio.Controls.Add(Me.lblPLLabel)
        Me.tabRadio.Controls.Add(Me.txtPL)
        Me.tabRadio.Controls.Add(Me.lblFRACOLabel)
        Me.tabRadio.Controls.Add(Me.txtFRACO)
        Me.tabRadio.Controls.Add(Me.chkReceiverPowerCycling)
        Me.tabRadio.Controls.Add(Me.grpRadioFrequency)
        Me.tabRadio.Controls.Add(Me.grpPowerCal)
        Me.tabRadio.Controls.Add(Me.grpSetRadio)
        Me.tabRadio.Location = New System.Drawing.Point(4, 22)
        Me.tabRadio.Name = "tabRadio"
        Me.tabRadio.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRadio.Size = New System.Drawing.Size(828, 457)
        Me.tabRadio.TabIndex = 0
        Me.tabRadio.Text = "Radio"
        Me.tabRadio.UseVisualStyleBackColor = True
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.lblUnitName2Label)
        Me.tabSettings.Controls.Add(Me.txtUnitName2)
        Me.tabSettings.Controls.Add(Me.lblRRILabel)
        Me.tabSettings.Controls.Add(Me.txtRRI)
        Me.tabSettings.Controls.Add(Me.txtRRI2)
        Me.tabSettings.Controls.Add(Me.lblRRI2Label)
        Me.tabSettings.Controls.Add(Me.lblXYZLabel)
        Me.tabSettings.Controls.Add(Me.txtXYZ)
        Me.tabSettings.Controls.Add(Me.lblSendDataOptionsLabel)
        Me.tabSettings.Controls.Add(Me.cmbSendDataOptions)
        Me.tabSettings.Controls.Add(Me.lblBusModeLabel)
        Me.tabSettings.Controls.Add(Me.lblBusMode)
        Me.tabSettings.Controls.Add(Me.lblSupplyIdleTimeLabel)
        Me.tabSettings.Controls.Add(Me.txtSupplyIdleTime)
        Me.tabSettings.Controls.Add(Me.lblI2CBusScanLabel)
        Me.tabSettings.Controls.Add(Me.txtI2CBusScan)
        Me.tabSettings.Controls.Add(Me.chkHourSynchronised)
        Me.tabSettings.Controls.Add(Me.panelPulseCount)
        Me.tabSettings.Location = New System.Drawing.Point(4, 22)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSettings.Size = New System.Drawing.Size(828, 457)
        Me.tabSettings.TabIndex = 1
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.UseVisualStyleBackColor = True
        '
        'tabDataLogger
        '
        Me.tabDataLogger.Controls.Add(Me.lblRDL_entriesLabel)
        Me.tabDataLogger.Controls.Add(Me.txtRDL_entries)
        Me.tabDataLogger.Controls.Add(Me.RDLCONFIG_Group)
        Me.tabDataLogger.Controls.Add(Me.lblDataLoggerConfigNakMsg)
        Me.tabDataLogger.Controls.Add(Me.cmdLoggerErase)
        Me.tabDataLogger.Controls.Add(Me.cmdLoggerDownload)
        Me.tabDataLogger.Controls.Add(Me.cmdSampleNow)
        Me.tabDataLogger.Location = New System.Drawing.Point(4, 22)
        Me.tabDataLogger.Name = "tabDataLogger"
        Me.tabDataLogger.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDataLogger.Size = New System.Drawing.Size(828, 457)
        Me.tabDataLogger.TabIndex = 2
        Me.tabDataLogger.Text = "Data logger"
        Me.tabDataLogger.UseVisualStyleBackColor = True
        '
        'tabModbus
        '
        Me.tabModbus.Controls.Add(Me.dataGridView_Modbus)
        Me.tabModbus.Controls.Add(Me.cmdModbusRead)
        Me.tabModbus.Controls.Add(Me.cmdModbusWrite)
        Me.tabModbus.Controls.Add(Me.cmdModbusAddSensor)
        Me.tabModbus.Controls.Add(Me.cmdModbusAddRow)
        Me.tabModbus.Controls.Add(Me.cmdModbusRemoveRow)
        Me.tabModbus.Controls.Add(Me.cmdModbusParameterCount)
        Me.tabModbus.Controls.Add(Me.lblModbusParameters)
        Me.tabModbus.Location = New System.Drawing.Point(4, 22)
        Me.tabModbus.Name = "tabModbus"
        Me.tabModbus.Padding = New System.Windows.Forms.Padding(3)
        Me.tabModbus.Size = New System.Drawing.Size(828, 457)
        Me.tabModbus.TabIndex = 3
        Me.tabModbus.Text = "Modbus"
        Me.tabModbus.UseVisualStyleBackColor = True
        '
        'tabSDI12
        '
        Me.tabSDI12.Controls.Add(Me.dataGridView_SDI12)
        Me.tabSDI12.Controls.Add(Me.cmdSDI12Read)
        Me.tabSDI12.Controls.Add(Me.cmdSDI12Write)
        Me.tabSDI12.Controls.Add(Me.cmdSDI12AddRow)
        Me.tabSDI12.Controls.Add(Me.cmdSDI12RemoveRow)
        Me.tabSDI12.Controls.Add(Me.cmdSDI12ParameterCount)
        Me.tabSDI12.Controls.Add(Me.lblSDI12Parameters)
        Me.tabSDI12.Location = New System.Drawing.Point(4, 22)
        Me.tabSDI12.Name = "tabSDI12"
        Me.tabSDI12.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSDI12.Size = New System.Drawing.Size(828, 457)
        Me.tabSDI12.TabIndex = 4
        Me.tabSDI12.Text = "SDI-12"
        Me.tabSDI12.UseVisualStyleBackColor = True
        '
        'tabAccessCodes
        '
        Me.tabAccessCodes.Location = New System.Drawing.Point(4, 22)
        Me.tabAccessCodes.Name = "tabAccessCodes"
        Me.tabAccessCodes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAccessCodes.Size = New System.Drawing.Size(828, 457)
        Me.tabAccessCodes.TabIndex = 5
        Me.tabAccessCodes.Text = "Access Codes"
        Me.tabAccessCodes.UseVisualStyleBackColor = True
        '
        'lblFLabel
        '
        Me.lblFLabel.AutoSize = True
        Me.lblFLabel.Location = New System.Drawing.Point(15, 18)
        Me.lblFLabel.Name = "lblFLabel"
        Me.lblFLabel.TabIndex = 0
        Me.lblFLabel.Text = "Frequency:"
        '
        'txtF
        '
        Me.txtF.Location = New System.Drawing.Point(130, 15)
        Me.txtF.Name = "txtF"
        Me.txtF.ReadOnly = True
        Me.txtF.Size = New System.Drawing.Size(120, 20)
        Me.txtF.TabIndex = 1
        '
        'cmdReadFrequency
        '
        Me.cmdReadFrequency.Location = New System.Drawing.Point(260, 13)
        Me.cmdReadFrequency.Name = "cmdReadFrequency"
        Me.cmdReadFrequency.Size = New System.Drawing.Size(120, 25)
        Me.cmdReadFrequency.TabIndex = 2
        Me.cmdReadFrequency.Text = "Read frequency"
        Me.cmdReadFrequency.UseVisualStyleBackColor = True
        '
        'lblPLLabel
        '
        Me.lblPLLabel.AutoSize = True
        Me.lblPLLabel.Location = New System.Drawing.Point(15, 48)
        Me.lblPLLabel.Name = "lblPLLabel"
        Me.lblPLLabel.TabIndex = 3
        Me.lblPLLabel.Text = "Power level:"
        '
        'txtPL
        '
        Me.txtPL.Location = New System.Drawing.Point(130, 45)
        Me.txtPL.Name = "txtPL"
        Me.txtPL.ReadOnly = True
        Me.txtPL.Size = New System.Drawing.Size(120, 20)
        Me.txtPL.TabIndex = 4
        '
        'lblFRACOLabel
        '
        Me.lblFRACOLabel.AutoSize = True
        Me.lblFRACOLabel.Location = New System.Drawing.Point(15, 78)
        Me.lblFRACOLabel.Name = "lblFRACOLabel"
        Me.lblFRACOLabel.TabIndex = 5
        Me.lblFRACOLabel.Text = "Frac offset:"
        '
        'txtFRACO
        '
        Me.txtFRACO.Location = New System.Drawing.Point(130, 75)
        Me.txtFRACO.Name = "txtFRACO"
        Me.txtFRACO.ReadOnly = True
        Me.txtFRACO.Size = New System.Drawing.Size(120, 20)
        Me.txtFRACO.TabIndex = 6
        '
        'chkReceiverPowerCycling
        '
        Me.chkReceiverPowerCycling.AutoCheck = False
        Me.chkReceiverPowerCycling.AutoSize = True
        Me.chkReceiverPowerCycling.Location = New System.Drawing.Point(18, 105)
        Me.chkReceiverPowerCycling.Name = "chkReceiverPowerCycling"
        Me.chkReceiverPowerCycling.TabIndex = 7
        Me.chkReceiverPowerCycling.Text = "Receiver power cycling"
        Me.chkReceiverPowerCycling.UseVisualStyleBackColor = True
        '
        'grpRadioFrequency
        '
        Me.grpRadioFrequency.Controls.Add(Me.radioLocal)
        Me.grpRadioFrequency.Controls.Add(Me.radioRemote)
        Me.grpRadioFrequency.Controls.Add(Me.txtRadioFrequency)
        Me.grpRadioFrequency.Location = New System.Drawing.Point(400, 10)
        Me.grpRadioFrequency.Name = "grpRadioFrequency"
        Me.grpRadioFrequency.Size = New System.Drawing.Size(310, 80)
        Me.grpRadioFrequency.TabIndex = 8
        Me.grpRadioFrequency.Text = "Frequency shown (Hz)"
        '
        'radioLocal
        '
        Me.radioLocal.AutoSize = True
        Me.radioLocal.Location = New System.Drawing.Point(15, 22)
        Me.radioLocal.Name = "radioLocal"
        Me.radioLocal.TabIndex = 0
        Me.radioLocal.Text = "Attached device"
        Me.radioLocal.UseVisualStyleBackColor = True
        '
        'radioRemote
        '
        Me.radioRemote.AutoSize = True
        Me.radioRemote.Checked = True
        Me.radioRemote.Location = New System.Drawing.Point(140, 22)
        Me.radioRemote.Name = "radioRemote"
        Me.radioRemote.TabIndex = 1
        Me.radioRemote.TabStop = True
        Me.radioRemote.Text = "Remote unit"
        Me.radioRemote.UseVisualStyleBackColor = True
        '
        'txtRadioFrequency
        '
        Me.txtRadioFrequency.Location = New System.Drawing.Point(15, 48)
        Me.txtRadioFrequency.Name = "txtRadioFrequency"
        Me.txtRadioFrequency.ReadOnly = True
        Me.txtRadioFrequency.Size = New System.Drawing.Size(200, 20)
        Me.txtRadioFrequency.TabIndex = 2
        '
        'grpPowerCal
        '
        Me.grpPowerCal.Controls.Add(Me.lblPOW1Label)
        Me.grpPowerCal.Controls.Add(Me.txtPOW1)
        Me.grpPowerCal.Controls.Add(Me.lblPOW5Label)
        Me.grpPowerCal.Controls.Add(Me.txtPOW5)
        Me.grpPowerCal.Controls.Add(Me.lblPOW25Label)
        Me.grpPowerCal.Controls.Add(Me.txtPOW25)
        Me.grpPowerCal.Controls.Add(Me.lblPOW100Label)
        Me.grpPowerCal.Controls.Add(Me.txtPOW100)
        Me.grpPowerCal.Location = New System.Drawing.Point(400, 100)
        Me.grpPowerCal.Name = "grpPowerCal"
        Me.grpPowerCal.Size = New System.Drawing.Size(310, 80)
        Me.grpPowerCal.TabIndex = 9
        Me.grpPowerCal.Text = "Power calibration"
        '
        'lblPOW1Label
        '
        Me.lblPOW1Label.AutoSize = True
        Me.lblPOW1Label.Location = New System.Drawing.Point(15, 22)
        Me.lblPOW1Label.Name = "lblPOW1Label"
        Me.lblPOW1Label.TabIndex = 0
        Me.lblPOW1Label.Text = "1 mW"
        '
        'txtPOW1
        '
        Me.txtPOW1.Location = New System.Drawing.Point(15, 42)
        Me.txtPOW1.Name = "txtPOW1"
        Me.txtPOW1.ReadOnly = True
        Me.txtPOW1.Size = New System.Drawing.Size(60, 20)
        Me.txtPOW1.TabIndex = 1
        '
        'lblPOW5Label
        '
        Me.lblPOW5Label.AutoSize = True
        Me.lblPOW5Label.Location = New System.Drawing.Point(85, 22)
        Me.lblPOW5Label.Name = "lblPOW5Label"
        Me.lblPOW5Label.TabIndex = 2
        Me.lblPOW5Label.Text = "5 mW"
        '
        'txtPOW5
        '
        Me.txtPOW5.Location = New System.Drawing.Point(85, 42)
        Me.txtPOW5.Name = "txtPOW5"
        Me.txtPOW5.ReadOnly = True
        Me.txtPOW5.Size = New System.Drawing.Size(60, 20)
        Me.txtPOW5.TabIndex = 3
        '
        'lblPOW25Label
        '
        Me.lblPOW25Label.AutoSize = True
        Me.lblPOW25Label.Location = New System.Drawing.Point(155, 22)
        Me.lblPOW25Label.Name = "lblPOW25Label"
        Me.lblPOW25Label.TabIndex = 4
        Me.lblPOW25Label.Text = "25 mW"
        '
        'txtPOW25
        '
        Me.txtPOW25.Location = New System.Drawing.Point(155, 42)
        Me.txtPOW25.Name = "txtPOW25"
        Me.txtPOW25.ReadOnly = True
        Me.txtPOW25.Size = New System.Drawing.Size(60, 20)
        Me.txtPOW25.TabIndex = 5
        '
        'lblPOW100Label
        '
        Me.lblPOW100Label.AutoSize = True
        Me.lblPOW100Label.Location = New System.Drawing.Point(225, 22)
        Me.lblPOW100Label.Name = "lblPOW100Label"
        Me.lblPOW100Label.TabIndex = 6
        Me.lblPOW100Label.Text = "100 mW"
        '
        'txtPOW100
        '
        Me.txtPOW100.Location = New System.Drawing.Point(225, 42)
        Me.txtPOW100.Name = "txtPOW100"
        Me.txtPOW100.ReadOnly = True
        Me.txtPOW100.Size = New System.Drawing.Size(60, 20)
        Me.txtPOW100.TabIndex = 7
        '
        'grpSetRadio
        '
        Me.grpSetRadio.Controls.Add(Me.lblFrequencyLabel)
        Me.grpSetRadio.Controls.Add(Me.cmbFrequency)
        Me.grpSetRadio.Controls.Add(Me.cmdSetFrequency)
        Me.grpSetRadio.Controls.Add(Me.lblRADIOBAUDLabel)
        Me.grpSetRadio.Controls.Add(Me.cmbRADIOBAUD)
        Me.grpSetRadio.Controls.Add(Me.lblPowerLabel)
        Me.grpSetRadio.Controls.Add(Me.cmbPower)
        Me.grpSetRadio.Controls.Add(Me.cmdSetFBP)
        Me.grpSetRadio.Location = New System.Drawing.Point(15, 200)
        Me.grpSetRadio.Name = "grpSetRadio"
        Me.grpSetRadio.Size = New System.Drawing.Size(695, 120)
        Me.grpSetRadio.TabIndex = 10
        Me.grpSetRadio.Text = "Change the unit's radio"
        '
        'lblFrequencyLabel
        '
        Me.lblFrequencyLabel.AutoSize = True
        Me.lblFrequencyLabel.Location = New System.Drawing.Point(15, 28)
        Me.lblFrequencyLabel.Name = "lblFrequencyLabel"
        Me.lblFrequencyLabel.TabIndex = 0
        Me.lblFrequencyLabel.Text = "Frequency:"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.FormattingEnabled = True
        Me.cmbFrequency.Location = New System.Drawing.Point(120, 25)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(130, 21)
        Me.cmbFrequency.TabIndex = 1
        '
        'cmdSetFrequency
        '
        Me.cmdSetFrequency.Location = New System.Drawing.Point(260, 23)
        Me.cmdSetFrequency.Name = "cmdSetFrequency"
        Me.cmdSetFrequency.Size = New System.Drawing.Size(120, 25)
        Me.cmdSetFrequency.TabIndex = 2
        Me.cmdSetFrequency.Text = "Set frequency"
        Me.cmdSetFrequency.UseVisualStyleBackColor = True
        '
        'lblRADIOBAUDLabel
        '
        Me.lblRADIOBAUDLabel.AutoSize = True
        Me.lblRADIOBAUDLabel.Location = New System.Drawing.Point(15, 58)
        Me.lblRADIOBAUDLabel.Name = "lblRADIOBAUDLabel"
        Me.lblRADIOBAUDLabel.TabIndex = 3
        Me.lblRADIOBAUDLabel.Text = "Data rate (bps):"
        '
        'cmbRADIOBAUD
        '
        Me.cmbRADIOBAUD.FormattingEnabled = True
        Me.cmbRADIOBAUD.Items.AddRange(New Object() {"200", "2400", "4800", "9600", "19200", "38400", "100000"})
        Me.cmbRADIOBAUD.Location = New System.Drawing.Point(120, 55)
        Me.cmbRADIOBAUD.Name = "cmbRADIOBAUD"
        Me.cmbRADIOBAUD.Size = New System.Drawing.Size(130, 21)
        Me.cmbRADIOBAUD.TabIndex = 4
        '
        'lblPowerLabel
        '
        Me.lblPowerLabel.AutoSize = True
        Me.lblPowerLabel.Location = New System.Drawing.Point(15, 88)
        Me.lblPowerLabel.Name = "lblPowerLabel"
        Me.lblPowerLabel.TabIndex = 5
        Me.lblPowerLabel.Text = "Power:"
        '
        'cmbPower
        '
        Me.cmbPower.FormattingEnabled = True
        Me.cmbPower.Items.AddRange(New Object() {"1 mW", "5 mW", "25 mW", "100 mW"})
        Me.cmbPower.Location = New System.Drawing.Point(120, 85)
        Me.cmbPower.Name = "cmbPower"
        Me.cmbPower.Size = New System.Drawing.Size(130, 21)
        Me.cmbPower.TabIndex = 6
        '
        'cmdSetFBP
        '
        Me.cmdSetFBP.Location = New System.Drawing.Point(260, 83)
        Me.cmdSetFBP.Name = "cmdSetFBP"
        Me.cmdSetFBP.Size = New System.Drawing.Size(220, 25)
        Me.cmdSetFBP.TabIndex = 7
        Me.cmdSetFBP.Text = "Set frequency, data rate and power"
        Me.cmdSetFBP.UseVisualStyleBackColor = True
        '
        'lblUnitName2Label
        '
        Me.lblUnitName2Label.AutoSize = True
        Me.lblUnitName2Label.Location = New System.Drawing.Point(15, 18)
        Me.lblUnitName2Label.Name = "lblUnitName2Label"
        Me.lblUnitName2Label.TabIndex = 0
        Me.lblUnitName2Label.Text = "Unit name:"
        '
        'txtUnitName2
        '
        Me.txtUnitName2.Location = New System.Drawing.Point(170, 15)
        Me.txtUnitName2.Name = "txtUnitName2"
        Me.txtUnitName2.ReadOnly = True
        Me.txtUnitName2.Size = New System.Drawing.Size(200, 20)
        Me.txtUnitName2.TabIndex = 1
        '
        'lblRRILabel
        '
        Me.lblRRILabel.AutoSize = True
        Me.lblRRILabel.Location = New System.Drawing.Point(15, 48)
        Me.lblRRILabel.Name = "lblRRILabel"
        Me.lblRRILabel.TabIndex = 2
        Me.lblRRILabel.Text = "Report interval:"
        '
        'txtRRI
        '
        Me.txtRRI.Location = New System.Drawing.Point(170, 45)
        Me.txtRRI.Name = "txtRRI"
        Me.txtRRI.ReadOnly = True
        Me.txtRRI.Size = New System.Drawing.Size(120, 20)
        Me.txtRRI.TabIndex = 3
        '
        'txtRRI2
        '
        Me.txtRRI2.Location = New System.Drawing.Point(300, 45)
        Me.txtRRI2.Name = "txtRRI2"
        Me.txtRRI2.ReadOnly = True
        Me.txtRRI2.Size = New System.Drawing.Size(70, 20)
        Me.txtRRI2.TabIndex = 4
        '
        'lblRRI2Label
        '
        Me.lblRRI2Label.AutoSize = True
        Me.lblRRI2Label.Location = New System.Drawing.Point(375, 48)
        Me.lblRRI2Label.Name = "lblRRI2Label"
        Me.lblRRI2Label.TabIndex = 5
        Me.lblRRI2Label.Text = "s"
        '
        'lblXYZLabel
        '
        Me.lblXYZLabel.AutoSize = True
        Me.lblXYZLabel.Location = New System.Drawing.Point(15, 78)
        Me.lblXYZLabel.Name = "lblXYZLabel"
        Me.lblXYZLabel.TabIndex = 6
        Me.lblXYZLabel.Text = "XYZ:"
        '
        'txtXYZ
        '
        Me.txtXYZ.Location = New System.Drawing.Point(170, 75)
        Me.txtXYZ.Name = "txtXYZ"
        Me.txtXYZ.ReadOnly = True
        Me.txtXYZ.Size = New System.Drawing.Size(200, 20)
        Me.txtXYZ.TabIndex = 7
        '
        'lblSendDataOptionsLabel
        '
        Me.lblSendDataOptionsLabel.AutoSize = True
        Me.lblSendDataOptionsLabel.Location = New System.Drawing.Point(15, 108)
        Me.lblSendDataOptionsLabel.Name = "lblSendDataOptionsLabel"
        Me.lblSendDataOptionsLabel.TabIndex = 8
        Me.lblSendDataOptionsLabel.Text = "Send data on sample:"
        '
        'cmbSendDataOptions
        '
        Me.cmbSendDataOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSendDataOptions.FormattingEnabled = True
        Me.cmbSendDataOptions.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cmbSendDataOptions.Location = New System.Drawing.Point(170, 105)
        Me.cmbSendDataOptions.Name = "cmbSendDataOptions"
        Me.cmbSendDataOptions.Size = New System.Drawing.Size(200, 21)
        Me.cmbSendDataOptions.TabIndex = 9
        '
        'lblBusModeLabel
        '
        Me.lblBusModeLabel.AutoSize = True
        Me.lblBusModeLabel.Location = New System.Drawing.Point(15, 138)
        Me.lblBusModeLabel.Name = "lblBusModeLabel"
        Me.lblBusModeLabel.TabIndex = 10
        Me.lblBusModeLabel.Text = "Bus mode:"
        '
        'lblBusMode
        '
        Me.lblBusMode.Location = New System.Drawing.Point(170, 138)
        Me.lblBusMode.Name = "lblBusMode"
        Me.lblBusMode.Size = New System.Drawing.Size(200, 13)
        Me.lblBusMode.TabIndex = 11
        Me.lblBusMode.Text = ""
        '
        'lblSupplyIdleTimeLabel
        '
        Me.lblSupplyIdleTimeLabel.AutoSize = True
        Me.lblSupplyIdleTimeLabel.Location = New System.Drawing.Point(15, 168)
        Me.lblSupplyIdleTimeLabel.Name = "lblSupplyIdleTimeLabel"
        Me.lblSupplyIdleTimeLabel.TabIndex = 12
        Me.lblSupplyIdleTimeLabel.Text = "Supply idle time (ms):"
        '
        'txtSupplyIdleTime
        '
        Me.txtSupplyIdleTime.Location = New System.Drawing.Point(170, 165)
        Me.txtSupplyIdleTime.Name = "txtSupplyIdleTime"
        Me.txtSupplyIdleTime.ReadOnly = True
        Me.txtSupplyIdleTime.Size = New System.Drawing.Size(120, 20)
        Me.txtSupplyIdleTime.TabIndex = 13
        '
        'lblI2CBusScanLabel
        '
        Me.lblI2CBusScanLabel.AutoSize = True
        Me.lblI2CBusScanLabel.Location = New System.Drawing.Point(15, 198)
        Me.lblI2CBusScanLabel.Name = "lblI2CBusScanLabel"
        Me.lblI2CBusScanLabel.TabIndex = 14
        Me.lblI2CBusScanLabel.Text = "I2C bus scan:"
        '
        'txtI2CBusScan
        '
        Me.txtI2CBusScan.Location = New System.Drawing.Point(170, 195)
        Me.txtI2CBusScan.Name = "txtI2CBusScan"
        Me.txtI2CBusScan.ReadOnly = True
        Me.txtI2CBusScan.Size = New System.Drawing.Size(400, 20)
        Me.txtI2CBusScan.TabIndex = 15
        '
        'chkHourSynchronised
        '
        Me.chkHourSynchronised.AutoCheck = False
        Me.chkHourSynchronised.AutoSize = True
        Me.chkHourSynchronised.Location = New System.Drawing.Point(18, 225)
        Me.chkHourSynchronised.Name = "chkHourSynchronised"
        Me.chkHourSynchronised.TabIndex = 16
        Me.chkHourSynchronised.Text = "Sampling synchronised to the hour"
        Me.chkHourSynchronised.UseVisualStyleBackColor = True
        '
        'panelPulseCount
        '
        Me.panelPulseCount.Controls.Add(Me.lblPulseCountModeLabel)
        Me.panelPulseCount.Controls.Add(Me.cmbPulseCountMode)
        Me.panelPulseCount.Controls.Add(Me.lblPulseCountPulsesLabel)
        Me.panelPulseCount.Controls.Add(Me.txtPulseCountPulses)
        Me.panelPulseCount.Location = New System.Drawing.Point(12, 255)
        Me.panelPulseCount.Name = "panelPulseCount"
        Me.panelPulseCount.Size = New System.Drawing.Size(450, 60)
        Me.panelPulseCount.TabIndex = 17
        Me.panelPulseCount.Visible = False
        '
        'lblPulseCountModeLabel
        '
        Me.lblPulseCountModeLabel.AutoSize = True
        Me.lblPulseCountModeLabel.Location = New System.Drawing.Point(3, 8)
        Me.lblPulseCountModeLabel.Name = "lblPulseCountModeLabel"
        Me.lblPulseCountModeLabel.TabIndex = 0
        Me.lblPulseCountModeLabel.Text = "Pulse count mode:"
        '
        'cmbPulseCountMode
        '
        Me.cmbPulseCountMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPulseCountMode.FormattingEnabled = True
        Me.cmbPulseCountMode.Items.AddRange(New Object() {"Disabled", "Enabled", "Enabled Reset on Sample"})
        Me.cmbPulseCountMode.Location = New System.Drawing.Point(158, 5)
        Me.cmbPulseCountMode.Name = "cmbPulseCountMode"
        Me.cmbPulseCountMode.Size = New System.Drawing.Size(200, 21)
        Me.cmbPulseCountMode.TabIndex = 1
        '
        'lblPulseCountPulsesLabel
        '
        Me.lblPulseCountPulsesLabel.AutoSize = True
        Me.lblPulseCountPulsesLabel.Location = New System.Drawing.Point(3, 38)
        Me.lblPulseCountPulsesLabel.Name = "lblPulseCountPulsesLabel"
        Me.lblPulseCountPulsesLabel.TabIndex = 2
        Me.lblPulseCountPulsesLabel.Text = "Pulses:"
        '
        'txtPulseCountPulses
        '
        Me.txtPulseCountPulses.Location = New System.Drawing.Point(158, 35)
        Me.txtPulseCountPulses.Name = "txtPulseCountPulses"
        Me.txtPulseCountPulses.ReadOnly = True
        Me.txtPulseCountPulses.Size = New System.Drawing.Size(120, 20)
        Me.txtPulseCountPulses.TabIndex = 3
        '
        'lblRDL_entriesLabel
        '
        Me.lblRDL_entriesLabel.AutoSize = True
        Me.lblRDL_entriesLabel.Location = New System.Drawing.Point(15, 18)
        Me.lblRDL_entriesLabel.Name = "lblRDL_entriesLabel"
        Me.lblRDL_entriesLabel.TabIndex = 0
        Me.lblRDL_entriesLabel.Text = "Records logged:"
        '
        'txtRDL_entries
        '
        Me.txtRDL_entries.Location = New System.Drawing.Point(150, 15)
        Me.txtRDL_entries.Name = "txtRDL_entries"
        Me.txtRDL_entries.ReadOnly = True
        Me.txtRDL_entries.Size = New System.Drawing.Size(100, 20)
        Me.txtRDL_entries.TabIndex = 1
        '
        'RDLCONFIG_Group
        '
        Me.RDLCONFIG_Group.Controls.Add(Me.lblPropsLabel)
        Me.RDLCONFIG_Group.Controls.Add(Me.txtProps)
        Me.RDLCONFIG_Group.Controls.Add(Me.chkOverwriteOldestData)
        Me.RDLCONFIG_Group.Location = New System.Drawing.Point(15, 50)
        Me.RDLCONFIG_Group.Name = "RDLCONFIG_Group"
        Me.RDLCONFIG_Group.Size = New System.Drawing.Size(350, 85)
        Me.RDLCONFIG_Group.TabIndex = 2
        Me.RDLCONFIG_Group.Text = "Logger configuration"
        '
        'lblPropsLabel
        '
        Me.lblPropsLabel.AutoSize = True
        Me.lblPropsLabel.Location = New System.Drawing.Point(15, 25)
        Me.lblPropsLabel.Name = "lblPropsLabel"
        Me.lblPropsLabel.TabIndex = 0
        Me.lblPropsLabel.Text = "Parameters per record:"
        '
        'txtProps
        '
        Me.txtProps.Location = New System.Drawing.Point(160, 22)
        Me.txtProps.Name = "txtProps"
        Me.txtProps.ReadOnly = True
        Me.txtProps.Size = New System.Drawing.Size(80, 20)
        Me.txtProps.TabIndex = 1
        '
        'chkOverwriteOldestData
        '
        Me.chkOverwriteOldestData.AutoCheck = False
        Me.chkOverwriteOldestData.AutoSize = True
        Me.chkOverwriteOldestData.Location = New System.Drawing.Point(18, 52)
        Me.chkOverwriteOldestData.Name = "chkOverwriteOldestData"
        Me.chkOverwriteOldestData.TabIndex = 2
        Me.chkOverwriteOldestData.Text = "Overwrite oldest data"
        Me.chkOverwriteOldestData.UseVisualStyleBackColor = True
        '
        'lblDataLoggerConfigNakMsg
        '
        Me.lblDataLoggerConfigNakMsg.ForeColor = System.Drawing.Color.Red
        Me.lblDataLoggerConfigNakMsg.Location = New System.Drawing.Point(15, 145)
        Me.lblDataLoggerConfigNakMsg.Name = "lblDataLoggerConfigNakMsg"
        Me.lblDataLoggerConfigNakMsg.Size = New System.Drawing.Size(600, 13)
        Me.lblDataLoggerConfigNakMsg.TabIndex = 3
        Me.lblDataLoggerConfigNakMsg.Text = "The unit did not confirm its data logger configuration: read the settings again."
        Me.lblDataLoggerConfigNakMsg.Visible = False
        '
        'cmdLoggerErase
        '
        Me.cmdLoggerErase.Location = New System.Drawing.Point(15, 175)
        Me.cmdLoggerErase.Name = "cmdLoggerErase"
        Me.cmdLoggerErase.Size = New System.Drawing.Size(120, 25)
        Me.cmdLoggerErase.TabIndex = 4
        Me.cmdLoggerErase.Text = "Erase logger"
        Me.cmdLoggerErase.UseVisualStyleBackColor = True
        '
        'cmdLoggerDownload
        '
        Me.cmdLoggerDownload.Location = New System.Drawing.Point(145, 175)
        Me.cmdLoggerDownload.Name = "cmdLoggerDownload"
        Me.cmdLoggerDownload.Size = New System.Drawing.Size(120, 25)
        Me.cmdLoggerDownload.TabIndex = 5
        Me.cmdLoggerDownload.Text = "Download data"
        Me.cmdLoggerDownload.UseVisualStyleBackColor = True
        '
        'cmdSampleNow
        '
        Me.cmdSampleNow.Location = New System.Drawing.Point(275, 175)
        Me.cmdSampleNow.Name = "cmdSampleNow"
        Me.cmdSampleNow.Size = New System.Drawing.Size(120, 25)
        Me.cmdSampleNow.TabIndex = 6
        Me.cmdSampleNow.Text = "Sample now"
        Me.cmdSampleNow.UseVisualStyleBackColor = True
        '
        'dataGridView_Modbus
        '
        Me.dataGridView_Modbus.AllowUserToAddRows = False
        Me.dataGridView_Modbus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridView_Modbus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView_Modbus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colModbusBaud, Me.colModbusParity, Me.colModbusSensorAddress, Me.colModbusFunctionCode, Me.colModbusRegisterAddress, Me.colModbusRegisterCount, Me.colModbusDataType, Me.colModbusDescription})
        Me.dataGridView_Modbus.Location = New System.Drawing.Point(6, 6)
        Me.dataGridView_Modbus.Name = "dataGridView_Modbus"
        Me.dataGridView_Modbus.Size = New System.Drawing.Size(816, 400)
        Me.dataGridView_Modbus.TabIndex = 0
        '
        'colModbusBaud
        '
        Me.colModbusBaud.HeaderText = "Baud"
        Me.colModbusBaud.Name = "colModbusBaud"
        Me.colModbusBaud.Width = 55
        '
        'colModbusParity
        '
        Me.colModbusParity.HeaderText = "Parity"
        Me.colModbusParity.Name = "colModbusParity"
        Me.colModbusParity.Width = 45
        '
        'colModbusSensorAddress
        '
        Me.colModbusSensorAddress.HeaderText = "Sensor Address"
        Me.colModbusSensorAddress.Name = "colModbusSensorAddress"
        Me.colModbusSensorAddress.Width = 90
        '
        'colModbusFunctionCode
        '
        Me.colModbusFunctionCode.HeaderText = "Function Code"
        Me.colModbusFunctionCode.Name = "colModbusFunctionCode"
        Me.colModbusFunctionCode.Width = 150
        '
        'colModbusRegisterAddress
        '
        Me.colModbusRegisterAddress.HeaderText = "Register Address"
        Me.colModbusRegisterAddress.Name = "colModbusRegisterAddress"
        Me.colModbusRegisterAddress.Width = 100
        '
        'colModbusRegisterCount
        '
        Me.colModbusRegisterCount.HeaderText = "Register Count"
        Me.colModbusRegisterCount.Name = "colModbusRegisterCount"
        Me.colModbusRegisterCount.Width = 95
        '
        'colModbusDataType
        '
        Me.colModbusDataType.HeaderText = "Data Type"
        Me.colModbusDataType.Name = "colModbusDataType"
        Me.colModbusDataType.Width = 115
        '
        'colModbusDescription
        '
        Me.colModbusDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colModbusDescription.HeaderText = "Description"
        Me.colModbusDescription.Name = "colModbusDescription"
        '
        'cmdModbusRead
        '
        Me.cmdModbusRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusRead.Location = New System.Drawing.Point(6, 415)
        Me.cmdModbusRead.Name = "cmdModbusRead"
        Me.cmdModbusRead.Size = New System.Drawing.Size(80, 25)
        Me.cmdModbusRead.TabIndex = 1
        Me.cmdModbusRead.Text = "Read"
        Me.cmdModbusRead.UseVisualStyleBackColor = True
        '
        'cmdModbusWrite
        '
        Me.cmdModbusWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusWrite.Location = New System.Drawing.Point(92, 415)
        Me.cmdModbusWrite.Name = "cmdModbusWrite"
        Me.cmdModbusWrite.Size = New System.Drawing.Size(80, 25)
        Me.cmdModbusWrite.TabIndex = 2
        Me.cmdModbusWrite.Text = "Write"
        Me.cmdModbusWrite.UseVisualStyleBackColor = True
        '
        'cmdModbusAddSensor
        '
        Me.cmdModbusAddSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusAddSensor.Location = New System.Drawing.Point(178, 415)
        Me.cmdModbusAddSensor.Name = "cmdModbusAddSensor"
        Me.cmdModbusAddSensor.Size = New System.Drawing.Size(95, 25)
        Me.cmdModbusAddSensor.TabIndex = 3
        Me.cmdModbusAddSensor.Text = "Add sensor..."
        Me.cmdModbusAddSensor.UseVisualStyleBackColor = True
        '
        'cmdModbusAddRow
        '
        Me.cmdModbusAddRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusAddRow.Location = New System.Drawing.Point(279, 415)
        Me.cmdModbusAddRow.Name = "cmdModbusAddRow"
        Me.cmdModbusAddRow.Size = New System.Drawing.Size(80, 25)
        Me.cmdModbusAddRow.TabIndex = 4
        Me.cmdModbusAddRow.Text = "Add row"
        Me.cmdModbusAddRow.UseVisualStyleBackColor = True
        '
        'cmdModbusRemoveRow
        '
        Me.cmdModbusRemoveRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusRemoveRow.Location = New System.Drawing.Point(365, 415)
        Me.cmdModbusRemoveRow.Name = "cmdModbusRemoveRow"
        Me.cmdModbusRemoveRow.Size = New System.Drawing.Size(85, 25)
        Me.cmdModbusRemoveRow.TabIndex = 5
        Me.cmdModbusRemoveRow.Text = "Remove row"
        Me.cmdModbusRemoveRow.UseVisualStyleBackColor = True
        '
        'cmdModbusParameterCount
        '
        Me.cmdModbusParameterCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModbusParameterCount.Location = New System.Drawing.Point(456, 415)
        Me.cmdModbusParameterCount.Name = "cmdModbusParameterCount"
        Me.cmdModbusParameterCount.Size = New System.Drawing.Size(110, 25)
        Me.cmdModbusParameterCount.TabIndex = 6
        Me.cmdModbusParameterCount.Text = "Parameter count"
        Me.cmdModbusParameterCount.UseVisualStyleBackColor = True
        '
        'lblModbusParameters
        '
        Me.lblModbusParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblModbusParameters.Location = New System.Drawing.Point(572, 421)
        Me.lblModbusParameters.Name = "lblModbusParameters"
        Me.lblModbusParameters.Size = New System.Drawing.Size(60, 13)
        Me.lblModbusParameters.TabIndex = 7
        Me.lblModbusParameters.Text = ""
        '
        'dataGridView_SDI12
        '
        Me.dataGridView_SDI12.AllowUserToAddRows = False
        Me.dataGridView_SDI12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridView_SDI12.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView_SDI12.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSDI12Baud, Me.colSDI12SensorAddress, Me.colSDI12Command, Me.colSDI12DataMask, Me.colSDI12Description})
        Me.dataGridView_SDI12.Location = New System.Drawing.Point(6, 6)
        Me.dataGridView_SDI12.Name = "dataGridView_SDI12"
        Me.dataGridView_SDI12.Size = New System.Drawing.Size(816, 400)
        Me.dataGridView_SDI12.TabIndex = 0
        '
        'colSDI12Baud
        '
        Me.colSDI12Baud.HeaderText = "Baud"
        Me.colSDI12Baud.Name = "colSDI12Baud"
        Me.colSDI12Baud.Width = 70
        '
        'colSDI12SensorAddress
        '
        Me.colSDI12SensorAddress.HeaderText = "Sensor Address"
        Me.colSDI12SensorAddress.Name = "colSDI12SensorAddress"
        Me.colSDI12SensorAddress.Width = 100
        '
        'colSDI12Command
        '
        Me.colSDI12Command.HeaderText = "Command"
        Me.colSDI12Command.Name = "colSDI12Command"
        Me.colSDI12Command.Width = 100
        '
        'colSDI12DataMask
        '
        Me.colSDI12DataMask.HeaderText = "Data Mask"
        Me.colSDI12DataMask.Name = "colSDI12DataMask"
        Me.colSDI12DataMask.ReadOnly = True
        Me.colSDI12DataMask.Width = 100
        '
        'colSDI12Description
        '
        Me.colSDI12Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSDI12Description.HeaderText = "Description"
        Me.colSDI12Description.Name = "colSDI12Description"
        '
        'cmdSDI12Read
        '
        Me.cmdSDI12Read.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSDI12Read.Location = New System.Drawing.Point(6, 415)
        Me.cmdSDI12Read.Name = "cmdSDI12Read"
        Me.cmdSDI12Read.Size = New System.Drawing.Size(80, 25)
        Me.cmdSDI12Read.TabIndex = 1
        Me.cmdSDI12Read.Text = "Read"
        Me.cmdSDI12Read.UseVisualStyleBackColor = True
        '
        'cmdSDI12Write
        '
        Me.cmdSDI12Write.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSDI12Write.Location = New System.Drawing.Point(92, 415)
        Me.cmdSDI12Write.Name = "cmdSDI12Write"
        Me.cmdSDI12Write.Size = New System.Drawing.Size(80, 25)
        Me.cmdSDI12Write.TabIndex = 2
        Me.cmdSDI12Write.Text = "Write"
        Me.cmdSDI12Write.UseVisualStyleBackColor = True
        '
        'cmdSDI12AddRow
        '
        Me.cmdSDI12AddRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSDI12AddRow.Location = New System.Drawing.Point(178, 415)
        Me.cmdSDI12AddRow.Name = "cmdSDI12AddRow"
        Me.cmdSDI12AddRow.Size = New System.Drawing.Size(80, 25)
        Me.cmdSDI12AddRow.TabIndex = 3
        Me.cmdSDI12AddRow.Text = "Add row"
        Me.cmdSDI12AddRow.UseVisualStyleBackColor = True
        '
        'cmdSDI12RemoveRow
        '
        Me.cmdSDI12RemoveRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSDI12RemoveRow.Location = New System.Drawing.Point(264, 415)
        Me.cmdSDI12RemoveRow.Name = "cmdSDI12RemoveRow"
        Me.cmdSDI12RemoveRow.Size = New System.Drawing.Size(85, 25)
        Me.cmdSDI12RemoveRow.TabIndex = 4
        Me.cmdSDI12RemoveRow.Text = "Remove row"
        Me.cmdSDI12RemoveRow.UseVisualStyleBackColor = True
        '
        'cmdSDI12ParameterCount
        '
        Me.cmdSDI12ParameterCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSDI12ParameterCount.Location = New System.Drawing.Point(355, 415)
        Me.cmdSDI12ParameterCount.Name = "cmdSDI12ParameterCount"
        Me.cmdSDI12ParameterCount.Size = New System.Drawing.Size(110, 25)
        Me.cmdSDI12ParameterCount.TabIndex = 5
        Me.cmdSDI12ParameterCount.Text = "Parameter count"
        Me.cmdSDI12ParameterCount.UseVisualStyleBackColor = True
        '
        'lblSDI12Parameters
        '
        Me.lblSDI12Parameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSDI12Parameters.Location = New System.Drawing.Point(471, 421)
        Me.lblSDI12Parameters.Name = "lblSDI12Parameters"
        Me.lblSDI12Parameters.Size = New System.Drawing.Size(60, 13)
        Me.lblSDI12Parameters.TabIndex = 6
        Me.lblSDI12Parameters.Text = ""
        '
        'timAwakeCounter
        '
        Me.timAwakeCounter.Interval = 1000
        '
        'timDataloggerEraseTimer
        '
        Me.timDataloggerEraseTimer.Interval = 500
        '
        'winAdvancedPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 600)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.cmdReadSettings)
        Me.Controls.Add(Me.lblKeepAwakeSecondsLabel)
        Me.Controls.Add(Me.nudKeepAwakeSeconds)
        Me.Controls.Add(Me.cmdKeepAwake)
        Me.Controls.Add(Me.cmdPing)
        Me.Controls.Add(Me.lblCurrentDateAndTime)
        Me.Controls.Add(Me.lblCurrentDateAndTimeLabel)
        Me.Controls.Add(Me.txtSoftwareVersion)
        Me.Controls.Add(Me.lblSoftwareVersionLabel)
        Me.Controls.Add(Me.txtBattery)
        Me.Controls.Add(Me.lblBatteryLabel)
        Me.Controls.Add(Me.txtUnitName)
        Me.Controls.Add(Me.lblUnitNameLabel)
        Me.Controls.Add(Me.lblSerialNumber)
        Me.Controls.Add(Me.lblSerialNumberLabel)
        Me.Controls.Add(Me.lblAwakeCounter)
        Me.Controls.Add(Me.lblAwakeCounterLabel)
        Me.Controls.Add(Me.lblNodeState)
        Me.Controls.Add(Me.lblNodeStateLabel)
        Me.Controls.Add(Me.cmdSelectUnit)
        Me.Controls.Add(Me.txtCD)
        Me.Controls.Add(Me.lblUnitIDLabel)
        Me.MinimumSize = New System.Drawing.Size(876, 639)
        Me.Name = "winAdvancedPanel"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Remote Unit"
        Me.RDLCONFIG_Group.ResumeLayout(False)
        Me.RDLCONFIG_Group.PerformLayout()
        Me.panelPulseCount.ResumeLayout(False)
        Me.panelPulseCount.PerformLayout()
        Me.grpSetRadio.ResumeLayout(False)
        Me.grpSetRadio.PerformLayout()
        Me.grpPowerCal.ResumeLayout(False)
        Me.grpPowerCal.PerformLayout()
        Me.grpRadioFrequency.ResumeLayout(False)
        Me.grpRadioFrequency.PerformLayout()
        Me.tabAccessCodes.ResumeLayout(False)
        Me.tabSDI12.ResumeLayout(False)
        Me.tabSDI12.PerformLayout()
        Me.tabModbus.ResumeLayout(False)
        Me.tabModbus.PerformLayout()
        Me.tabDataLogger.ResumeLayout(False)
        Me.tabDataLogger.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.tabSettings.PerformLayout()
        Me.tabRadio.ResumeLayout(False)
        Me.tabRadio.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        CType(Me.nudKeepAwakeSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataGridView_Modbus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataGridView_SDI12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblUnitIDLabel As System.Windows.Forms.Label
    Friend WithEvents txtCD As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectUnit As System.Windows.Forms.Button
    Friend WithEvents lblNodeStateLabel As System.Windows.Forms.Label
    Friend WithEvents lblNodeState As System.Windows.Forms.Label
    Friend WithEvents lblAwakeCounterLabel As System.Windows.Forms.Label
    Friend WithEvents lblAwakeCounter As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumberLabel As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblUnitNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtUnitName As System.Windows.Forms.TextBox
    Friend WithEvents lblBatteryLabel As System.Windows.Forms.Label
    Friend WithEvents txtBattery As System.Windows.Forms.TextBox
    Friend WithEvents lblSoftwareVersionLabel As System.Windows.Forms.Label
    Friend WithEvents txtSoftwareVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrentDateAndTimeLabel As System.Windows.Forms.Label
    Friend WithEvents lblCurrentDateAndTime As System.Windows.Forms.Label
    Friend WithEvents cmdPing As System.Windows.Forms.Button
    Friend WithEvents cmdKeepAwake As System.Windows.Forms.Button
    Friend WithEvents nudKeepAwakeSeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKeepAwakeSecondsLabel As System.Windows.Forms.Label
    Friend WithEvents cmdReadSettings As System.Windows.Forms.Button
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabRadio As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents tabDataLogger As System.Windows.Forms.TabPage
    Friend WithEvents tabModbus As System.Windows.Forms.TabPage
    Friend WithEvents tabSDI12 As System.Windows.Forms.TabPage
    Friend WithEvents tabAccessCodes As System.Windows.Forms.TabPage
    Friend WithEvents lblFLabel As System.Windows.Forms.Label
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents cmdReadFrequency As System.Windows.Forms.Button
    Friend WithEvents lblPLLabel As System.Windows.Forms.Label
    Friend WithEvents txtPL As System.Windows.Forms.TextBox
    Friend WithEvents lblFRACOLabel As System.Windows.Forms.Label
    Friend WithEvents txtFRACO As System.Windows.Forms.TextBox
    Friend WithEvents chkReceiverPowerCycling As System.Windows.Forms.CheckBox
    Friend WithEvents grpRadioFrequency As System.Windows.Forms.GroupBox
    Friend WithEvents radioLocal As System.Windows.Forms.RadioButton
    Friend WithEvents radioRemote As System.Windows.Forms.RadioButton
    Friend WithEvents txtRadioFrequency As System.Windows.Forms.TextBox
    Friend WithEvents grpPowerCal As System.Windows.Forms.GroupBox
    Friend WithEvents lblPOW1Label As System.Windows.Forms.Label
    Friend WithEvents txtPOW1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPOW5Label As System.Windows.Forms.Label
    Friend WithEvents txtPOW5 As System.Windows.Forms.TextBox
    Friend WithEvents lblPOW25Label As System.Windows.Forms.Label
    Friend WithEvents txtPOW25 As System.Windows.Forms.TextBox
    Friend WithEvents lblPOW100Label As System.Windows.Forms.Label
    Friend WithEvents txtPOW100 As System.Windows.Forms.TextBox
    Friend WithEvents grpSetRadio As System.Windows.Forms.GroupBox
    Friend WithEvents lblFrequencyLabel As System.Windows.Forms.Label
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSetFrequency As System.Windows.Forms.Button
    Friend WithEvents lblRADIOBAUDLabel As System.Windows.Forms.Label
    Friend WithEvents cmbRADIOBAUD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPowerLabel As System.Windows.Forms.Label
    Friend WithEvents cmbPower As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSetFBP As System.Windows.Forms.Button
    Friend WithEvents lblUnitName2Label As System.Windows.Forms.Label
    Friend WithEvents txtUnitName2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRRILabel As System.Windows.Forms.Label
    Friend WithEvents txtRRI As System.Windows.Forms.TextBox
    Friend WithEvents txtRRI2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRRI2Label As System.Windows.Forms.Label
    Friend WithEvents lblXYZLabel As System.Windows.Forms.Label
    Friend WithEvents txtXYZ As System.Windows.Forms.TextBox
    Friend WithEvents lblSendDataOptionsLabel As System.Windows.Forms.Label
    Friend WithEvents cmbSendDataOptions As System.Windows.Forms.ComboBox
    Friend WithEvents lblBusModeLabel As System.Windows.Forms.Label
    Friend WithEvents lblBusMode As System.Windows.Forms.Label
    Friend WithEvents lblSupplyIdleTimeLabel As System.Windows.Forms.Label
    Friend WithEvents txtSupplyIdleTime As System.Windows.Forms.TextBox
    Friend WithEvents lblI2CBusScanLabel As System.Windows.Forms.Label
    Friend WithEvents txtI2CBusScan As System.Windows.Forms.TextBox
    Friend WithEvents chkHourSynchronised As System.Windows.Forms.CheckBox
    Friend WithEvents panelPulseCount As System.Windows.Forms.Panel
    Friend WithEvents lblPulseCountModeLabel As System.Windows.Forms.Label
    Friend WithEvents cmbPulseCountMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPulseCountPulsesLabel As System.Windows.Forms.Label
    Friend WithEvents txtPulseCountPulses As System.Windows.Forms.TextBox
    Friend WithEvents lblRDL_entriesLabel As System.Windows.Forms.Label
    Friend WithEvents txtRDL_entries As System.Windows.Forms.TextBox
    Friend WithEvents RDLCONFIG_Group As System.Windows.Forms.GroupBox
    Friend WithEvents lblPropsLabel As System.Windows.Forms.Label
    Friend WithEvents txtProps As System.Windows.Forms.TextBox
    Friend WithEvents chkOverwriteOldestData As System.Windows.Forms.CheckBox
    Friend WithEvents lblDataLoggerConfigNakMsg As System.Windows.Forms.Label
    Friend WithEvents cmdLoggerErase As System.Windows.Forms.Button
    Friend WithEvents cmdLoggerDownload As System.Windows.Forms.Button
    Friend WithEvents cmdSampleNow As System.Windows.Forms.Button
    Friend WithEvents dataGridView_Modbus As System.Windows.Forms.DataGridView
    Friend WithEvents colModbusBaud As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colModbusParity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colModbusSensorAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colModbusFunctionCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colModbusRegisterAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colModbusRegisterCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colModbusDataType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colModbusDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdModbusRead As System.Windows.Forms.Button
    Friend WithEvents cmdModbusWrite As System.Windows.Forms.Button
    Friend WithEvents cmdModbusAddSensor As System.Windows.Forms.Button
    Friend WithEvents cmdModbusAddRow As System.Windows.Forms.Button
    Friend WithEvents cmdModbusRemoveRow As System.Windows.Forms.Button
    Friend WithEvents cmdModbusParameterCount As System.Windows.Forms.Button
    Friend WithEvents lblModbusParameters As System.Windows.Forms.Label
    Friend WithEvents dataGridView_SDI12 As System.Windows.Forms.DataGridView
    Friend WithEvents colSDI12Baud As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSDI12SensorAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSDI12Command As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSDI12DataMask As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSDI12Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdSDI12Read As System.Windows.Forms.Button
    Friend WithEvents cmdSDI12Write As System.Windows.Forms.Button
    Friend WithEvents cmdSDI12AddRow As System.Windows.Forms.Button
    Friend WithEvents cmdSDI12RemoveRow As System.Windows.Forms.Button
    Friend WithEvents cmdSDI12ParameterCount As System.Windows.Forms.Button
    Friend WithEvents lblSDI12Parameters As System.Windows.Forms.Label
    Friend WithEvents timAwakeCounter As System.Windows.Forms.Timer
    Friend WithEvents timDataloggerEraseTimer As System.Windows.Forms.Timer
End Class
End Namespace
