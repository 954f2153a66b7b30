Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winModbusAdd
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
        Me.txtSensorAddress = New System.Windows.Forms.TextBox()
        Me.lblSensorAddress = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRegisterAddress = New System.Windows.Forms.TextBox()
        Me.lblRegisterAddress = New System.Windows.Forms.Label()
        Me.txtRegisterCount = New System.Windows.Forms.TextBox()
        Me.lblRegisterCount = New System.Windows.Forms.Label()
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.cmbFunctionCode = New System.Windows.Forms.ComboBox()
        Me.cmbDataType = New System.Windows.Forms.ComboBox()
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtBaud = New System.Windows.Forms.TextBox()
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.cmbPresetSensors = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.lblData = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSensorAddress
        '
        Me.txtSensorAddress.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSensorAddress.Location = New System.Drawing.Point(103, 98)
        Me.txtSensorAddress.Name = "txtSensorAddress"
        Me.txtSensorAddress.Size = New System.Drawing.Size(69, 20)
        Me.txtSensorAddress.TabIndex = 95
        Me.txtSensorAddress.Text = "00"
        '
        'lblSensorAddress
        '
        Me.lblSensorAddress.AutoSize = True
        Me.lblSensorAddress.Location = New System.Drawing.Point(16, 101)
        Me.lblSensorAddress.Name = "lblSensorAddress"
        Me.lblSensorAddress.Size = New System.Drawing.Size(81, 13)
        Me.lblSensorAddress.TabIndex = 96
        Me.lblSensorAddress.Text = "Sensor Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Function Code"
        '
        'txtRegisterAddress
        '
        Me.txtRegisterAddress.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisterAddress.Location = New System.Drawing.Point(103, 152)
        Me.txtRegisterAddress.Name = "txtRegisterAddress"
        Me.txtRegisterAddress.Size = New System.Drawing.Size(69, 20)
        Me.txtRegisterAddress.TabIndex = 102
        Me.txtRegisterAddress.Text = "0x0002"
        '
        'lblRegisterAddress
        '
        Me.lblRegisterAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRegisterAddress.Location = New System.Drawing.Point(10, 155)
        Me.lblRegisterAddress.Name = "lblRegisterAddress"
        Me.lblRegisterAddress.Size = New System.Drawing.Size(87, 13)
        Me.lblRegisterAddress.TabIndex = 103
        Me.lblRegisterAddress.Text = "Register Address"
        Me.lblRegisterAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtRegisterCount
        '
        Me.txtRegisterCount.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisterCount.Location = New System.Drawing.Point(103, 178)
        Me.txtRegisterCount.Name = "txtRegisterCount"
        Me.txtRegisterCount.Size = New System.Drawing.Size(69, 20)
        Me.txtRegisterCount.TabIndex = 104
        Me.txtRegisterCount.Text = "2"
        '
        'lblRegisterCount
        '
        Me.lblRegisterCount.AutoSize = True
        Me.lblRegisterCount.Location = New System.Drawing.Point(20, 181)
        Me.lblRegisterCount.Name = "lblRegisterCount"
        Me.lblRegisterCount.Size = New System.Drawing.Size(77, 13)
        Me.lblRegisterCount.TabIndex = 105
        Me.lblRegisterCount.Text = "Register Count"
        '
        'lblDataType
        '
        Me.lblDataType.AutoSize = True
        Me.lblDataType.Location = New System.Drawing.Point(40, 207)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(57, 13)
        Me.lblDataType.TabIndex = 107
        Me.lblDataType.Text = "Data Type"
        '
        'cmbFunctionCode
        '
        Me.cmbFunctionCode.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFunctionCode.FormattingEnabled = True
        Me.cmbFunctionCode.Items.AddRange(New Object() {"READ_COILS", "READ_DISCRETE_INPUTS", "READ_HOLDING_REGISTERS", "WRITE_HOLDING_REGISTER", "CUSTOM_TIME_DELAY"})
        Me.cmbFunctionCode.Location = New System.Drawing.Point(103, 124)
        Me.cmbFunctionCode.Name = "cmbFunctionCode"
        Me.cmbFunctionCode.Size = New System.Drawing.Size(189, 22)
        Me.cmbFunctionCode.TabIndex = 108
        '
        'cmbDataType
        '
        Me.cmbDataType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataType.FormattingEnabled = True
        Me.cmbDataType.Items.AddRange(New Object() {"DUMMY_COMMAND", "UINT16", "FLOAT"})
        Me.cmbDataType.Location = New System.Drawing.Point(103, 204)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(189, 22)
        Me.cmbDataType.TabIndex = 109
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(239, 258)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(54, 23)
        Me.cmdDone.TabIndex = 99
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(179, 258)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(54, 23)
        Me.cmdCancel.TabIndex = 110
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtBaud
        '
        Me.txtBaud.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaud.Location = New System.Drawing.Point(103, 72)
        Me.txtBaud.Name = "txtBaud"
        Me.txtBaud.Size = New System.Drawing.Size(69, 20)
        Me.txtBaud.TabIndex = 111
        Me.txtBaud.Text = "9600"
        '
        'lblBaudRate
        '
        Me.lblBaudRate.AutoSize = True
        Me.lblBaudRate.Location = New System.Drawing.Point(39, 75)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(58, 13)
        Me.lblBaudRate.TabIndex = 112
        Me.lblBaudRate.Text = "Baud Rate"
        '
        'cmbPresetSensors
        '
        Me.cmbPresetSensors.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPresetSensors.FormattingEnabled = True
        Me.cmbPresetSensors.Items.AddRange(New Object() {"DO2 - Pressure", "DO2 - DO", "PT12 - Pressure", "PT12 - Temperature", "PT12 - Voltage", "PR-36XiW - Pressure", "PR-36XiW - Temperature", "DELAY 2000ms", "", "PT12 [Pressure,Temperature]", "PR-36XIW [Depth, Temperature]", "PR-46X [Depth, Temperature]", "PR-36XS [Depth, Temperature]", "CTD [Depth, Temperature, Conductivity]", "Baroscout 2x [Temperature, Pressure (PSI)]", "Temphion [Temperature, PH, ISE (PPM), ORP (Eh)]"})
        Me.cmbPresetSensors.Location = New System.Drawing.Point(103, 12)
        Me.cmbPresetSensors.Name = "cmbPresetSensors"
        Me.cmbPresetSensors.Size = New System.Drawing.Size(325, 22)
        Me.cmbPresetSensors.TabIndex = 114
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(55, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "Presets"
        '
        'txtData
        '
        Me.txtData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData.Location = New System.Drawing.Point(103, 232)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(69, 20)
        Me.txtData.TabIndex = 115
        Me.txtData.Text = "0x0000"
        '
        'lblData
        '
        Me.lblData.AutoSize = True
        Me.lblData.Location = New System.Drawing.Point(67, 235)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(30, 13)
        Me.lblData.TabIndex = 116
        Me.lblData.Text = "Data"
        '
        'winModbusAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 319)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.cmbPresetSensors)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBaud)
        Me.Controls.Add(Me.lblBaudRate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmbDataType)
        Me.Controls.Add(Me.cmbFunctionCode)
        Me.Controls.Add(Me.lblDataType)
        Me.Controls.Add(Me.txtRegisterCount)
        Me.Controls.Add(Me.lblRegisterCount)
        Me.Controls.Add(Me.txtRegisterAddress)
        Me.Controls.Add(Me.lblRegisterAddress)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSensorAddress)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.lblSensorAddress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "winModbusAdd"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Add to Modbus Table"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSensorAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblSensorAddress As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRegisterAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblRegisterAddress As System.Windows.Forms.Label
    Friend WithEvents txtRegisterCount As System.Windows.Forms.TextBox
    Friend WithEvents lblRegisterCount As System.Windows.Forms.Label
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents cmbFunctionCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtBaud As System.Windows.Forms.TextBox
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents cmbPresetSensors As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents lblData As System.Windows.Forms.Label
End Class
End Namespace
