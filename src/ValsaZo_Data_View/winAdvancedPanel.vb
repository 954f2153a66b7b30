Namespace ValsaZo_Data_View
''' <summary>
''' The remote-unit panel, used through its default instance. LoadAdvancedFormForUnit opens it for
''' the unit in GlobalConfigDestination. The buttons only send requests through the routines of
''' modGlobalRoutines, modModbusConfigTree and modSDI12ConfigTree; the unit's replies reach the
''' controls through RxData and modFleckMAC_messages, which write into this form themselves.
''' Requests are logger or config messages: type byte, subtype byte, then values, most significant
''' byte first (modFleckMAC_Defs), sent with Cmd and answered by an "RM:" line.
''' </summary>
Public Class winAdvancedPanel

    ''' <summary>
    ''' The SDI-12 mask cell that winSDI12Add writes its result into; set when the cell is clicked.
    ''' </summary>
    Public sdi12_table_row_index As Integer
    Public sdi12_table_column_index As Integer

    ''' <summary>
    ''' The list items come from the same functions and lists the code writes with, and are filled
    ''' here rather than in Load because replies can write into the form before it is first shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        For Each code As MODBUS_FUNCTION_CODES In [Enum].GetValues(GetType(MODBUS_FUNCTION_CODES))
            colModbusFunctionCode.Items.Add(get_function_code_description(code))
        Next
        For Each dataType As MODBUS_RESPONSE_DATATYPE In [Enum].GetValues(GetType(MODBUS_RESPONSE_DATATYPE))
            colModbusDataType.Items.Add(get_data_type_text(dataType))
        Next
        For Each frequency As Double In DEFAULT_FREQUENCIES_869.Concat(DEFAULT_FREQUENCIES_915)
            cmbFrequency.Items.Add(Format(frequency, "000.000") & " MHz")
        Next
    End Sub

    Private Sub winAdvancedPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtCD.Text = GlobalConfigDestination
        ' Admin mode adds the page back (winMain.AdminMode_Changed).
        If Not GlobalAdminMode Then TabControl.TabPages.Remove(tabAccessCodes)
    End Sub

    Private Sub winAdvancedPanel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Closing_Form_Disconnect_From_DataSlave()
    End Sub

    ''' <summary>
    ''' Sends one request and waits for the unit's "RM:" reply, saying so when none comes.
    ''' </summary>
    Private Function Request(payload As Byte()) As Boolean
        Cmd(payload, "RM:")
        WaitForExpectedRemoteResponse()
        If Not ExpectedRemoteResponse_Received Then Msgbox_NoReponseFromRemoteUnit()
        Return ExpectedRemoteResponse_Received
    End Function

    Private Function LoggerRequest(subtype As FLECK_MAC_SUBTYPE_LOGGER, ParamArray values As Byte()) As Boolean
        Return Request(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype}.Concat(values).ToArray())
    End Function

    ''' <summary>
    ''' Sends a checked table's rows one at a time, stopping at a row that does not convert or gets
    ''' no reply.
    ''' </summary>
    Private Sub WriteTable(valid As Boolean, errorText As String, rowCount As Integer, convert As Func(Of Integer, Byte()), name As String)
        If Not valid Then
            MyMsgBox(If(errorText = "", "The " & name & " table is empty", errorText), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        For rowIndex As Integer = 0 To rowCount - 1
            Dim instruction As Byte() = convert(rowIndex)
            If instruction.Length = 0 Then
                MyMsgBox("Row " & (rowIndex + 1) & " could not be converted", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not Request(instruction) Then Exit Sub
        Next
        MyMsgBox("The " & name & " table was written to the unit")
    End Sub

    '---- Timers ----

    Private Sub timAwakeCounter_Tick(sender As Object, e As EventArgs) Handles timAwakeCounter.Tick
        If GlobalConfigDestinationAwakeCounter > 0 Then GlobalConfigDestinationAwakeCounter -= 1
        If GlobalConfigDestinationAwakeCounter > 0 Then
            lblAwakeCounter.Text = CStr(GlobalConfigDestinationAwakeCounter)
        Else
            lblAwakeCounter.Text = ""
            timAwakeCounter.Enabled = False
        End If
    End Sub

    Private Sub timDataloggerEraseTimer_Tick(sender As Object, e As EventArgs) Handles timDataloggerEraseTimer.Tick
        DataLoggerErase_Tick()
    End Sub

    '---- Unit ----

    ''' <summary>
    ''' Points the attached device at the unit ID typed in txtCD (for Debug > DataSlave Config...).
    ''' </summary>
    Private Sub cmdSelectUnit_Click(sender As Object, e As EventArgs) Handles cmdSelectUnit.Click
        ConfigDestinationSet(txtCD.Text)
        If AT_timed_out Or AT_error Then
            MyMsgBox("The attached device did not accept the unit ID", MsgBoxStyle.Exclamation)
        Else
            GlobalConfigDestination = txtCD.Text
        End If
    End Sub

    Private Sub cmdPing_Click(sender As Object, e As EventArgs) Handles cmdPing.Click
        Remote_Ping()
        If Not ExpectedRemoteResponse_Received Then Msgbox_NoReponseFromRemoteUnit()
    End Sub

    Private Sub cmdKeepAwake_Click(sender As Object, e As EventArgs) Handles cmdKeepAwake.Click
        Remote_KeepAwake(CUInt(nudKeepAwakeSeconds.Value))
        If Not ExpectedRemoteResponse_Received Then Msgbox_NoReponseFromRemoteUnit()
    End Sub

    ''' <summary>
    ''' The unit config fills most of the panel (Received_Logger_Unit_Config); the logger config
    ''' fills the logger group, and a NAK to it is shown by ProcessACK.
    ''' </summary>
    Private Sub cmdReadSettings_Click(sender As Object, e As EventArgs) Handles cmdReadSettings.Click
        If Not LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_UNIT_CONFIG) Then Exit Sub
        Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_CONFIG}, "RM:")
        WaitForResponse(3000)
    End Sub

    '---- Radio ----

    Private Sub cmdReadFrequency_Click(sender As Object, e As EventArgs) Handles cmdReadFrequency.Click
        Remote_GetFrequency()
        If Not ExpectedRemoteResponse_Received Then Msgbox_NoReponseFromRemoteUnit()
    End Sub

    Private Sub cmdSetFrequency_Click(sender As Object, e As EventArgs) Handles cmdSetFrequency.Click
        If Remote_SetFrequency(cmbFrequency.Text) Then
            MyMsgBox("The unit's frequency was set to " & cmbFrequency.Text)
        Else
            MyMsgBox("The unit's frequency could not be set", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Remote_FBP takes hertz, bits per second and the power index (0-3) that
    ''' Power_Index_To_mW reads back.
    ''' </summary>
    Private Sub cmdSetFBP_Click(sender As Object, e As EventArgs) Handles cmdSetFBP.Click
        Dim frequencyMHz As Double
        Dim baud As UInteger
        If Not Double.TryParse(cmbFrequency.Text.Replace("MHz", "").Trim, frequencyMHz) OrElse Not UInteger.TryParse(cmbRADIOBAUD.Text, baud) Then
            MyMsgBox("Choose a frequency and a data rate", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Remote_FBP(CUInt(frequencyMHz * 1000000), baud, Power_mW_To_Index(CUInt(Val(cmbPower.Text)))) Then
            MyMsgBox("The unit's frequency, data rate and power were set")
        Else
            MyMsgBox("The unit's frequency, data rate and power could not be set", MsgBoxStyle.Exclamation)
        End If
    End Sub

    '---- Data logger ----

    ''' <summary>
    ''' The unit's replies run DataLoggerErase_Started, _Complete or _Error.
    ''' </summary>
    Private Sub cmdLoggerErase_Click(sender As Object, e As EventArgs) Handles cmdLoggerErase.Click
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_ERASE)
    End Sub

    ''' <summary>
    ''' The unit's records come back as data payloads that modFleckMAC_messages hands to
    ''' modDataLogger.
    ''' </summary>
    Private Sub cmdLoggerDownload_Click(sender As Object, e As EventArgs) Handles cmdLoggerDownload.Click
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_DATA)
    End Sub

    ''' <summary>
    ''' The unit answers with an RSDC line, which RSDC shows in a pop-up while the flag is set.
    ''' </summary>
    Private Sub cmdSampleNow_Click(sender As Object, e As EventArgs) Handles cmdSampleNow.Click
        ManualSensorSampleRequested = True
        Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SAMPLE_NOW}, "")
    End Sub

    '---- Modbus table (bus 0) ----

    Private Sub cmdModbusRead_Click(sender As Object, e As EventArgs) Handles cmdModbusRead.Click
        ModbusGrid_Clear()
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_BUS_CONFIG, LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS)
    End Sub

    Private Sub cmdModbusWrite_Click(sender As Object, e As EventArgs) Handles cmdModbusWrite.Click
        Dim errorText As String = ""
        Dim valid As Boolean = DataGridView_Modbus_Validate(errorText)
        WriteTable(valid, errorText, dataGridView_Modbus.Rows.Count, AddressOf ConvertModbusDataViewRowToInstruction, "Modbus")
    End Sub

    ''' <summary>
    ''' winModbusAdd sends its entries to the unit itself; Read shows them.
    ''' </summary>
    Private Sub cmdModbusAddSensor_Click(sender As Object, e As EventArgs) Handles cmdModbusAddSensor.Click
        winModbusAdd.Show()
        CenterOnForm(Me, winModbusAdd)
        winModbusAdd.BringToFront()
    End Sub

    ''' <summary>
    ''' A new row holds winModbusAdd's defaults: 19200 baud, no parity, sensor 1, holding registers
    ''' from 0, two registers, FLOAT.
    ''' </summary>
    Private Sub cmdModbusAddRow_Click(sender As Object, e As EventArgs) Handles cmdModbusAddRow.Click
        ModbusGrid_AddRow(19200, MODBUS_PARITY_DATATYPE.MODBUS_PARITY_NONE, 1,
                          MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_MULTIPLE_HOLDING_REGISTERS, 0, 2,
                          MODBUS_RESPONSE_DATATYPE.RESPONSE_FLOAT)
    End Sub

    Private Sub cmdModbusRemoveRow_Click(sender As Object, e As EventArgs) Handles cmdModbusRemoveRow.Click
        If dataGridView_Modbus.CurrentRow IsNot Nothing Then dataGridView_Modbus.Rows.Remove(dataGridView_Modbus.CurrentRow)
    End Sub

    ''' <summary>
    ''' The reply is written into lblModbusParameters (bus 0) or lblSDI12Parameters (bus 1).
    ''' </summary>
    Private Sub cmdModbusParameterCount_Click(sender As Object, e As EventArgs) Handles cmdModbusParameterCount.Click
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_TABLE_PARAMETER_COUNT, LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS)
    End Sub

    '---- SDI-12 table (bus 1) ----

    Private Sub cmdSDI12Read_Click(sender As Object, e As EventArgs) Handles cmdSDI12Read.Click
        SDI12Grid_Clear()
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_BUS_CONFIG, LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12)
    End Sub

    Private Sub cmdSDI12Write_Click(sender As Object, e As EventArgs) Handles cmdSDI12Write.Click
        Dim errorText As String = ""
        Dim valid As Boolean = DataGridView_SDI12_Validate(errorText)
        WriteTable(valid, errorText, dataGridView_SDI12.Rows.Count, AddressOf ConvertSDI12DataViewRowToInstruction, "SDI-12")
    End Sub

    ''' <summary>
    ''' A new row measures sensor "0" at 1200 baud, the one rate IS_VALID_SDI12_BAUD accepts.
    ''' </summary>
    Private Sub cmdSDI12AddRow_Click(sender As Object, e As EventArgs) Handles cmdSDI12AddRow.Click
        SDI12Grid_AddRow(1200, "0", "M", 0)
    End Sub

    Private Sub cmdSDI12RemoveRow_Click(sender As Object, e As EventArgs) Handles cmdSDI12RemoveRow.Click
        If dataGridView_SDI12.CurrentRow IsNot Nothing Then dataGridView_SDI12.Rows.Remove(dataGridView_SDI12.CurrentRow)
    End Sub

    Private Sub cmdSDI12ParameterCount_Click(sender As Object, e As EventArgs) Handles cmdSDI12ParameterCount.Click
        LoggerRequest(FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_TABLE_PARAMETER_COUNT, LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12)
    End Sub

    ''' <summary>
    ''' Clicking a data-mask cell opens the mask editor on that cell; text that is not a number
    ''' ("NA" or empty) starts it with no bits set.
    ''' </summary>
    Private Sub dataGridView_SDI12_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView_SDI12.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> colSDI12DataMask.Index Then Exit Sub

        sdi12_table_row_index = e.RowIndex
        sdi12_table_column_index = e.ColumnIndex
        winSDI12Add.load_value(CUInt(Math.Max(convert_number(CStr(dataGridView_SDI12.Item(e.ColumnIndex, e.RowIndex).Value)), 0)))
        winSDI12Add.Show()
        CenterOnForm(Me, winSDI12Add)
        winSDI12Add.BringToFront()
    End Sub

    ''' <summary>
    ''' A combo cell can hold a code's hex fallback text ("0x05"), which is not among the column's
    ''' items; handling the event keeps the grid from raising its default error dialog for it.
    ''' </summary>
    Private Sub dataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dataGridView_Modbus.DataError, dataGridView_SDI12.DataError
    End Sub

End Class
End Namespace
