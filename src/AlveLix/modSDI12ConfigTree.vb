Namespace AlveLix
Module modSDI12ConfigTree

    ''' <summary>
    ''' Running total of parameters from rows added through the two AddRow helpers. Only
    ''' SDI12Grid_Clear resets it, and edits made directly in the grid do not change it, so it can
    ''' differ from what SDI12_CountParameters recomputes from the cells.
    ''' </summary>
    Private _ParameterCount As Integer = 0

    ''' <summary>
    ''' Empties the grid and resets the running parameter total together, so the total matches the
    ''' rows added after this call.
    ''' </summary>
    Public Sub SDI12Grid_Clear()
        winAdvancedPanel.dataGridView_SDI12.Rows.Clear()
        _ParameterCount = 0
    End Sub

    ''' <summary>
    ''' Pads the grid with empty rows until it holds Quantity rows. It never removes rows, so a grid
    ''' that is already longer is left as it is.
    ''' </summary>
    Public Sub SDI12Grid_AddRows(Quantity As Integer)
        With winAdvancedPanel.dataGridView_SDI12
            Dim nRows As Integer = .Rows.Count
            If nRows <= Quantity Then
                For i As Integer = 1 To Quantity - nRows
                    .Rows.Add()
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes one sensor row at a zero-based Index and grows the grid first if needed. Any
    ''' exception inside the Try is swallowed, so a row may be left partly filled and the parameter
    ''' total unchanged.
    ''' </summary>
    Public Sub SDI12Grid_AddRow_ByIndex(Index As UInteger, Baud As UInteger, SensorAddress As String, Command As String, DataMask As Byte, Optional NameLabel As String = "")
        Dim i As Integer = CInt(Index)
        With winAdvancedPanel.dataGridView_SDI12
            Dim nRows As Integer = .Rows.Count
            ' The loop adds Index - nRows + 1 rows so that row Index exists. For example, with 2
            ' rows and Index 4, j runs 0..2, which adds 3 rows and gives 5 rows, the last at index
            ' 4.
            If nRows <= Index Then
                For j As Integer = 0 To CInt(Index - nRows)
                    .Rows.Add()
                Next
            End If

            Try
                .Item(winAdvancedPanel.colSDI12Baud.Index, i).Value = CStr(Baud)
                .Item(winAdvancedPanel.colSDI12SensorAddress.Index, i).Value = SensorAddress
                .Item(winAdvancedPanel.colSDI12Command.Index, i).Value = Command
                .Item(winAdvancedPanel.colSDI12Description.Index, i).Value = NameLabel
                ' Only "D" rows get a formatted mask. Other commands show "NA" when the mask is
                ' zero; with a non-zero mask the cell keeps whatever it held.
                If Command.StartsWith("D") Then
                    .Item(winAdvancedPanel.colSDI12DataMask.Index, i).Value = Convert_DecimalToHexString(DataMask, 8)
                Else
                    If DataMask = 0 Then
                        .Item(winAdvancedPanel.colSDI12DataMask.Index, i).Value = "NA"
                    End If
                End If

                'Maintain running total of how many parameters
                Dim nParameters As Integer = 0
                ' Bits are counted for every command except "I" and those starting with "M". A
                ' Command of Nothing throws here, and the Catch then skips the total update.
                If (Command <> "I") And (Not Command.StartsWith("M")) Then
                    nParameters = bit_count(DataMask)   'Parameters counted only for "D" commands
                    Console.WriteLine("Parameter Mask: 0x" & Hex(DataMask).PadLeft(2, "0"c) & " [" & nParameters & " parameters]")
                End If
                _ParameterCount = _ParameterCount + nParameters
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same as SDI12Grid_AddRow_ByIndex, but it always appends a new row and fills the last index
    ''' (Rows.Count - 1).
    ''' </summary>
    Public Sub SDI12Grid_AddRow(Baud As UInteger, SensorAddress As String, Command As String, DataMask As Byte, Optional NameLabel As String = "")
        With winAdvancedPanel.dataGridView_SDI12
            .Rows.Add()
            Dim RowIndex As Integer = .Rows.Count - 1
            Try
                .Item(winAdvancedPanel.colSDI12Baud.Index, RowIndex).Value = CStr(Baud)
                .Item(winAdvancedPanel.colSDI12SensorAddress.Index, RowIndex).Value = SensorAddress
                .Item(winAdvancedPanel.colSDI12Command.Index, RowIndex).Value = Command
                .Item(winAdvancedPanel.colSDI12Description.Index, RowIndex).Value = NameLabel
                If Command.StartsWith("D") Then
                    .Item(winAdvancedPanel.colSDI12DataMask.Index, RowIndex).Value = Convert_DecimalToHexString(DataMask, 8)
                Else
                    If DataMask = 0 Then
                        .Item(winAdvancedPanel.colSDI12DataMask.Index, RowIndex).Value = "NA"
                    End If
                End If

                'Maintain running total of how many parameters
                Dim nParameters As Integer = 0
                If (Command <> "I") And (Not Command.StartsWith("M")) Then
                    nParameters = bit_count(DataMask)   'Parameters counted only for "D" commands
                    Console.WriteLine("Parameter Mask: 0x" & Hex(DataMask).PadLeft(2, "0"c) & " [" & nParameters & " parameters]")
                End If
                _ParameterCount = _ParameterCount + nParameters

            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Maps a command to a readable type: "I", a leading "M" or a leading "D". Any other command
    ''' returns an empty string.
    ''' </summary>
    Private Function get_command_type(ByVal Command As String) As String
        Dim sResults As String = ""
        If Command = "I" Then
            sResults = "Identify"
        Else
            If Command.StartsWith("M") Then
                sResults = "Start Measurement"
            Else
                If Command.StartsWith("D") Then
                    sResults = "Send Data"
                End If
            End If
        End If
        Return sResults
    End Function

    ''' <summary>
    ''' Counts the set bits in the low 8 bits only; higher bits of data are ignored. For example,
    ''' 0x0B (binary 1011) gives 3.
    ''' </summary>
    Private Function bit_count(ByVal data As UInteger) As Integer
        Dim vBitCount As Integer = 0
        Dim vMask As Integer = 1

        For i As Integer = 0 To 7
            If (vMask And data) > 0 Then
                vBitCount = vBitCount + 1
            End If
            vMask = vMask << 1
        Next i

        Return vBitCount
    End Function

    ''' <summary>
    ''' Returns the running total kept by the AddRow helpers, not a fresh count of the grid.
    ''' </summary>
    Public Function SDI12_GetParameterCount() As Integer
        Return _ParameterCount
    End Function

    ''' <summary>
    ''' Recomputes the parameter total from the current grid cells. Only rows whose command starts
    ''' with "D" and whose mask cell is non-empty contribute the bit count of their mask.
    ''' </summary>
    Public Function SDI12_CountParameters() As Integer
        Dim sCommand As String
        Dim sDataMask As String

        Dim ParameterCount As Integer = 0

        With winAdvancedPanel
            For i As Integer = 0 To .dataGridView_SDI12.Rows.Count - 1
                sCommand = ""
                sDataMask = ""

                If .dataGridView_SDI12.Item(.colSDI12Command.Index, i).Value IsNot Nothing Then
                    sCommand = CType(.dataGridView_SDI12.Item(.colSDI12Command.Index, i).Value, String)
                End If
                ' sCommand is reset to "" for each row, so an empty command cell falls through
                ' here without a null error.
                If sCommand.StartsWith("D") Then
                    If .dataGridView_SDI12.Item(.colSDI12DataMask.Index, i).Value IsNot Nothing Then
                        sDataMask = CType(.dataGridView_SDI12.Item(.colSDI12DataMask.Index, i).Value, String)
                    End If
                    If Len(sDataMask) > 0 Then
                        ' Only the first token of the mask text is used, and text that is not
                        ' recognised as a number counts as zero parameters.
                        Dim dm As Integer = ConvertDataMaskToInteger(sDataMask)
                        ParameterCount = ParameterCount + bit_count(CUInt(dm))
                    End If
                End If
            Next i
        End With

        Return ParameterCount
    End Function

    ''' <summary>
    ''' Checks rows in order and stops at the first bad one, leaving its message in ErrorText. The
    ''' result comes from ErrorText's length, so callers must pass it in empty. An empty grid
    ''' returns False without setting any text.
    ''' </summary>
    Public Function DataGridView_SDI12_Validate(Optional ByRef ErrorText As String = "") As Boolean
        With winAdvancedPanel
            If .dataGridView_SDI12.Rows.Count = 0 Then
                Return False
            Else
                ' Per row, the checks run as a chain: baud present, numeric and accepted by
                ' IS_VALID_SDI12_BAUD, then command present, then a mask only for "D" commands.
                ' Each step runs only if the earlier ones passed.
                For i As Integer = 0 To .dataGridView_SDI12.Rows.Count - 1
                    If .dataGridView_SDI12.Item(.colSDI12Baud.Index, i).Value Is Nothing Then
                        ErrorText = "Invalid baud"
                        Exit For
                    Else
                        If .dataGridView_SDI12.Item(.colSDI12Baud.Index, i).Value.ToString = "" Then
                            ErrorText = "Invalid Baud"
                            Exit For
                        Else
                            If Not isInteger(.dataGridView_SDI12.Item(.colSDI12Baud.Index, i).Value.ToString) Then
                                ErrorText = "Invalid Baud"
                                Exit For
                            Else
                                If Not IS_VALID_SDI12_BAUD(CUInt(.dataGridView_SDI12.Item(.colSDI12Baud.Index, i).Value)) Then
                                    ErrorText = "Invalid Baud"
                                    Exit For
                                Else
                                    If .dataGridView_SDI12.Item(.colSDI12Command.Index, i).Value Is Nothing Then
                                        ErrorText = "Command is not set"
                                        Exit For
                                    Else
                                        If .dataGridView_SDI12.Item(.colSDI12Command.Index, i).Value = "" Then
                                            ErrorText = "Command is not set"
                                            Exit For
                                        Else
                                            If .dataGridView_SDI12.Item(.colSDI12Command.Index, i).Value.ToString.StartsWith("D") Then
                                                If .dataGridView_SDI12.Item(.colSDI12DataMask.Index, i).Value Is Nothing Then
                                                    ErrorText = "Data Mask is not set"
                                                    Exit For
                                                Else
                                                    If .dataGridView_SDI12.Item(.colSDI12DataMask.Index, i).Value.ToString = "" Then
                                                        ErrorText = "Data Mask is not set"
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next i

                If Len(ErrorText) > 0 Then
                    Return False
                Else
                    Return True
                End If

            End If
        End With
    End Function

    ''' <summary>
    ''' Builds one logger instruction from a grid row. Mode goes at byte 2, the row index at 3, baud
    ''' high and low at 4 and 5, and the address character at 6. Byte 7 holds the command length,
    ''' followed by the command characters, then one mask byte and, for newer firmware, a
    ''' length-prefixed label.
    ''' </summary>
    Public Function ConvertSDI12DataViewRowToInstruction(RowIndex As Integer) As Byte()
        'Convert information in grid row to data suitable for transmitting to Dr Alfalfa over serial port

        Dim Instruction() As Byte = {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_BUS_CONFIG, 1, 0, 4, 176, &H30, 5, &H30, &H31, &H32, &H33, &H34, &H35, 3}
        ' Counts how many of the six required fields (mode, index, baud, address, command, mask)
        ' were written. It is checked before returning.
        Dim nFieldsWritten As Integer = 0

        Dim idx As Integer 'Running character counter

        Console.WriteLine("Add SDI12 Table Config...")

        ' The row index must fit the single byte written at position 3.
        If RowIndex > 255 Then
            Return {}
        End If

        Dim sBaud As String
        Dim sSensorAddress As String
        Dim sCommand As String
        Dim sDataMask As String
        Dim sNameLabel As String

        Try
            ' The sensor address is read without a null check, so an address cell with no value
            ' throws and returns an empty array through the Catch (an empty text is refused below).
            ' The label uses CStr, which turns a missing value into "".
            sBaud = winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.colSDI12Baud.Index, RowIndex).Value?.ToString
            sSensorAddress = winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.colSDI12SensorAddress.Index, RowIndex).Value.ToString
            sCommand = winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.colSDI12Command.Index, RowIndex).Value?.ToString
            sDataMask = winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.colSDI12DataMask.Index, RowIndex).Value?.ToString
            sNameLabel = CStr(winAdvancedPanel.dataGridView_SDI12.Item(winAdvancedPanel.colSDI12Description.Index, RowIndex)?.Value)
        Catch ex As Exception
            Return {}
        End Try

        Instruction(2) = LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12 'Mode
        nFieldsWritten = nFieldsWritten + 1
        Instruction(3) = CByte(RowIndex) 'Index
        nFieldsWritten = nFieldsWritten + 1

        'Baud
        Dim vBaud As Integer = convert_number(sBaud)
        ' The baud is split into big-endian bytes. For example, 9600 gives 9600 >> 8 = 37 and 9600
        ' And 255 = 128. An invalid baud leaves the template bytes and the field count short.
        If IS_VALID_SDI12_BAUD(CUInt(vBaud)) Then
            Instruction(4) = CByte((vBaud >> 8)) : Instruction(5) = CByte((vBaud And 255)) : nFieldsWritten = nFieldsWritten + 1
        End If

        'Sensor Address
        ' An empty address gives -1, which leaves the field count short.
        Dim vSensorAddress As Integer = If(Len(sSensorAddress) > 0, Asc(sSensorAddress), -1)
        If vSensorAddress >= 0 Then Instruction(6) = CByte(vSensorAddress) : nFieldsWritten = nFieldsWritten + 1

        'Command string
        Dim vCommands As String = sCommand
        Dim nLen As Integer = Len(vCommands)
        idx = 7
        ' Commands longer than 5 characters are not written, so the count stays short and the
        ' instruction is rejected. Up to 5 characters fit before the mask byte in the 15-byte
        ' template.
        If nLen <= 5 Then 'Maximum of 5 characters in command string
            Instruction(7) = CByte(nLen)

            For i As Integer = 0 To nLen - 1
                idx = idx + 1
                Instruction(idx) = CByte(Asc(vCommands.Substring(i, 1)))
            Next i
            ' After the loop, idx points one past the last command character, where the mask byte
            ' goes. For example, "M1" fills bytes 8 and 9, so the mask lands at 10.
            idx = idx + 1 : nFieldsWritten = nFieldsWritten + 1
            Console.WriteLine("Command: '" & vCommands & "' (" & nLen & ")")
        End If

        'Data Mask
        Dim vDataMask As Integer = ConvertDataMaskToInteger(sDataMask)
        ' Only the low 8 bits of the mask are sent.
        If vDataMask >= 0 Then
            Instruction(idx) = CByte((vDataMask And 255)) : nFieldsWritten = nFieldsWritten + 1
        End If

        ' The label is appended only when the version text in txtSoftwareVersion is at least
        ' "1.4.1". The array grows to hold a length byte at idx plus one byte per label character.
        If VersionAsInteger(winAdvancedPanel.txtSoftwareVersion.Text) >= VersionAsInteger("1.4.1") Then
            idx = idx + 1 'Name Label
            ReDim Preserve Instruction(idx + Len(sNameLabel))
            Instruction(idx) = CByte(Len(sNameLabel))
            For i As Integer = 0 To Len(sNameLabel) - 1
                ' A character that does not fit in one byte goes as "?".
                Dim vCode As Integer = Asc(sNameLabel.Substring(i, 1))
                Instruction(idx + i + 1) = CByte(If(vCode >= 0 And vCode <= 255, vCode, Asc("?")))
            Next i
        End If

        ' Any missing field gives an empty array, so callers can treat an empty result as "do not
        ' send".
        If nFieldsWritten = 6 Then 'Sanity check: All 6 values are required before it is ok to send to Alfalfa
            Console.WriteLine(Instruction)
            Return Instruction
        Else
            Return {}
        End If

    End Function

    ''' <summary>
    ''' Turns mask text into an integer. Only the text before the first space is used, so "0x05
    ''' temp" reads as 0x05. Text that is neither 0x-prefixed nor an integer is treated as "0x00",
    ''' which gives zero.
    ''' </summary>
    Private Function ConvertDataMaskToInteger(s As String) As Integer
        'Data Mask can be an OR-list of the associated Parameter Bitmasks
        Dim S2() As String = Split(s, " ")
        Dim ss As String

        If UBound(S2) >= 0 Then
            ss = S2(0)
        Else
            ss = s
        End If

        If Not ss.StartsWith("0x") And Not ss.StartsWith("0X") And Not isInteger(ss) Then
            ss = "0x00"
        End If

        Return convert_number(ss)
    End Function


End Module
End Namespace
