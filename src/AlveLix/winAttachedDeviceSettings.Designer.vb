Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winAttachedDeviceSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(winAttachedDeviceSettings))
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtUnitName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFrequency = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDataTransferPeriod = New System.Windows.Forms.ComboBox()
        Me.cmdReadAll = New System.Windows.Forms.Button()
        Me.cmdWriteAll = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUnitType = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCellularAPNName = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip_APN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NCEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PODToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VodafoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VodafoneUKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbCellularAccessTechnology = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdSetSecurityKey = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCellularICCID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSatelliteModule = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCellularDataServerSocket = New System.Windows.Forms.TextBox()
        Me.cmdTestRemoteConnection = New System.Windows.Forms.Button()
        Me.txtBatteryVotlage = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtBatteryVoltageOffload = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtBatteryChargeCurrent = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtChargingActive = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtInternalSolarConnectorMated = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtExternalSupplyPresent = New System.Windows.Forms.TextBox()
        Me.cmdSatelliteEnable = New System.Windows.Forms.Button()
        Me.cmdCellularEnable = New System.Windows.Forms.Button()
        Me.cmdSleep = New System.Windows.Forms.Button()
        Me.txtExternalVoltage = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtMainSoftware = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtFleckSoftware = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtRTCC = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCellularSignalPower = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip_RTCC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetToUTCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFleckRSSI = New System.Windows.Forms.Button()
        Me.ContextMenuStrip_APN.SuspendLayout()
        Me.ContextMenuStrip_RTCC.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(17, 227)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(62, 15)
        Me.Label47.TabIndex = 130
        Me.Label47.Text = "Unit Name"
        '
        'txtUnitName
        '
        Me.txtUnitName.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitName.Location = New System.Drawing.Point(29, 245)
        Me.txtUnitName.MaxLength = 20
        Me.txtUnitName.Name = "txtUnitName"
        Me.txtUnitName.Size = New System.Drawing.Size(242, 24)
        Me.txtUnitName.TabIndex = 129
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "Unit UID"
        '
        'txtUID
        '
        Me.txtUID.BackColor = System.Drawing.SystemColors.Control
        Me.txtUID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUID.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUID.Location = New System.Drawing.Point(29, 84)
        Me.txtUID.MaxLength = 20
        Me.txtUID.Name = "txtUID"
        Me.txtUID.ReadOnly = True
        Me.txtUID.Size = New System.Drawing.Size(242, 19)
        Me.txtUID.TabIndex = 132
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 15)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "Unit Serial"
        '
        'txtSerial
        '
        Me.txtSerial.BackColor = System.Drawing.SystemColors.Control
        Me.txtSerial.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSerial.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial.Location = New System.Drawing.Point(29, 138)
        Me.txtSerial.MaxLength = 20
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.ReadOnly = True
        Me.txtSerial.Size = New System.Drawing.Size(242, 19)
        Me.txtSerial.TabIndex = 134
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 283)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 15)
        Me.Label3.TabIndex = 137
        Me.Label3.Text = "Radio Frequency"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFrequency.FormattingEnabled = True
        Me.cmbFrequency.Location = New System.Drawing.Point(29, 301)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(242, 24)
        Me.cmbFrequency.TabIndex = 140
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 338)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 15)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "Data Transfer Period"
        '
        'cmbDataTransferPeriod
        '
        Me.cmbDataTransferPeriod.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataTransferPeriod.FormattingEnabled = True
        Me.cmbDataTransferPeriod.Items.AddRange(New Object() {"Immediately", "30 minutes", "1 hour", "6 hour"})
        Me.cmbDataTransferPeriod.Location = New System.Drawing.Point(29, 356)
        Me.cmbDataTransferPeriod.Name = "cmbDataTransferPeriod"
        Me.cmbDataTransferPeriod.Size = New System.Drawing.Size(242, 24)
        Me.cmbDataTransferPeriod.TabIndex = 143
        '
        'cmdReadAll
        '
        Me.cmdReadAll.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReadAll.Location = New System.Drawing.Point(350, 399)
        Me.cmdReadAll.Name = "cmdReadAll"
        Me.cmdReadAll.Size = New System.Drawing.Size(93, 50)
        Me.cmdReadAll.TabIndex = 144
        Me.cmdReadAll.Text = "Read All"
        Me.cmdReadAll.UseVisualStyleBackColor = True
        '
        'cmdWriteAll
        '
        Me.cmdWriteAll.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWriteAll.Location = New System.Drawing.Point(449, 399)
        Me.cmdWriteAll.Name = "cmdWriteAll"
        Me.cmdWriteAll.Size = New System.Drawing.Size(93, 50)
        Me.cmdWriteAll.TabIndex = 145
        Me.cmdWriteAll.Text = "Write All"
        Me.cmdWriteAll.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 15)
        Me.Label6.TabIndex = 147
        Me.Label6.Text = "Unit Type"
        '
        'txtUnitType
        '
        Me.txtUnitType.BackColor = System.Drawing.SystemColors.Control
        Me.txtUnitType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUnitType.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitType.Location = New System.Drawing.Point(29, 32)
        Me.txtUnitType.MaxLength = 20
        Me.txtUnitType.Name = "txtUnitType"
        Me.txtUnitType.ReadOnly = True
        Me.txtUnitType.Size = New System.Drawing.Size(242, 19)
        Me.txtUnitType.TabIndex = 146
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(288, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 149
        Me.Label4.Text = "Cellular APN"
        '
        'txtCellularAPNName
        '
        Me.txtCellularAPNName.ContextMenuStrip = Me.ContextMenuStrip_APN
        Me.txtCellularAPNName.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCellularAPNName.Location = New System.Drawing.Point(300, 82)
        Me.txtCellularAPNName.MaxLength = 20
        Me.txtCellularAPNName.Name = "txtCellularAPNName"
        Me.txtCellularAPNName.Size = New System.Drawing.Size(242, 24)
        Me.txtCellularAPNName.TabIndex = 148
        '
        'ContextMenuStrip_APN
        '
        Me.ContextMenuStrip_APN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NCEToolStripMenuItem, Me.PODToolStripMenuItem, Me.VodafoneToolStripMenuItem, Me.VodafoneUKToolStripMenuItem})
        Me.ContextMenuStrip_APN.Name = "ContextMenuStrip_APN"
        Me.ContextMenuStrip_APN.Size = New System.Drawing.Size(143, 92)
        '
        'NCEToolStripMenuItem
        '
        Me.NCEToolStripMenuItem.Name = "NCEToolStripMenuItem"
        Me.NCEToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.NCEToolStripMenuItem.Text = "1NCE"
        '
        'PODToolStripMenuItem
        '
        Me.PODToolStripMenuItem.Name = "PODToolStripMenuItem"
        Me.PODToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.PODToolStripMenuItem.Text = "POD"
        '
        'VodafoneToolStripMenuItem
        '
        Me.VodafoneToolStripMenuItem.Name = "VodafoneToolStripMenuItem"
        Me.VodafoneToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.VodafoneToolStripMenuItem.Text = "Vodafone"
        '
        'VodafoneUKToolStripMenuItem
        '
        Me.VodafoneUKToolStripMenuItem.Name = "VodafoneUKToolStripMenuItem"
        Me.VodafoneUKToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.VodafoneUKToolStripMenuItem.Text = "Vodafone UK"
        '
        'cmbCellularAccessTechnology
        '
        Me.cmbCellularAccessTechnology.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCellularAccessTechnology.FormattingEnabled = True
        Me.cmbCellularAccessTechnology.Items.AddRange(New Object() {"2G", "LTE-M", "NB-IoT", "LTE-M; 2G", "NB-IoT; 2G", "NB-IoT; LTE-M; 2G", "LTE-M; NB-IoT; 2G"})
        Me.cmbCellularAccessTechnology.Location = New System.Drawing.Point(300, 136)
        Me.cmbCellularAccessTechnology.Name = "cmbCellularAccessTechnology"
        Me.cmbCellularAccessTechnology.Size = New System.Drawing.Size(242, 24)
        Me.cmbCellularAccessTechnology.TabIndex = 151
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(288, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(158, 15)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "Cellular Access Technology"
        '
        'cmdSetSecurityKey
        '
        Me.cmdSetSecurityKey.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetSecurityKey.Location = New System.Drawing.Point(29, 399)
        Me.cmdSetSecurityKey.Name = "cmdSetSecurityKey"
        Me.cmdSetSecurityKey.Size = New System.Drawing.Size(242, 50)
        Me.cmdSetSecurityKey.TabIndex = 152
        Me.cmdSetSecurityKey.Text = "Set Security Key"
        Me.cmdSetSecurityKey.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(288, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 15)
        Me.Label8.TabIndex = 154
        Me.Label8.Text = "Cellular ICCID (SIM)"
        '
        'txtCellularICCID
        '
        Me.txtCellularICCID.BackColor = System.Drawing.SystemColors.Control
        Me.txtCellularICCID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCellularICCID.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCellularICCID.Location = New System.Drawing.Point(300, 32)
        Me.txtCellularICCID.MaxLength = 20
        Me.txtCellularICCID.Name = "txtCellularICCID"
        Me.txtCellularICCID.ReadOnly = True
        Me.txtCellularICCID.Size = New System.Drawing.Size(242, 19)
        Me.txtCellularICCID.TabIndex = 153
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(288, 227)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 15)
        Me.Label9.TabIndex = 156
        Me.Label9.Text = "Satellite/Aux Module"
        '
        'txtSatelliteModule
        '
        Me.txtSatelliteModule.BackColor = System.Drawing.SystemColors.Control
        Me.txtSatelliteModule.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSatelliteModule.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatelliteModule.Location = New System.Drawing.Point(300, 247)
        Me.txtSatelliteModule.MaxLength = 20
        Me.txtSatelliteModule.Name = "txtSatelliteModule"
        Me.txtSatelliteModule.ReadOnly = True
        Me.txtSatelliteModule.Size = New System.Drawing.Size(261, 19)
        Me.txtSatelliteModule.TabIndex = 155
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(288, 172)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(154, 15)
        Me.Label11.TabIndex = 160
        Me.Label11.Text = "Cellular Data Server Socket"
        '
        'txtCellularDataServerSocket
        '
        Me.txtCellularDataServerSocket.ContextMenuStrip = Me.ContextMenuStrip_APN
        Me.txtCellularDataServerSocket.Font = New System.Drawing.Font("Atlanta", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCellularDataServerSocket.Location = New System.Drawing.Point(300, 190)
        Me.txtCellularDataServerSocket.MaxLength = 128
        Me.txtCellularDataServerSocket.Name = "txtCellularDataServerSocket"
        Me.txtCellularDataServerSocket.Size = New System.Drawing.Size(242, 24)
        Me.txtCellularDataServerSocket.TabIndex = 159
        '
        'cmdTestRemoteConnection
        '
        Me.cmdTestRemoteConnection.BackColor = System.Drawing.Color.Transparent
        Me.cmdTestRemoteConnection.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestRemoteConnection.Location = New System.Drawing.Point(582, 343)
        Me.cmdTestRemoteConnection.Name = "cmdTestRemoteConnection"
        Me.cmdTestRemoteConnection.Size = New System.Drawing.Size(242, 50)
        Me.cmdTestRemoteConnection.TabIndex = 161
        Me.cmdTestRemoteConnection.Text = "Test Remote Connection"
        Me.cmdTestRemoteConnection.UseVisualStyleBackColor = False
        '
        'txtBatteryVotlage
        '
        Me.txtBatteryVotlage.BackColor = System.Drawing.SystemColors.Control
        Me.txtBatteryVotlage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBatteryVotlage.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatteryVotlage.Location = New System.Drawing.Point(300, 303)
        Me.txtBatteryVotlage.MaxLength = 20
        Me.txtBatteryVotlage.Name = "txtBatteryVotlage"
        Me.txtBatteryVotlage.ReadOnly = True
        Me.txtBatteryVotlage.Size = New System.Drawing.Size(103, 19)
        Me.txtBatteryVotlage.TabIndex = 162
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(288, 283)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 15)
        Me.Label10.TabIndex = 163
        Me.Label10.Text = "Battery Voltage"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(570, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 15)
        Me.Label12.TabIndex = 165
        Me.Label12.Text = "Battery Voltage Offload"
        '
        'txtBatteryVoltageOffload
        '
        Me.txtBatteryVoltageOffload.BackColor = System.Drawing.SystemColors.Control
        Me.txtBatteryVoltageOffload.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBatteryVoltageOffload.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatteryVoltageOffload.Location = New System.Drawing.Point(582, 32)
        Me.txtBatteryVoltageOffload.MaxLength = 20
        Me.txtBatteryVoltageOffload.Name = "txtBatteryVoltageOffload"
        Me.txtBatteryVoltageOffload.ReadOnly = True
        Me.txtBatteryVoltageOffload.Size = New System.Drawing.Size(242, 19)
        Me.txtBatteryVoltageOffload.TabIndex = 164
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(570, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(131, 15)
        Me.Label14.TabIndex = 169
        Me.Label14.Text = "Battery Charge Current"
        '
        'txtBatteryChargeCurrent
        '
        Me.txtBatteryChargeCurrent.BackColor = System.Drawing.SystemColors.Control
        Me.txtBatteryChargeCurrent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBatteryChargeCurrent.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatteryChargeCurrent.Location = New System.Drawing.Point(582, 84)
        Me.txtBatteryChargeCurrent.MaxLength = 20
        Me.txtBatteryChargeCurrent.Name = "txtBatteryChargeCurrent"
        Me.txtBatteryChargeCurrent.ReadOnly = True
        Me.txtBatteryChargeCurrent.Size = New System.Drawing.Size(242, 19)
        Me.txtBatteryChargeCurrent.TabIndex = 168
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(570, 118)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 15)
        Me.Label15.TabIndex = 171
        Me.Label15.Text = "Charging Active"
        '
        'txtChargingActive
        '
        Me.txtChargingActive.BackColor = System.Drawing.SystemColors.Control
        Me.txtChargingActive.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtChargingActive.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChargingActive.Location = New System.Drawing.Point(582, 138)
        Me.txtChargingActive.MaxLength = 20
        Me.txtChargingActive.Name = "txtChargingActive"
        Me.txtChargingActive.ReadOnly = True
        Me.txtChargingActive.Size = New System.Drawing.Size(242, 19)
        Me.txtChargingActive.TabIndex = 170
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(570, 172)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 15)
        Me.Label16.TabIndex = 173
        Me.Label16.Text = "Integrated Solar Detected"
        '
        'txtInternalSolarConnectorMated
        '
        Me.txtInternalSolarConnectorMated.BackColor = System.Drawing.SystemColors.Control
        Me.txtInternalSolarConnectorMated.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInternalSolarConnectorMated.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInternalSolarConnectorMated.Location = New System.Drawing.Point(582, 192)
        Me.txtInternalSolarConnectorMated.MaxLength = 20
        Me.txtInternalSolarConnectorMated.Name = "txtInternalSolarConnectorMated"
        Me.txtInternalSolarConnectorMated.ReadOnly = True
        Me.txtInternalSolarConnectorMated.Size = New System.Drawing.Size(242, 19)
        Me.txtInternalSolarConnectorMated.TabIndex = 172
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(570, 228)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(131, 15)
        Me.Label17.TabIndex = 175
        Me.Label17.Text = "External Supply Present"
        '
        'txtExternalSupplyPresent
        '
        Me.txtExternalSupplyPresent.BackColor = System.Drawing.SystemColors.Control
        Me.txtExternalSupplyPresent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExternalSupplyPresent.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExternalSupplyPresent.Location = New System.Drawing.Point(582, 248)
        Me.txtExternalSupplyPresent.MaxLength = 20
        Me.txtExternalSupplyPresent.Name = "txtExternalSupplyPresent"
        Me.txtExternalSupplyPresent.ReadOnly = True
        Me.txtExternalSupplyPresent.Size = New System.Drawing.Size(242, 19)
        Me.txtExternalSupplyPresent.TabIndex = 174
        '
        'cmdSatelliteEnable
        '
        Me.cmdSatelliteEnable.BackColor = System.Drawing.Color.Transparent
        Me.cmdSatelliteEnable.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSatelliteEnable.Location = New System.Drawing.Point(582, 399)
        Me.cmdSatelliteEnable.Name = "cmdSatelliteEnable"
        Me.cmdSatelliteEnable.Size = New System.Drawing.Size(93, 50)
        Me.cmdSatelliteEnable.TabIndex = 176
        Me.cmdSatelliteEnable.Text = "Satellite Enable"
        Me.cmdSatelliteEnable.UseVisualStyleBackColor = False
        '
        'cmdCellularEnable
        '
        Me.cmdCellularEnable.BackColor = System.Drawing.Color.Transparent
        Me.cmdCellularEnable.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCellularEnable.Location = New System.Drawing.Point(681, 399)
        Me.cmdCellularEnable.Name = "cmdCellularEnable"
        Me.cmdCellularEnable.Size = New System.Drawing.Size(93, 50)
        Me.cmdCellularEnable.TabIndex = 177
        Me.cmdCellularEnable.Text = "Cellular Enable"
        Me.cmdCellularEnable.UseVisualStyleBackColor = False
        Me.cmdCellularEnable.Visible = False
        '
        'cmdSleep
        '
        Me.cmdSleep.BackColor = System.Drawing.Color.Transparent
        Me.cmdSleep.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSleep.Location = New System.Drawing.Point(731, 399)
        Me.cmdSleep.Name = "cmdSleep"
        Me.cmdSleep.Size = New System.Drawing.Size(93, 50)
        Me.cmdSleep.TabIndex = 178
        Me.cmdSleep.Text = "Sleep"
        Me.cmdSleep.UseVisualStyleBackColor = False
        '
        'txtExternalVoltage
        '
        Me.txtExternalVoltage.BackColor = System.Drawing.SystemColors.Control
        Me.txtExternalVoltage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExternalVoltage.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExternalVoltage.Location = New System.Drawing.Point(431, 303)
        Me.txtExternalVoltage.MaxLength = 20
        Me.txtExternalVoltage.Name = "txtExternalVoltage"
        Me.txtExternalVoltage.ReadOnly = True
        Me.txtExternalVoltage.Size = New System.Drawing.Size(103, 19)
        Me.txtExternalVoltage.TabIndex = 166
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(419, 283)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 15)
        Me.Label13.TabIndex = 167
        Me.Label13.Text = "External Voltage"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(17, 172)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 15)
        Me.Label19.TabIndex = 182
        Me.Label19.Text = "Unit Software"
        '
        'txtMainSoftware
        '
        Me.txtMainSoftware.BackColor = System.Drawing.SystemColors.Control
        Me.txtMainSoftware.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMainSoftware.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainSoftware.Location = New System.Drawing.Point(29, 192)
        Me.txtMainSoftware.MaxLength = 20
        Me.txtMainSoftware.Name = "txtMainSoftware"
        Me.txtMainSoftware.ReadOnly = True
        Me.txtMainSoftware.Size = New System.Drawing.Size(103, 19)
        Me.txtMainSoftware.TabIndex = 181
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(156, 172)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(117, 15)
        Me.Label20.TabIndex = 184
        Me.Label20.Text = "Fleck Radio Software"
        '
        'txtFleckSoftware
        '
        Me.txtFleckSoftware.BackColor = System.Drawing.SystemColors.Control
        Me.txtFleckSoftware.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFleckSoftware.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFleckSoftware.Location = New System.Drawing.Point(168, 192)
        Me.txtFleckSoftware.MaxLength = 20
        Me.txtFleckSoftware.Name = "txtFleckSoftware"
        Me.txtFleckSoftware.ReadOnly = True
        Me.txtFleckSoftware.Size = New System.Drawing.Size(103, 19)
        Me.txtFleckSoftware.TabIndex = 183
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(419, 338)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(36, 15)
        Me.Label21.TabIndex = 186
        Me.Label21.Text = "RTCC"
        '
        'txtRTCC
        '
        Me.txtRTCC.BackColor = System.Drawing.SystemColors.Control
        Me.txtRTCC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRTCC.ContextMenuStrip = Me.ContextMenuStrip_RTCC
        Me.txtRTCC.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRTCC.Location = New System.Drawing.Point(431, 361)
        Me.txtRTCC.MaxLength = 20
        Me.txtRTCC.Name = "txtRTCC"
        Me.txtRTCC.ReadOnly = True
        Me.txtRTCC.Size = New System.Drawing.Size(143, 19)
        Me.txtRTCC.TabIndex = 185
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Atlanta", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(288, 338)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(122, 15)
        Me.Label22.TabIndex = 188
        Me.Label22.Text = "Cellular Signal Power"
        '
        'txtCellularSignalPower
        '
        Me.txtCellularSignalPower.BackColor = System.Drawing.SystemColors.Control
        Me.txtCellularSignalPower.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCellularSignalPower.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCellularSignalPower.Location = New System.Drawing.Point(300, 358)
        Me.txtCellularSignalPower.MaxLength = 20
        Me.txtCellularSignalPower.Name = "txtCellularSignalPower"
        Me.txtCellularSignalPower.ReadOnly = True
        Me.txtCellularSignalPower.Size = New System.Drawing.Size(103, 19)
        Me.txtCellularSignalPower.TabIndex = 187
        '
        'ContextMenuStrip_RTCC
        '
        Me.ContextMenuStrip_RTCC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToUTCToolStripMenuItem})
        Me.ContextMenuStrip_RTCC.Name = "ContextMenuStrip_RTCC"
        Me.ContextMenuStrip_RTCC.Size = New System.Drawing.Size(130, 26)
        '
        'SetToUTCToolStripMenuItem
        '
        Me.SetToUTCToolStripMenuItem.Name = "SetToUTCToolStripMenuItem"
        Me.SetToUTCToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SetToUTCToolStripMenuItem.Text = "Set to UTC"
        '
        'cmdFleckRSSI
        '
        Me.cmdFleckRSSI.BackColor = System.Drawing.Color.Transparent
        Me.cmdFleckRSSI.Font = New System.Drawing.Font("Atlanta", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFleckRSSI.Location = New System.Drawing.Point(731, 311)
        Me.cmdFleckRSSI.Name = "cmdFleckRSSI"
        Me.cmdFleckRSSI.Size = New System.Drawing.Size(93, 26)
        Me.cmdFleckRSSI.TabIndex = 189
        Me.cmdFleckRSSI.Text = "Fleck RSSI"
        Me.cmdFleckRSSI.UseVisualStyleBackColor = False
        Me.cmdFleckRSSI.Visible = False
        '
        'winAttachedDeviceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 468)
        Me.Controls.Add(Me.cmdFleckRSSI)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtCellularSignalPower)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtRTCC)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtFleckSoftware)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtMainSoftware)
        Me.Controls.Add(Me.cmdSleep)
        Me.Controls.Add(Me.cmdCellularEnable)
        Me.Controls.Add(Me.cmdSatelliteEnable)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtExternalSupplyPresent)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtInternalSolarConnectorMated)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtChargingActive)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtBatteryChargeCurrent)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtExternalVoltage)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtBatteryVoltageOffload)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtBatteryVotlage)
        Me.Controls.Add(Me.cmdTestRemoteConnection)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCellularDataServerSocket)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSatelliteModule)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCellularICCID)
        Me.Controls.Add(Me.cmdSetSecurityKey)
        Me.Controls.Add(Me.cmbCellularAccessTechnology)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCellularAPNName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtUnitType)
        Me.Controls.Add(Me.cmdWriteAll)
        Me.Controls.Add(Me.cmdReadAll)
        Me.Controls.Add(Me.cmbDataTransferPeriod)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUID)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.txtUnitName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "winAttachedDeviceSettings"
        Me.ShowIcon = False
        Me.Text = "Attached Device Settings"
        Me.ContextMenuStrip_APN.ResumeLayout(False)
        Me.ContextMenuStrip_RTCC.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label47 As Label
    Friend WithEvents txtUnitName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtUID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSerial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbFrequency As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbDataTransferPeriod As ComboBox
    Friend WithEvents cmdReadAll As Button
    Friend WithEvents cmdWriteAll As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents txtUnitType As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCellularAPNName As TextBox
    Friend WithEvents cmbCellularAccessTechnology As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmdSetSecurityKey As Button
    Friend WithEvents ContextMenuStrip_APN As ContextMenuStrip
    Friend WithEvents NCEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VodafoneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PODToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VodafoneUKToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label8 As Label
    Friend WithEvents txtCellularICCID As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSatelliteModule As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtCellularDataServerSocket As TextBox
    Friend WithEvents cmdTestRemoteConnection As Button
    Friend WithEvents txtBatteryVotlage As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtBatteryVoltageOffload As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtBatteryChargeCurrent As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtChargingActive As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtInternalSolarConnectorMated As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtExternalSupplyPresent As TextBox
    Friend WithEvents cmdSatelliteEnable As Button
    Friend WithEvents cmdCellularEnable As Button
    Friend WithEvents cmdSleep As Button
    Friend WithEvents txtExternalVoltage As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtMainSoftware As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtFleckSoftware As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtRTCC As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtCellularSignalPower As TextBox
    Friend WithEvents ContextMenuStrip_RTCC As ContextMenuStrip
    Friend WithEvents SetToUTCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdFleckRSSI As Button
End Class
End Namespace
