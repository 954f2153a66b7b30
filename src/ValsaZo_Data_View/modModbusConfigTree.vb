Namespace ValsaZo_Data_View
Module modModbusConfigTree

    ''' <summary>
    ''' Number of grid rows whose data type is not Ignore, counted per add call. It starts at -1 and
    ''' only becomes 0 after ModbusGrid_Clear, so callers of Modbus_GetParameterCount see -1 until
    ''' the grid has been cleared once. Writing the same index twice with ModbusGrid_AddRow_ByIndex
    ''' counts twice.
    ''' </summary>
    Private _ParameterCount As Integer = -1

    ''' <summary>
    ''' Empties the grid and resets the parameter counter together, so the count matches the grid
    ''' contents again. Call this before refilling the grid from a device configuration.
    ''' </summary>
    Public Sub ModbusGrid_Clear()
        winAdvancedPanel.dataGridView_Modbus.Rows.Clear()
        _ParameterCount = 0
    End Sub
    ''' <summary>
    ''' Wraps get_function_code_description so that any exception becomes an empty string. The combo
    ''' cell is then left blank instead of the add routine stopping partway through a row.
    ''' </summary>
    Private Function DataGridView_FunctionCodeToListText(ByVal FunctionCode As UInt32) As String
        Dim str As String = ""
        Try
            str = get_function_code_description(FunctionCode)
        Catch ex As Exception
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Wraps get_data_type_text in the same way as the function-code wrapper, returning an empty
    ''' string on any exception.
    ''' </summary>
    Private Function DataGridView_DataTypeToListText(ByVal DataType As UInt32) As String
        Dim str As String = ""
        Try
            str = get_data_type_text(DataType)
        Catch ex As Exception
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Grows the grid to at least Quantity rows and never removes rows. For example, with 2 rows
    ''' and Quantity 5 the loop runs 1 To 3 and adds three rows. With 5 rows the loop runs 1 To 0
    ''' and adds none.
    ''' </summary>
    Public Sub ModbusGrid_AddRows(ByVal Quantity As Integer)
        With winAdvancedPanel.dataGridView_Modbus
            Dim TotalRows As Integer = .Rows.Count
            If (TotalRows <= Quantity) Then
                For RowIndex As Integer = 1 To Quantity - TotalRows
                    .Rows.Add()
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Writes one sensor setting into a fixed row, creating blank rows first if the grid is too
    ''' short. Values are stored as the text the packer and validator later parse back. Any
    ''' exception while filling cells is swallowed, which can leave the row partly filled.
    ''' </summary>
    Public Sub ModbusGrid_AddRow_ByIndex( _
            ByVal Index As UInt32, _
            ByVal Baud As UInt32, _
            ByVal Parity As MODBUS_PARITY_DATATYPE, _
            ByVal SensorAddress As UInt32, _
            ByVal FunctionCode As UInt32, _
            ByVal RegisterAddress As UInt32, _
            ByVal RegisterCount As UInt32, _
            ByVal DataType As UInt32, _
            Optional ByVal NameLabel As String = "")

        ' CInt of a UInt32 above Integer.MaxValue raises an overflow before the With block is
        ' entered.
        Dim RowIndex As Integer = CInt(Index)
        With winAdvancedPanel.dataGridView_Modbus
            'Add enough rows to fit the new Row
            Dim TotalRows As Integer = .Rows.Count
            ' Adds Index - TotalRows + 1 rows so that Index becomes a valid row. For example,
            ' Index 3 with 1 existing row runs the loop 0 To 2 and adds three rows, giving rows 0
            ' to 3. Index equal to TotalRows adds exactly one row.
            If (TotalRows <= Index) Then
                For RowIndexCounter As Integer = 0 To CInt(Index - TotalRows)
                    .Rows.Add()
                Next
            End If
            Try
                ' Baud is stored as decimal text because the validator checks it with isInteger
                ' and the packer reads it back with convert_number.
                .Item(winAdvancedPanel.colModbusBaud.Index, RowIndex).Value = CStr(Baud)
                ' Parity is shown as a single letter, and the packer only looks at the first
                ' character (E or O, anything else meaning none). A parity value outside the three
                ' enum members leaves the cell unset, and the validator then rejects the row.
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_NONE) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "N"
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_EVEN) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "E"
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_ODD) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "O"
                ' The sensor address and register address go through Convert_DecimalToHexString.
                ' The packer and validator read them back with convert_number, and the validator's
                ' message says hexadecimal with 0x is accepted.
                .Item(winAdvancedPanel.colModbusSensorAddress.Index, RowIndex).Value = Convert_DecimalToHexString(SensorAddress, 8)
                Dim TmpCell As DataGridViewComboBoxCell = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusFunctionCode.Index, RowIndex)
                ' The combo cell holds the description text, not the numeric code.
                ' get_function_code must map this exact text back, so the two tables have to stay
                ' in step.
                TmpCell.Value = DataGridView_FunctionCodeToListText(FunctionCode)
                ' A time-delay row reuses the register address column for the delay. It is kept as
                ' decimal text, while every other function code gets the hex form.
                If (FunctionCode = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                    'For Custom Time Delay, Display time in ms
                    .Item(winAdvancedPanel.colModbusRegisterAddress.Index, RowIndex).Value = CStr(RegisterAddress)
                Else
                    .Item(winAdvancedPanel.colModbusRegisterAddress.Index, RowIndex).Value = Convert_DecimalToHexString(RegisterAddress, 16)
                End If
                .Item(winAdvancedPanel.colModbusRegisterCount.Index, RowIndex).Value = RegisterCount
                Dim TmpCell2 As DataGridViewComboBoxCell = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusDataType.Index, RowIndex)
                ' The data type is likewise stored as text. The packer converts it back through
                ' winModbusAdd.get_data_type.
                TmpCell2.Value = DataGridView_DataTypeToListText(DataType)
                .Item(winAdvancedPanel.colModbusDescription.Index, RowIndex).Value = NameLabel
                ' Only rows with a real response type are counted. Ignore rows take part in
                ' polling but add no parameter.
                If (DataType <> MODBUS_RESPONSE_DATATYPE.RESPONSE_IGNORE) Then _ParameterCount += 1

            Catch ex As Exception
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Appends a new row at the end and fills it exactly as ModbusGrid_AddRow_ByIndex does. The two
    ''' cell-filling sequences must be kept identical. Exceptions are swallowed, so a failure after
    ''' Rows.Add leaves a partly filled row.
    ''' </summary>
    Public Sub ModbusGrid_AddRow( _
            ByVal Baud As UInt32, _
            ByVal Parity As MODBUS_PARITY_DATATYPE, _
            ByVal SensorAddress As UInt32, _
            ByVal FunctionCode As UInt32, _
            ByVal RegisterAddress As UInt32, _
            ByVal RegisterCount As UInt32, _
            ByVal DataType As UInt32, _
            Optional ByVal NameLabel As String = "")

        Dim RowIndex As Integer
        With winAdvancedPanel.dataGridView_Modbus
            Try
                .Rows.Add()
                ' After Rows.Add the new row is the last one. The index is taken from the count
                ' rather than from the return value of Rows.Add.
                RowIndex = .Rows.Count - 1
                .Item(winAdvancedPanel.colModbusBaud.Index, RowIndex).Value = CStr(Baud)
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_NONE) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "N"
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_EVEN) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "E"
                If (Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_ODD) Then .Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value = "O"
                .Item(winAdvancedPanel.colModbusSensorAddress.Index, RowIndex).Value = Convert_DecimalToHexString(SensorAddress, 8)
                Dim TmpCell As DataGridViewComboBoxCell = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusFunctionCode.Index, RowIndex)
                TmpCell.Value = DataGridView_FunctionCodeToListText(FunctionCode)
                If (FunctionCode = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                    'For Custom Time Delay, Display time in ms
                    .Item(winAdvancedPanel.colModbusRegisterAddress.Index, RowIndex).Value = CStr(RegisterAddress)
                Else
                    .Item(winAdvancedPanel.colModbusRegisterAddress.Index, RowIndex).Value = Convert_DecimalToHexString(RegisterAddress, 16)
                End If

                .Item(winAdvancedPanel.colModbusRegisterCount.Index, RowIndex).Value = RegisterCount
                Dim TmpCell2 As DataGridViewComboBoxCell = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusDataType.Index, RowIndex)
                TmpCell2.Value = DataGridView_DataTypeToListText(DataType)
                .Item(winAdvancedPanel.colModbusDescription.Index, RowIndex).Value = NameLabel
                If (DataType <> MODBUS_RESPONSE_DATATYPE.RESPONSE_IGNORE) Then _ParameterCount += 1
            Catch ex As Exception
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Maps a numeric function code to the text shown in the grid's combo column. An unknown code
    ''' becomes hex text padded to two digits, for example 5 gives "0x05". get_function_code does
    ''' not recognise that fallback text and turns it into 0.
    ''' </summary>
    Public Function get_function_code_description(ByVal FunctionCode As UInt32) As String
        Dim Description As String = ""
        Select Case FunctionCode
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_COILS
                Description = "Read Coils"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_DISCRETE_INTPUTS
                Description = "Read Descrete Inputs"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_MULTIPLE_HOLDING_REGISTERS
                Description = "Read Holding Registers"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_INPUT_REGISTER
                Description = "Read Input Register"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER
                Description = "Write Holding Register"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_MULTIPLE_HOLDING_REGISTERS
                Description = "Write Holding Registers"
            Case MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY
                Description = "Time Delay"
            Case Else
                Description = "0x" & Hex(FunctionCode).PadLeft(2, "0"c)
        End Select
        Return Description
    End Function
    ''' <summary>
    ''' Reverse of get_function_code_description, using exact, case-sensitive string matches. Any
    ''' other text returns 0, which the packer treats as a missing function code.
    ''' </summary>
    Private Function get_function_code(ByVal str As String) As Byte
        get_function_code = 0
        If (str = "Read Coils") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_COILS
        ElseIf (str = "Read Descrete Inputs") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_DISCRETE_INTPUTS
        ElseIf (str = "Read Holding Registers") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_MULTIPLE_HOLDING_REGISTERS
        ElseIf (str = "Read Input Register") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_READ_INPUT_REGISTER
        ElseIf (str = "Write Holding Register") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER
        ElseIf (str = "Write Holding Registers") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_MULTIPLE_HOLDING_REGISTERS
        ElseIf (str = "Time Delay") Then
            get_function_code = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY
        End If
    End Function
    ''' <summary>
    ''' Maps a response data type to the grid's combo text, with the same two-digit hex fallback as
    ''' the function codes. The packer relies on winModbusAdd.get_data_type to reverse these
    ''' strings.
    ''' </summary>
    Public Function get_data_type_text(ByVal DataType As UInt32) As String
        Dim Description As String = ""
        Select Case DataType
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_IGNORE
                Description = "Ignore"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_INT16
                Description = "INT16"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT16
                Description = "UINT16"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_INT32
                Description = "INT32"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT32
                Description = "UINT32"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_FLOAT
                Description = "FLOAT"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_FLOAT_REVERSED
                Description = "FLOAT REVERSED"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_STRING
                Description = "STRING"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_STRING_REVERSED
                Description = "STRING REVERSED"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_DECIMAL_SEPERATE
                Description = "DECIMAL SEPERATE"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT16_DIV10
                Description = "UINT16 DIV10"
            Case MODBUS_RESPONSE_DATATYPE.RESPONSE_UINT32_DIV10
                Description = "UINT32 DIV10"
            Case Else
                Description = "0x" & Hex(DataType).PadLeft(2, "0"c)
        End Select
        Return Description
    End Function

    ''' <summary>
    ''' Returns the counter kept by the add routines and the clear routine. It is -1 if the grid has
    ''' never been cleared.
    ''' </summary>
    Public Function Modbus_GetParameterCount() As Integer
        Return _ParameterCount
    End Function
    ''' <summary>
    ''' Packs one grid row into a command byte array, or returns an empty array when the row index
    ''' does not fit or a field fails to parse. FieldsWritten counts the fields written. It needs
    ''' eight successes: one each for the bus mode, row index, function code, baud or delay,
    ''' sensor address, register address, register count and data type. Reading .Value.ToString on
    ''' an empty cell throws here, so callers should run DataGridView_Modbus_Validate first.
    ''' </summary>
    Public Function ConvertModbusDataViewRowToInstruction(ByVal RowIndex As Integer) As Byte()
        Dim FieldsWritten As Integer = 0
        Console.WriteLine("Add Modbus Table Config...")
        ' Starting bytes that each field below overwrites in place. Bytes 0 and 1 are never
        ' written, so they always go out as given here, and byte 13 stays as given unless the
        ' firmware branch writes parity.
        Dim payload() As Byte = {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_BUS_CONFIG, 0, 0, &H25, &H80, 0, 3, 0, 2, 0, 2, 5, 0}
        Dim BaudStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusBaud.Index, RowIndex).Value.ToString
        Dim SensorAddressStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusSensorAddress.Index, RowIndex).Value.ToString
        Dim FunctionCodeStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusFunctionCode.Index, RowIndex).Value.ToString
        Dim RegisterAddressStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusRegisterAddress.Index, RowIndex).Value.ToString
        Dim RegisterCountStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusRegisterCount.Index, RowIndex).Value.ToString
        Dim DataTypeStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusDataType.Index, RowIndex).Value.ToString
        Dim ParityStr As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusParity.Index, RowIndex).Value.ToString
        Dim CustomDelayStr As String = ""   'Dont have custom delay currently
        Dim NameLabel As String = winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusDescription.Index, RowIndex).Value

        ' Byte 2 carries the bus mode and byte 3 the row index, so only rows 0 to 255 can be
        ' encoded.
        If (RowIndex > 255) Then
            Return {}
        Else
            payload(2) = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS
            FieldsWritten += 1
            payload(3) = CByte(RowIndex)
            FieldsWritten += 1

            Dim FunctionCode As Byte = get_function_code(FunctionCodeStr)
            ' A code of 0 means the text was not recognised. The byte is then left at its default
            ' and FieldsWritten falls short, so the row returns empty.
            If FunctionCode > 0 Then
                payload(7) = FunctionCode
                FieldsWritten += 1
            End If

            ' Time-delay rows send zero baud, since the validator also skips the baud check for
            ' them.
            If (FunctionCode = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                payload(4) = &H0
                payload(5) = &H0
                FieldsWritten += 1
            Else
                Dim Baud As Integer = convert_number(BaudStr)
                ' Baud is packed high byte first into bytes 4 and 5. For example, 9600 is 0x2580,
                ' giving 0x25 then 0x80. A baud rejected by IS_VALID_MODBUS_BAUD leaves the count
                ' short, so the row returns empty.
                If IS_VALID_MODBUS_BAUD(CUInt(Baud)) Then
                    payload(4) = CByte(Baud >> 8)
                    payload(5) = CByte(Baud And &HFF)
                    FieldsWritten += 1
                End If
            End If

            Dim SensorAddress As Integer = convert_number(SensorAddressStr)
            ' convert_number signals a parse failure with a negative result (the validator tests
            ' for -1). Only the low byte of the sensor address is sent, in byte 6.
            If SensorAddress >= 0 Then
                payload(6) = CByte(SensorAddress And &HFF)
                FieldsWritten += 1
            End If

            Dim RegisterAddress As Integer = convert_number(RegisterAddressStr)
            If RegisterAddress >= 0 Then
                ' The register address goes high byte first into bytes 8 and 9. For example,
                ' 0x0100 gives 0x01 then 0x00. For time-delay rows this is the delay value in ms
                ' from the grid.
                payload(8) = CByte(RegisterAddress >> 8)
                payload(9) = CByte(RegisterAddress And &HFF)
                FieldsWritten += 1
            End If

            ' Time-delay rows send a zero register count in bytes 10 and 11. Other rows send the
            ' grid count high byte first.
            If (FunctionCode = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                payload(10) = &H0
                payload(11) = &H0
                FieldsWritten += 1
            Else
                Dim RegisterCount As Integer = convert_number(RegisterCountStr)
                If RegisterCount >= 0 Then
                    payload(10) = CByte(RegisterCount >> 8)
                    payload(11) = CByte(RegisterCount And &HFF)
                    FieldsWritten += 1
                End If
            End If


            ' The data type is always counted, with no check. This makes it the eighth success
            ' when every other field parsed.
            Dim DataType As Byte = winModbusAdd.get_data_type(DataTypeStr)
            payload(12) = DataType
            FieldsWritten += 1

            ' For a single-register write, bytes 10 and 11 are replaced with the value parsed from
            ' CustomDelayStr, overwriting the register count written above. FieldsWritten is not
            ' changed here.
            If (FunctionCode = MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER) Then
                Dim Data As Integer = convert_number(CustomDelayStr)
                ' With no value (-1) the bytes keep the grid count, where a row read back from the
                ' unit shows the value it writes.
                If Data >= 0 Then
                    payload(10) = CByte(Data >> 8)
                    payload(11) = CByte(Data And &HFF)
                End If
            End If

            ' Parity and the label are appended only when the version text read from the panel is
            ' at or above the threshold. Older firmware receives the fixed 14-byte array.
            If VersionAsInteger(winAdvancedPanel.txtSoftwareVersion.Text) >= VersionAsInteger("1.4.1") Then
                Dim Parity As MODBUS_PARITY_DATATYPE = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_NONE
                If (ParityStr.StartsWith("E")) Then
                    Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_EVEN
                ElseIf (ParityStr.StartsWith("O")) Then
                    Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_ODD
                End If
                ' Grows the array to 15 + label length bytes, keeping bytes 0 to 13. For example,
                ' the label "Temp" gives 19 bytes: byte 13 is parity, byte 14 is 4, and bytes 15
                ' to 18 are the character codes.
                ReDim Preserve payload(0 To 14 + Len(NameLabel))
                ' The parity byte is the enum value: 0 none, 1 even, 2 odd.
                payload(13) = CByte(Parity)
                payload(14) = CByte(Len(NameLabel))
                For CharIndex As Integer = 0 To Len(NameLabel) - 1
                    ' A character that does not fit in one byte goes as "?".
                    Dim CharCode As Integer = Asc(NameLabel.Substring(CharIndex, 1))
                    payload(15 + CharIndex) = CByte(If(CharCode >= 0 And CharCode <= 255, CharCode, Asc("?")))
                Next
            End If

            'If all parameters are present, return the byte array
            If (FieldsWritten = 8) Then
                Console.WriteLine(payload)
                Return payload
            Else
                Return {}
            End If
        End If


    End Function
    ''' <summary>
    ''' Validates the data in the Modbus table for special characters, text in numeric fields and other errors
    ''' </summary>
    ''' <param name="ErrorText"></param>
    ''' <returns>True - Table contains no Errors
    ''' False - Table contains and error</returns>
    ''' <remarks></remarks>
    Public Function DataGridView_Modbus_Validate(Optional ByRef ErrorText As String = "") As Boolean
        ' Checks every row in column order and stops at the first failure. The message is left in
        ' ErrorText, and the result is decided by whether ErrorText is non-empty, so callers must
        ' pass an empty or omitted ErrorText. An empty grid returns False without setting any
        ' message.
        With winAdvancedPanel
            ' Any exception, for example from calling ToString on an empty function-code cell, is
            ' reported as one generic message.
            Try
                Dim RowIndex As Integer = 0
                If .dataGridView_Modbus.Rows.Count = 0 Then
                    Return False
                End If
                For RowIndex = 0 To .dataGridView_Modbus.Rows.Count - 1
                    ' The function code is read first because it decides whether the baud and
                    ' register-count rules apply to this row.
                    Dim FunctionCode As Byte = get_function_code(winAdvancedPanel.dataGridView_Modbus.Item(winAdvancedPanel.colModbusFunctionCode.Index, RowIndex).Value.ToString)
                    If (.dataGridView_Modbus.Item(.colModbusSensorAddress.Index, RowIndex).Value Is Nothing) Then
                        ErrorText = "Sensor Address is not set"
                        Exit For
                    End If

                    If (.dataGridView_Modbus.Item(.colModbusSensorAddress.Index, RowIndex).Value.ToString = "") Then
                        ErrorText = "Sensor Address is not set"
                        Exit For

                    End If
                    ' Only parseability is checked here. A sensor address above 255 still passes,
                    ' and the packer then sends only its low byte.
                    If (convert_number(.dataGridView_Modbus.Item(.colModbusSensorAddress.Index, RowIndex).Value.ToString) = -1) Then
                        ErrorText = "Sensor Address must be decimal or hexadecimal (0x)"
                        Exit For
                    End If

                    If (.dataGridView_Modbus.Item(.colModbusBaud.Index, RowIndex).Value Is Nothing) Then
                        ErrorText = "Invalid baud"
                        Exit For

                    End If

                    If (.dataGridView_Modbus.Item(.colModbusBaud.Index, RowIndex).Value.ToString = "") Then
                        ErrorText = "Invalid Baud"
                        Exit For
                    End If

                    ' Baud must be an integer for every row, including time-delay rows, even
                    ' though their baud value is not range-checked.
                    If (isInteger(.dataGridView_Modbus.Item(.colModbusBaud.Index, RowIndex).Value.ToString) = False) Then
                        ErrorText = "Invalid Baud"
                        Exit For
                    End If
                    Dim Baud As UInt32 = CUInt(.dataGridView_Modbus.Item(.colModbusBaud.Index, RowIndex).Value)
                    ' Time-delay rows skip the baud check. The packer sends zero baud for them
                    ' anyway.
                    If (FunctionCode <> MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                        If (IS_VALID_MODBUS_BAUD(Baud) = False) Then
                            ErrorText = "Invalid Baud"
                            Exit For
                        End If
                    End If

                    If (.dataGridView_Modbus.Item(.colModbusRegisterAddress.Index, RowIndex).Value Is Nothing) Then
                        ErrorText = "Register Address is not set"
                        Exit For
                    End If
                    If (.dataGridView_Modbus.Item(.colModbusRegisterAddress.Index, RowIndex).Value.ToString = "") Then
                        ErrorText = "Register Address is not set"
                        Exit For
                    End If
                    ' For time-delay rows this column holds the delay in ms, which convert_number
                    ' parses in the same way.
                    If (convert_number(.dataGridView_Modbus.Item(.colModbusRegisterAddress.Index, RowIndex).Value.ToString) = -1) Then
                        ErrorText = "Register Address must be decimal or hexadecimal (0x)"
                        Exit For
                    End If

                    If (.dataGridView_Modbus.Item(.colModbusRegisterCount.Index, RowIndex).Value Is Nothing) Then
                        ErrorText = "Register Count is not set"
                        Exit For
                    End If
                    If (.dataGridView_Modbus.Item(.colModbusRegisterCount.Index, RowIndex).Value.ToString = "") Then
                        ErrorText = "Register Count is not set"
                        Exit For
                    End If

                    If (isInteger(.dataGridView_Modbus.Item(.colModbusRegisterCount.Index, RowIndex).Value.ToString) = False) Then
                        ErrorText = "Register Count must be an integer"
                        Exit For
                    End If
                    Dim RegisterCount As Integer = CUInt(.dataGridView_Modbus.Item(.colModbusRegisterCount.Index, RowIndex).Value.ToString)
                    ' Outside time-delay rows the count is limited to 1, 2 or 4 registers. A
                    ' time-delay row accepts any integer count, and the packer replaces it with
                    ' zero.
                    If (FunctionCode <> MODBUS_FUNCTION_CODES.MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY) Then
                        If Not (RegisterCount = 1 Or RegisterCount = 2 Or RegisterCount = 4) Then
                            ErrorText = "Register Count must be 1, 2 or 4"
                            Exit For
                        End If
                    End If
                    ' Parity is only checked for presence. The packer treats any text not starting
                    ' with E or O as no parity.
                    If (.dataGridView_Modbus.Item(.colModbusParity.Index, RowIndex).Value Is Nothing) Then
                        ErrorText = "Invalid Parity"
                        Exit For
                    End If
                    If (.dataGridView_Modbus.Item(.colModbusParity.Index, RowIndex).Value.ToString = "") Then
                        ErrorText = "Invalid Parity"
                        Exit For
                    End If

                Next
                ' After a clean pass ErrorText is still empty and True is returned. After an Exit
                ' For it holds the first failure.
                If (Len(ErrorText) > 0) Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception
                ErrorText = "An error occured trying to validate the table"
                Return False
            End Try
        End With
    End Function
    ''' <summary>
    ''' Numeric Modbus function codes, compared against the UInt32 and Byte values used above.
    ''' </summary>
    Public Enum MODBUS_FUNCTION_CODES
        MODBUS_FUNCTION_CODE_READ_COILS = 1
        MODBUS_FUNCTION_CODE_READ_DISCRETE_INTPUTS = 2
        MODBUS_FUNCTION_CODE_READ_MULTIPLE_HOLDING_REGISTERS = 3
        MODBUS_FUNCTION_CODE_READ_INPUT_REGISTER = 4
        MODBUS_FUNCTION_CODE_WRITE_SINGLE_HOLDING_REGISTER = 6
        MODBUS_FUNCTION_CODE_WRITE_MULTIPLE_HOLDING_REGISTERS = 16
        MODBUS_FUNCTION_CODE_CUSTOM_TIME_DELAY = 254
    End Enum
    ''' <summary>
    ''' Parity values are sent unchanged as payload byte 13 and shown in the grid as N, E or O.
    ''' </summary>
    Public Enum MODBUS_PARITY_DATATYPE
        MODBUS_PARITY_NONE = 0
        MODBUS_PARITY_EVEN = 1
        MODBUS_PARITY_ODD = 2
    End Enum
    ''' <summary>
    ''' Data types of Modbus responses
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum MODBUS_RESPONSE_DATATYPE
        ''' <summary>
        ''' Ignore is the one type the add routines leave out of the parameter count.
        ''' </summary>
        RESPONSE_IGNORE = 0
        RESPONSE_INT16 = 1
        RESPONSE_UINT16 = 2
        RESPONSE_INT32 = 3
        RESPONSE_UINT32 = 4
        RESPONSE_FLOAT = 5
        RESPONSE_FLOAT_REVERSED = 6
        RESPONSE_STRING = 7
        RESPONSE_STRING_REVERSED = 8
        RESPONSE_DECIMAL_SEPERATE = 9
        RESPONSE_UINT16_DIV10 = 10
        RESPONSE_UINT32_DIV10 = 11
    End Enum
End Module
End Namespace
