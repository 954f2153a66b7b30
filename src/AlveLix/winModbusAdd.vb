Namespace AlveLix
''' <summary>
''' Collects one or more Modbus polling entries, packs each into a fixed 13-byte table-add record
''' and sends the resulting instructions to the logger through Cmd. The on-screen fields are the
''' shared state. ConvertPresetToInstruction reads them at the moment it is called, so a preset fills
''' the fields, converts them, then refills them for the next register, appending each result to
''' PresetCommandList. When Done is pressed, a non-empty PresetCommandList is sent entry by entry
''' behind a progress window; otherwise one instruction is built from whatever the fields hold.
''' Changing the function code changes which fields are visible and may overwrite the register
''' address, so preset code sets the function code before the address.
''' </summary>
Public Class winModbusAdd

    ''' <summary>
    ''' Holds the instructions built by the last preset selection. A zero-length array means Done
    ''' builds a single instruction from the fields instead; it starts zero-length, so UBound gives
    ''' -1.
    ''' </summary>
    Dim PresetCommandList() As String = {}

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one instruction by overwriting slots of the 13-byte template: 4-5 baud high/low, 6
    ''' sensor address, 7 function code, 8-9 register address, 10-11 register count (or write data),
    ''' and 12 data type. All other bytes keep their template values. Each slot is written only if
    ''' its field passes its check.
    ''' </summary>
    Private Function ConvertPresetToInstruction() As String
        Dim generated_ins = "" 'return empty string if it fails

        ' Counts the six fields that passed their checks; only a count of exactly 6 lets an
        ' instruction be generated.
        Dim params_good As Integer = 0

        Console.WriteLine("Add Modbus Table Config...")

        'Default Fields
        Dim config_table_add As Byte() = {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_BUS_CONFIG, 0, 0, 37, 128, 0, 3, 0, 2, 0, 2, 5}


        'setup
        Dim str_baud As String = Me.txtBaud.Text
        Dim base_address As String = Me.txtSensorAddress.Text
        Dim str_function_code As String = Me.cmbFunctionCode.Text
        Dim register_address As String = Me.txtRegisterAddress.Text
        Dim register_count As String = Me.txtRegisterCount.Text
        Dim data As String = Me.txtData.Text
        Dim data_type As String = Me.cmbDataType.Text

        'baud rate
        Dim baud As Integer = convert_number(str_baud)
        ' 19200 is 0x4B00, so byte 4 becomes 75 and byte 5 becomes 0. An invalid baud leaves the
        ' template bytes in place and keeps the count below 6.
        If IS_VALID_MODBUS_BAUD(baud) Then
            config_table_add(4) = baud >> 8
            config_table_add(5) = baud And &HFF

            'Increase by one if success
            params_good += 1
        End If

        'Base Address
        Dim address As Integer = convert_number(base_address)
        ' Only the low byte is kept, so 0x01 stores 1. A negative result from convert_number is
        ' rejected.
        If address >= 0 Then
            config_table_add(6) = address And &HFF
            params_good += 1
        End If

        'function code
        Dim function_code As Byte = get_function_code(str_function_code)
        ' get_function_code returns 0 for any text it does not recognise, including an empty
        ' combo, and 0 is rejected here.
        If function_code > 0 Then
            config_table_add(7) = function_code
            params_good += 1
        End If

        'register address
        Dim reg_addr As Integer = convert_number(register_address)
        ' 62592 is 0xF480, giving byte 8 = 244 and byte 9 = 128. For a delay entry the period in
        ' ms travels here, so 2000 gives 7 and 208.
        If reg_addr >= 0 Then
            config_table_add(8) = reg_addr >> 8
            config_table_add(9) = reg_addr And &HFF
            params_good += 1
        End If

        'register count
        Dim reg_cnt As Integer = convert_number(register_count)
        ' A count of 2 gives bytes 0 and 2.
        If reg_cnt >= 0 Then
            config_table_add(10) = reg_cnt >> 8
            config_table_add(11) = reg_cnt And &HFF
            params_good += 1
        End If

        'data type
        Dim as_data_type As Byte = get_data_type(data_type)
        ' The data type is never rejected: unrecognised text such as DUMMY_COMMAND maps to 0 and
        ' is still written.
        config_table_add(12) = as_data_type
        'add the result as always good
        params_good += 1

        ' For a single-register write, the count bytes carry the value to write instead, replacing
        ' the count stored above; data 0x0100 gives 1 and 0. This value is not checked or counted
        ' in params_good.
        If function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER Then ' set register on load if write
            Dim _data As Integer = convert_number(data)
            config_table_add(10) = _data >> 8
            config_table_add(11) = _data And &HFF
        End If

        'generate the instruction
        'check for integrity
        If params_good = 6 Then
            ' Only with all six checks passed is the template passed to Cmd_Generate; otherwise
            ' the empty initial value is returned, which the Add helper drops and cmdDone_Click
            ' does not send.
            generated_ins = Cmd_Generate(config_table_add)
        End If

        'send the generated string back to the calling function where we can manipulate as
        'needed
        Return generated_ins

    End Function

    ''' <summary>
    ''' Sends either the preset list or one instruction built from the current fields. The list
    ''' survives until the next preset selection clears it, so manual edits made after choosing a
    ''' preset are not sent. Choosing the blank preset entry matches no branch and empties the list,
    ''' which returns the dialog to single-entry mode.
    ''' </summary>
    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click

        Dim idx As Integer = 0
        ' A zero-length array has UBound -1, so an empty list gives 0 and takes the single-command
        ' branch.
        Dim tot_commands As Integer = UBound(PresetCommandList) + 1

        If (tot_commands > 0) Then 'if multiple sensors
            winProgress.Show()
            CenterOnForm(Me, winProgress)
            winProgress.Percentage = 0
            winProgress.Text = "waiting for confirmation"

            For Each element As String In PresetCommandList
                If Len(element) > 0 Then
                    ' Each entry is sent and its acknowledgement awaited before the next one
                    ' starts, so the logger receives the entries strictly in list order.
                    idx += 1 'current item to send
                    ' Floating division, so with three entries the progress reads about 33, 67 and
                    ' then 100.
                    winProgress.Percentage = (idx / tot_commands) * 100

                    'send real-time command with wait set to true
                    Cmd(element, "RM:", True)
                    'wait for the remote to acknowledge
                    WaitForExpectedRemoteResponse(3000)
                End If
            Next

            ' Exit Sub skips the Me.Close at the end, so after a preset is sent the dialog stays
            ' open with its list intact, and pressing Done again sends the same entries again.
            winProgress.FinishNow()
            Exit Sub

        Else 'just a single command being issued
            ' Built from the fields as they stand. An empty result means a field failed its check
            ' and nothing is sent, but the dialog still closes below.
            Dim cmd_string As String = ""

            'convert to instruction
            cmd_string = ConvertPresetToInstruction()

            'send if len >0
            If Len(cmd_string) > 0 Then
                'force back to real-time
                Cmd(cmd_string, "RM:", True)
            End If

        End If

        'close it
        Me.Close()

    End Sub

    ''' <summary>
    ''' Only recolours the text as feedback and blocks nothing; ConvertPresetToInstruction checks the
    ''' baud again on its own.
    ''' </summary>
    Private Sub txtBaud_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaud.TextChanged

        Dim res As Boolean = False

        'first check its numeric
        If isInteger(Me.txtBaud.Text) Then
            'check to see if the value is a valid modbus baud rate
            Dim baud As UInteger = CUInt(Me.txtBaud.Text)
            If IS_VALID_MODBUS_BAUD(baud) Then
                res = True
            End If
        End If

        'check for valid baud
        If res = False Then
            'change to red
            txtBaud.ForeColor = FORECOLOR_RED
        Else 'Change back to black
            ' Restores the system window-text colour rather than a fixed black.
            txtBaud.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        End If

    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match against the combo item names; any other text returns 0, which
    ''' ConvertPresetToInstruction rejects. WRITE_HOLDING_REGISTER gives 6, the value that makes the
    ''' data field replace the register count.
    ''' </summary>
    Private Function get_function_code(ByVal str As String) As Byte

        Dim val As Byte = 0

        If str = "READ_COILS" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_COILS
        ElseIf str = "READ_DISCRETE_INPUTS" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_DISCRETE_INTPUTS
        ElseIf str = "READ_HOLDING_REGISTERS" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_MULTIPLE_HOLDING_REGISTERS
        ElseIf str = "WRITE_HOLDING_REGISTER" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER
        ElseIf str = "WRITE_HOLDING_REGISTERS" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_MULTIPLE_HOLDING_REGISTERS
        ElseIf str = "CUSTOM_TIME_DELAY" Then
            val = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY
        End If

        Return val

    End Function

    ''' <summary>
    ''' Upper-cases the text first, so matching ignores case. Anything unmatched, including
    ''' DUMMY_COMMAND from the combo, returns 0, the same as IGNORE.
    ''' </summary>
    Public Function get_data_type(ByVal str As String) As Byte

        Dim val As Byte = 0

        str = UCase(str)

        If str = "IGNORE" Then
            val = MODBUS_RESPONSE_DATATYPE.RESPONSE_IGNORE
        ElseIf str = "UINT16" Then
            val = MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT16
        ElseIf str = "FLOAT" Then
            val = MODBUS_RESPONSE_DATATYPE.RESPONSE_FLOAT
        ElseIf str = "UINT16 DIV10" Then
            val = MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT16_DIV10
        ElseIf str = "UINT32 DIV10" Then
            val = MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT32_DIV10
        End If

        Return val

    End Function

    ''' <summary>
    ''' Runs on each show and overrides the designer defaults. Setting cmbFunctionCode.SelectedIndex
    ''' raises its change handler, which sets field visibility for a read.
    ''' </summary>
    Private Sub winModbusAdd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.txtBaud.Text = "19200"
        Me.txtSensorAddress.Text = "0x01"
        Me.cmbFunctionCode.SelectedIndex = 2 'READ_HOLDING_REGISTERS
        Me.txtRegisterAddress.Text = "0x0000"
        Me.txtRegisterCount.Text = "2"
        Me.cmbDataType.SelectedIndex = 2 'float

    End Sub

    ''' <summary>
    ''' Clears the list, then for the matched preset fills the fields and appends
    ''' ConvertPresetToInstruction's result, one entry per register. The fields finish showing the
    ''' last entry. Matching is on upper-cased text in branch order. Combined presets end in ']', so
    ''' they fall into the branches that queue every register. An unmatched or blank selection
    ''' leaves the list empty.
    ''' </summary>
    Private Sub cmbPresetSensors_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPresetSensors.SelectedIndexChanged


        Dim str As String = UCase(Me.cmbPresetSensors.Text)

        'clear the PresetCommandList
        PresetCommandList_Clear()

        'DRUCK PT12
        If str.Contains("PT12") Then
            If str.EndsWith("PRESSURE") Then
                Me.txtBaud.Text = "19200"
                Me.txtSensorAddress.Text = "0x02"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0000"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            ElseIf str.EndsWith("TEMPERATURE") Then
                Me.txtBaud.Text = "19200"
                Me.txtSensorAddress.Text = "0x02"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0002"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            ElseIf str.EndsWith("VOLTAGE") Then
                Me.txtBaud.Text = "19200"
                Me.txtSensorAddress.Text = "0x02"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0004"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            Else 'default all
                ' Reached by 'PT12 [Pressure,Temperature]'; it queues the 0x0000 read first and
                ' then the 0x0002 read.
                Me.txtBaud.Text = "19200"
                Me.txtSensorAddress.Text = "0x02"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0000"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

                Me.txtBaud.Text = "19200"
                Me.txtSensorAddress.Text = "0x02"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0002"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            End If
            ''''''''''''DRUCK PR-36XIW and PR-36XS'''''''''''''
        ElseIf str.Contains("PR-36XIW") Or str.Contains("PR-36XS") Then
            ' The PR-36XS entry has no single-reading item, so it always reaches the Else branch
            ' and gets the same two reads as the combined PR-36XIW entry.
            If (str.Contains("PR-36XIW")) And str.EndsWith("PRESSURE") Then
                Me.txtBaud.Text = "9600"
                Me.txtSensorAddress.Text = "0x01"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0002"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            ElseIf (str.Contains("PR-36XIW")) And str.EndsWith("TEMPERATURE") Then
                Me.txtBaud.Text = "9600"
                Me.txtSensorAddress.Text = "0x01"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0008"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

            Else 'default to everything
                Me.txtBaud.Text = "9600"
                Me.txtSensorAddress.Text = "0x01"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0002"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)

                Me.txtBaud.Text = "9600"
                Me.txtSensorAddress.Text = "0x01"
                Me.cmbFunctionCode.SelectedIndex = 2 '03
                Me.txtRegisterAddress.Text = "0x0008"
                Me.txtRegisterCount.Text = "2"
                Me.cmbDataType.SelectedIndex = 2 'float

                'log command list
                PresetcommandList_Add(ConvertPresetToInstruction)
            End If

        ElseIf str.Contains("PR-46X") Then
            Me.txtBaud.Text = "9600"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "0x0002"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "9600"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "0x0006"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)
            ''''''''''''DRUCK CTD'''''''''''''
        ElseIf str.Contains("CTD") Then
            Me.txtBaud.Text = "9600"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "0x0100"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "9600"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "0x0102"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "9600"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "0x010C"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            ''''''''''''BaroScout 2x'''''''''''''
        ElseIf str.Contains("BAROSCOUT 2X") Then

            'SCAN Start Config
            Me.cmbDataType.SelectedIndex = 0 'DUMMY_COMMAND
            ' This first entry uses whatever baud, sensor address and function code the fields
            ' already hold, with data type 0 and register 1000. It is dropped if those fields fail
            ' their checks.
            Me.txtRegisterAddress.Text = "1000"

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            ' Selecting CUSTOM_TIME_DELAY makes the function-code handler hide fields and set the
            ' address to 1000, so the address is written again afterwards. The hidden baud and
            ' sensor address are still read and must still pass.
            Me.cmbFunctionCode.SelectedIndex = 4 'CUSTOM_DELAY
            Me.txtRegisterAddress.Text = "1000"
            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            ' Switching back to index 2 restores the register label and field visibility before
            ' the two float reads at 0xF480 and 0xF482.
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62592"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62594"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)
            ''''''''''TEMPHION'''''''''''
        ElseIf str.Contains("TEMPHION") Then
            ' Four consecutive two-register float reads, from 62592 through 62598, are queued in
            ' ascending order.
            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62592"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62594"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62596"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x01"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62598"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

        ElseIf str.Contains("DO2") And str.EndsWith("PRESSURE") Then
            ' These DO2 tests come after the PT12, PR and CTD tests, so each DO2 item is reached
            ' only because its text contains none of the earlier keys.
            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x02"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62594"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)

        ElseIf str.Contains("DO2") And str.EndsWith("DO") Then
            Me.txtBaud.Text = "38400"
            Me.txtSensorAddress.Text = "0x02"
            Me.cmbFunctionCode.SelectedIndex = 2 '03
            Me.txtRegisterAddress.Text = "62598"
            Me.txtRegisterCount.Text = "2"
            Me.cmbDataType.SelectedIndex = 2 'float

            'log command list
            PresetcommandList_Add(ConvertPresetToInstruction)
        ElseIf str.Contains("DELAY") And str.EndsWith("2000MS") Then
            ' The index change runs the handler that writes 1000 to the address, so 2000 must be
            ' written after it. The delay keeps whatever baud and sensor address the hidden fields
            ' hold.
            Me.cmbFunctionCode.SelectedIndex = 4 'CUSTOM_DELAY
            Me.txtRegisterAddress.Text = "2000" 'default 2000ms

            PresetcommandList_Add(ConvertPresetToInstruction)

        End If

        ' Echoes the built instructions to the console; an empty list prints nothing.
        For Each element As String In PresetCommandList
            Console.WriteLine(element)
        Next

    End Sub

    Private Sub PresetCommandList_Clear()
        ' ReDim to -1 gives a zero-length array, so UBound returns -1 and cmdDone_Click sees zero
        ' commands.
        ReDim PresetCommandList(-1)

    End Sub

    Private Sub PresetcommandList_Add(ByVal s As String)

        ' Failed conversions arrive as the empty string and are dropped here, so the list holds
        ' only generated instructions and can be shorter than the preset's register count.
        If Len(s) = 0 Then Exit Sub

        ' From an empty list UBound is -1, so the first add makes one slot at index 0; Preserve
        ' keeps the existing entries as the array grows by one.
        ReDim Preserve PresetCommandList(UBound(PresetCommandList) + 1)
        PresetCommandList(UBound(PresetCommandList)) = s

    End Sub

    Private Sub cmbFunctionCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunctionCode.SelectedIndexChanged

        ' The code of the selected item (get_function_code) is compared with each MODBUS_READ_TYPE
        ' value, which decides the fields the current function code uses.
        Dim str As String = cmbFunctionCode.Items(cmbFunctionCode.SelectedIndex).ToString

        'remove things if I/O
        If get_function_code(str) = MODBUS_READ_TYPE.WRITE_HOLDING_REGISTER Then
            Me.lblRegisterAddress.Text = "Register Address"
            Me.txtBaud.Visible = True
            Me.lblBaudRate.Visible = True
            Me.txtSensorAddress.Visible = True
            Me.lblSensorAddress.Visible = True

            ' A single-register write always sends count 1 and UINT16, and locking the controls
            ' stops them from being changed. The data field supplies the value
            ' ConvertPresetToInstruction puts in the count bytes.
            Me.txtRegisterCount.Text = "1"
            Me.txtRegisterCount.Enabled = False

            Me.cmbDataType.Enabled = False
            Me.cmbDataType.Text = get_data_type_text(WRITE_DATA_TYPE.UINT16)

            'show all items
            Me.txtRegisterCount.Visible = True
            Me.lblRegisterCount.Visible = True
            Me.cmbDataType.Visible = True
            Me.lblDataType.Visible = True

            Me.txtData.Visible = True
            Me.lblData.Visible = True

        ElseIf get_function_code(str) = MODBUS_READ_TYPE.CUSTOM_TIME_DELAY Then

            ' For a delay, the register address box holds the period in milliseconds and every
            ' other field is hidden. Setting it to 1000 overwrites any address typed before the
            ' switch.
            Me.lblRegisterAddress.Text = "Period (ms)" 'rename

            Me.txtRegisterAddress.Text = "1000"

            Me.txtBaud.Visible = False
            Me.lblBaudRate.Visible = False
            Me.txtSensorAddress.Visible = False
            Me.lblSensorAddress.Visible = False

            Me.txtRegisterCount.Visible = False
            Me.lblRegisterCount.Visible = False
            Me.cmbDataType.Visible = False
            Me.lblDataType.Visible = False

            Me.txtData.Visible = False
            Me.lblData.Visible = False

        Else

            ' Any read restores the address label, re-enables the count and data type that a write
            ' locked, and hides the data field, which only writes use.
            Me.lblRegisterAddress.Text = "Register Address"

            Me.txtBaud.Visible = True
            Me.lblBaudRate.Visible = True
            Me.txtSensorAddress.Visible = True
            Me.lblSensorAddress.Visible = True

            Me.txtRegisterCount.Enabled = True
            Me.cmbDataType.Enabled = True
            Me.txtRegisterCount.Visible = True
            Me.lblRegisterCount.Visible = True
            Me.cmbDataType.Visible = True
            Me.lblDataType.Visible = True

            Me.txtData.Visible = False
            Me.lblData.Visible = False

        End If


    End Sub

    Private Sub winModbusAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
