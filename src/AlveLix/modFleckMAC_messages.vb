' Decodes reply payloads that remote units send over the MAC layer, and pushes the decoded values
' into the advanced panel, shared globals and the data-logger download routines. FLeckMac_Rx
' routes on byte 0 to one handler per command family. Each handler then routes again on byte 1, so
' every payload needs at least two bytes before a subtype body that starts at index 2. Most
' branches check UBound against an exact or minimum length before reading fields, and silently
' drop payloads that do not match. Shared state includes LastATResponse, GlobalUnitSearch,
' GlobalCodeEntry, GlobalConfigDestination and the awake counter.
Namespace AlveLix
Module modFleckMAC_messages

    ''' <summary>
    ''' Entry point for a received payload: uid names the sending unit and is passed only to the
    ''' notify and config handlers. Command bytes not listed fall through the Select and are dropped
    ''' without any response.
    ''' </summary>
    Public Sub FLeckMac_Rx(uid As String, payloadIn() As Byte)

        ' Byte 0 is read with no length check, so the caller must pass a non-empty array; an empty
        ' one raises IndexOutOfRangeException here.
        Select Case payloadIn(0)

            Case MAC_COMMAND.GENERAL_PURPOSE_RX_NOTIFY
                FleckMac_RxNotify(uid, payloadIn)

            Case MAC_COMMAND.CONFIG_SET_GET
                FleckMac_RxConfig(uid, payloadIn)

            Case MAC_COMMAND.I2C_MESSAGING
                FleckMac_RxI2C(payloadIn)

            Case MAC_COMMAND.DATA_LOGGING
                FleckMac_RxLogger(payloadIn)

        End Select

    End Sub

    ''' <summary>
    ''' Only the RM_ANNOUNCE subtype is acted on, and only when the payload reaches index 27, i.e.
    ''' at least 28 bytes; other notify subtypes are ignored.
    ''' </summary>
    Public Sub FleckMac_RxNotify(uid As String, payloadIn() As Byte)
        Dim dataString As String = ""

        If UBound(payloadIn) >= (2) Then
            For i As Integer = 2 To UBound(payloadIn)
                ' Builds a space-separated two-digit hex dump of bytes 2 onward, e.g. bytes 0A FF
                ' give "0A FF ".
                dataString &= Hex(payloadIn(i)).PadLeft(2, "0") & " "
            Next
        End If

        Select Case payloadIn(1)
            Case General_Purpose_Notify_Control.RM_ANNOUNCE
                If UBound(payloadIn) >= (27) Then
                    Received_RM_ANNOUNCE(uid, payloadIn)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Decodes an announce body into a dotted software version and a unit type description. The
    ''' unit type reaches other views through RefreshData; the version is shown only when the
    ''' advanced panel is open.
    ''' </summary>
    Public Sub Received_RM_ANNOUNCE(uid As String, PayloadIn() As Byte)
        If UBound(PayloadIn) >= (27) Then

            Dim temp_byte_array(-1) As Byte
            Dim temp_uint As UInt32 = 0
            ReDim temp_byte_array(3)
            Array.Copy(PayloadIn, 15, temp_byte_array, 0, UBound(temp_byte_array))
            Array.Reverse(temp_byte_array)
            temp_uint = CUInt(BitConverter.ToInt32(temp_byte_array, 0))

            Dim SoftwareVersion As String
            ' The three version bytes are joined as decimal numbers, highest byte first, e.g.
            ' bytes 19, 20, 21 holding 3, 2, 1 give "1.2.3".
            SoftwareVersion = PayloadIn(21) & "." & PayloadIn(20) & "." & PayloadIn(19)
            ' Unit type code is big-endian in reverse byte order, with byte 26 most significant:
            ' bytes 23..26 = 01 00 00 00 give 1.
            Dim UnitType As String = ValsaZo_Data_View.modGlobalRoutines.GetUnitTypeDescription((CUInt(PayloadIn(26)) << 24) Or (CUInt(PayloadIn(25)) << 16) Or (CUInt(PayloadIn(24)) << 8) Or (CUInt(PayloadIn(23))))

            ' The text box is only touched when the panel is loaded, but the RefreshData call
            ' below runs either way.
            If isFormLoaded(winAdvancedPanel) Then
                winAdvancedPanel.txtSoftwareVersion.Text = SoftwareVersion
            End If

            RefreshData(DATA_PARAMETER.UNIT_TYPE, uid, UnitType, -1)
        End If
    End Sub


    ''' <summary>
    ''' Handles config set/get replies keyed by the TLV type in byte 1, writing values straight into
    ''' winAdvancedPanel controls. Several branches demand an exact UBound, so a reply of the wrong
    ''' length for its type is ignored. CONFIG_RRI reads bytes 2..5 without a length check and
    ''' CONFIG_UNIT_NAME takes whatever bytes follow index 1.
    ''' </summary>
    Public Sub FleckMac_RxConfig(uid As String, payloadIn() As Byte)

        Dim dataString As String = ""

        ' Hex dump of the value bytes, which several branches copy into LastATResponse, e.g. bytes
        ' 01 0A give "01 0A ".
        If UBound(payloadIn) >= (2) Then
            For i As Integer = 2 To UBound(payloadIn)
                dataString &= Hex(payloadIn(i)).PadLeft(2, "0") & " "
            Next
        End If

        Select Case payloadIn(1)

            Case MacConfigTLVs.CONFIG_RRI

                Dim tempUInt As UInt32
                ' Big-endian 32-bit value, e.g. 00 00 0E 10 gives 3600. CInt throws
                ' OverflowException when the top bit is set (above 2147483647).
                tempUInt = (CUInt(payloadIn(2)) << 24) Or (CUInt(payloadIn(3)) << 16) Or (CUInt(payloadIn(4)) << 8) Or (CUInt(payloadIn(5)))
                ' dataString is overwritten with the decimal text here, so the formatted
                ' description and the raw number both come from the same string.
                dataString = CStr(CInt(tempUInt))
                winAdvancedPanel.txtRRI.Text = modGlobalRoutines.DescribeTime(dataString)
                winAdvancedPanel.txtRRI2.Text = dataString

            Case MacConfigTLVs.CONFIG_LISTEN_BEFORE_TALK

                ' The listen-before-talk reply must be exactly 7 bytes: a mode byte and a 4-byte
                ' counter. LastATResponse receives the hex dump of bytes 2..6.
                If UBound(payloadIn) = (6) Then
                    GetListenBeforeRadioOff(uid, payloadIn)
                    LastATResponse = dataString
                End If

            Case MacConfigTLVs.CONFIG_POWER_LEVEL

                If UBound(payloadIn) = 2 Then
                    ' One byte in mW: 25 gives "25mW" in the text box and "25 mW" in the combo,
                    ' with the combo text spaced differently.
                    winAdvancedPanel.txtPL.Text = CStr(payloadIn(2)) & "mW"
                    winAdvancedPanel.cmbPower.Text = CStr(payloadIn(2)) & " mW"
                End If


            Case MacConfigTLVs.CONFIG_LBT_POWER_SCALE

                If UBound(payloadIn) = 5 Then
                    ' Each of bytes 2..5 goes into its own text box in order, converted implicitly
                    ' from Byte to decimal text.
                    winAdvancedPanel.txtPOW1.Text = payloadIn(2)
                    winAdvancedPanel.txtPOW5.Text = payloadIn(3)
                    winAdvancedPanel.txtPOW25.Text = payloadIn(4)
                    winAdvancedPanel.txtPOW100.Text = payloadIn(5)
                End If


            Case MacConfigTLVs.CONFIG_FRACO

                If UBound(payloadIn) = 5 Then
                    Dim tempUInt As UInt32
                    ' Big-endian 32-bit value; as with RRI, CInt throws for values with the top
                    ' bit set.
                    tempUInt = (CUInt(payloadIn(2)) << 24) Or (CUInt(payloadIn(3)) << 16) Or (CUInt(payloadIn(4)) << 8) Or (CUInt(payloadIn(5)))
                    Dim dataInt As Integer = CInt(tempUInt)
                    winAdvancedPanel.txtFRACO.Text = CStr(dataInt)
                End If

            Case MacConfigTLVs.CONFIG_SEND_DATA_ON_SAMPLE

                If UBound(payloadIn) = 2 Then
                    ' The raw byte is used directly as the combo index, so a value beyond the item
                    ' count raises ArgumentOutOfRangeException.
                    winAdvancedPanel.cmbSendDataOptions.SelectedIndex = payloadIn(2)
                    LastATResponse = dataString
                End If

            Case MacConfigTLVs.CONFIG_XYZ

                If UBound(payloadIn) = 3 Then
                    ' A two-byte value is shown as its hex dump, e.g. "12 34 ".
                    winAdvancedPanel.txtXYZ.Text = dataString
                    LastATResponse = dataString
                End If

            Case MacConfigTLVs.CONFIG_TIME

                ' Time replies carry either 4 bytes of epoch seconds (UBound 5) or those plus a
                ' 4-byte time zone offset (UBound 9).
                If (UBound(payloadIn) = 5) Or (UBound(payloadIn) = 9) Then
                    GetTime(payloadIn)
                End If

            Case MacConfigTLVs.CONFIG_FREQUENCY

                If UBound(payloadIn) = 5 Then
                    ' Frequency in Hz, big-endian: 915000000 gives Format(915.0, "000.000"), which
                    ' is "915.000 MHz".
                    Dim tempUInt32 As UInt32 = (CUInt(payloadIn(2)) << 24) Or (CUInt(payloadIn(3)) << 16) Or (CUInt(payloadIn(4)) << 8) Or (CUInt(payloadIn(5)))
                    Dim dataInt As Integer = CInt(tempUInt32)
                    winAdvancedPanel.txtF.Text = Format(dataInt / 1000000, "000.000") & " MHz"
                    winAdvancedPanel.cmbFrequency.Text = Format(dataInt / 1000000, "000.000") & " MHz"

                    ' The raw Hz value is copied into txtRadioFrequency only while the remote
                    ' radio option is selected.
                    If winAdvancedPanel.radioRemote.Checked Then
                        winAdvancedPanel.txtRadioFrequency.Text = CStr(dataInt)
                    End If


                End If

            Case MacConfigTLVs.CONFIG_UNIT_NAME

                ' dataString is reset so the hex dump is replaced. Each byte from index 2 is
                ' rendered as hex, passed through Hex2Dec and then Chr, giving one character per
                ' byte.
                dataString = ""
                For i As Integer = 2 To UBound(payloadIn)
                    dataString &= Chr(Hex2Dec(Hex(payloadIn(i)).PadLeft(2, "0")))
                Next

                winAdvancedPanel.txtUnitName.Text = dataString
                winAdvancedPanel.txtUnitName2.Text = dataString
                LastATResponse = dataString

            Case MacConfigTLVs.CONFIG_RECEIVER_POWER_CYCLING

                If UBound(payloadIn) = 2 Then
                    ' Any non-zero byte counts as enabled.
                    If payloadIn(2) = 0 Then
                        winAdvancedPanel.chkReceiverPowerCycling.Checked = False
                    Else
                        winAdvancedPanel.chkReceiverPowerCycling.Checked = True
                    End If
                    LastATResponse = dataString
                End If

            Case MacConfigTLVs.CONFIG_RX_MODE

                If UBound(payloadIn) = 2 Then
                    ' Only CYCLING and LONG_CYCLE tick the power-cycling box; OFF, NORMAL and any
                    ' unknown mode clear it. This branch drives the same checkbox as
                    ' CONFIG_RECEIVER_POWER_CYCLING.
                    If payloadIn(2) = RXMODE_t.LONG_CYCLE Or payloadIn(2) = RXMODE_t.CYCLING Then
                        winAdvancedPanel.chkReceiverPowerCycling.Checked = True
                    Else
                        winAdvancedPanel.chkReceiverPowerCycling.Checked = False
                    End If
                    LastATResponse = dataString
                End If

            ' Matched with an empty body so the reply is consumed without action.
            Case MacConfigTLVs.CONFIG_HARDWARE_ID

        End Select

    End Sub

    ''' <summary>
    ''' Renders a big-endian epoch seconds count from bytes 2..5 as text with a signed HH:MM suffix
    ''' and shows it in lblCurrentDateAndTime. The offset comes from bytes 6..9 when present,
    ''' otherwise it defaults to 3600 seconds (+01:00). The offset is only appended as text; the
    ''' timestamp itself is not shifted by it.
    ''' </summary>
    Public Sub GetTime(PayloadIn() As Byte)
        If (UBound(PayloadIn) = 5) Or (UBound(PayloadIn) = 9) Then

            Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            Dim resultsDT As DateTime = epoch
            Dim resultsSeconds As UInt32
            Dim resultsTimeZone As Integer = 3600

            resultsSeconds = (CUInt(PayloadIn(2)) << 24) Or (CUInt(PayloadIn(3)) << 16) Or (CUInt(PayloadIn(4)) << 8) Or (CUInt(PayloadIn(5)))

            If UBound(PayloadIn) = 9 Then
                ' Shifting as Int32 lets a two's-complement value come out negative: FF FF F1 F0
                ' gives -3600.
                resultsTimeZone = ((CInt(PayloadIn(6)) << 24) Or (CInt(PayloadIn(7)) << 16) Or (CInt(PayloadIn(8)) << 8) Or (PayloadIn(9)))
            End If

            ' The UInt32 seconds are added to 1970-01-01 UTC, so the full range up to 4294967295
            ' seconds (year 2106) is representable.
            resultsDT = resultsDT.AddSeconds(resultsSeconds)
            Dim resultsString As String = resultsDT.ToString(ISO8601_DATE_STRING_FORMAT)

            'Construct the time zone offset string. This is easier if we work with the time zone offset
            'as seconds, minutes and hours. Ensure hours is an integer, if we don't do that then
            'some time zone offsets are shown as having a fractional part when we might prefer to think
            'of it in Hours:Minutes.
            Dim timeZoneString As String
            ' Integer division truncates toward zero: for -19800 (-5:30) hours is -5, and minutes
            ' is |(-19800 Mod 3600)| \ 60 = 1800 \ 60 = 30, which later becomes " -05:30".
            Dim timeZoneHours As Integer = resultsTimeZone \ 3600
            Dim timeZoneMinutes As Integer = Math.Abs(resultsTimeZone Mod 3600) \ 60

            'We just add the sign later.
            If timeZoneHours < 0 Then timeZoneHours = -timeZoneHours

            timeZoneString = timeZoneHours.ToString().PadLeft(2, "0"c) & _
                ":" & timeZoneMinutes.ToString().PadLeft(2, "0"c)

            ' The sign is taken from the full offset, not from hours, so -1800 still shows as "
            ' -00:30" even though hours is 0.
            If resultsTimeZone < 0 Then
                timeZoneString = " -" & timeZoneString
            Else
                timeZoneString = " +" & timeZoneString
            End If

            resultsString &= timeZoneString

            ' Every "T" in the formatted text becomes a space, so the date and time appear
            ' separated by a blank.
            resultsString = resultsString.Replace("T", " ")

            winAdvancedPanel.lblCurrentDateAndTime.Text = resultsString


        End If
    End Sub

    ''' <summary>
    ''' Decodes a mode byte and a big-endian 4-byte counter, maps the mode to state text and
    ''' publishes it via RefreshData. It then advances the unit-search or code-entry workflow and
    ''' updates the awake counter when the unit is the current config destination. An unknown mode
    ''' gives an empty state string.
    ''' </summary>
    Public Sub GetListenBeforeRadioOff(uid As String, PayloadIn() As Byte)
        If UBound(PayloadIn) = 6 Then
            Dim ActualNodeState As String = ""
            Dim ActualListenBeforeRadioOffMode As RXMODE_t
            Dim ActualListenBeforeRadioOffCounter As UInt32
            ' CType does not validate the byte against RXMODE_t, so unknown values pass through
            ' and match none of the cases below.
            ActualListenBeforeRadioOffMode = CType(PayloadIn(2), RXMODE_t)
            ActualListenBeforeRadioOffCounter = (CUInt(PayloadIn(3)) << 24) Or (CUInt(PayloadIn(4)) << 16) Or (CUInt(PayloadIn(5)) << 8) Or (CUInt(PayloadIn(6)))
            Select Case ActualListenBeforeRadioOffMode
                Case RXMODE_t.OFF
                    ActualNodeState = "Off"
                Case RXMODE_t.NORMAL
                    ActualNodeState = "Awake"
                Case RXMODE_t.CYCLING
                    ActualNodeState = "Snoozing"
                Case RXMODE_t.LONG_CYCLE
                    ActualNodeState = "Sleeping"
            End Select

            RefreshData(DATA_PARAMETER.STATE, uid, ActualNodeState, -1)

            ' Case-insensitive match against the unit being searched for. GlobalUnitSearch is
            ' cleared first, so a later reply from the same unit does not reopen the form; then
            ' the search and progress windows are closed and the advanced form is loaded.
            If UCase(uid) = UCase(GlobalUnitSearch) Then
                GlobalUnitSearch = ""
                winUnitSearch.Close()
                winProgress.FinishNow()
                LoadAdvancedFormForUnit(uid)
            ElseIf Len(GlobalUnitSearch) = 0 And Len(GlobalCodeEntry) > 0 Then
                If (ActualListenBeforeRadioOffMode = RXMODE_t.NORMAL) Or (ActualListenBeforeRadioOffMode = RXMODE_t.LONG_CYCLE) Then
                    GlobalCodeEntry = ""
                    winUnitSearch.Close()
                    winProgress.FinishNow()
                    LoadAdvancedFormForUnit(uid)
                    ConfigDestinationSet(uid)
                End If
            End If

            'Now see if this is the device we are looking to configure. If this is the case, then
            'set the form elements so that we can turn pending commands green or send packets.
            If UCase(uid) = UCase(GlobalConfigDestination) Then
                ' A non-zero counter starts the awake timer from that value; zero clears the label
                ' and stops the timer. CInt throws for counters above 2147483647.
                If ActualListenBeforeRadioOffCounter > 0 Then
                    GlobalConfigDestinationAwakeCounter = CInt(ActualListenBeforeRadioOffCounter)
                    winAdvancedPanel.lblAwakeCounter.Text = CStr(GlobalConfigDestinationAwakeCounter)
                    winAdvancedPanel.timAwakeCounter.Enabled = True
                Else
                    GlobalConfigDestinationAwakeCounter = 0
                    winAdvancedPanel.lblAwakeCounter.Text = ""
                    winAdvancedPanel.timAwakeCounter.Enabled = False
                End If
                winAdvancedPanel.lblNodeState.Text = ActualNodeState
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only I2C scan results are handled. Bytes from index 3 onward (byte 2 is skipped) become a
    ''' hex dump in the scan box and LastATResponse. UBound &gt; 2 means at least 4 bytes are
    ''' required.
    ''' </summary>
    Public Sub FleckMac_RxI2C(ByVal payloadIn() As Byte)
        Dim MessageData As String = ""

        Select Case payloadIn(1)
            Case I2C_TLVs.I2C_SCAN_RESULTS
                If UBound(payloadIn) > 2 Then
                    For i As Integer = 3 To UBound(payloadIn)
                        MessageData &= Hex(payloadIn(i)).PadLeft(2, "0") & " "
                    Next
                    winAdvancedPanel.txtI2CBusScan.Text = MessageData
                    LastATResponse = MessageData

                End If

        End Select
    End Sub

    ''' <summary>
    ''' Handles data-logger replies keyed on byte 1: it updates panel controls and LastATResponse,
    ''' and passes reading, erase, pulse-count and unit-config payloads to the dedicated routines
    ''' below. Subtypes matched with an empty body are consumed silently.
    ''' </summary>
    Public Sub FleckMac_RxLogger(payloadIn() As Byte)

        Select Case payloadIn(1)

            Case DL_CONFIG.SELECT_CONFIGURATION

            Case DL_CONFIG.RDL_STATUS

                If UBound(payloadIn) > 2 Then
                    Dim offset As Integer

                    ' Byte 2 gives the length of a block that is skipped: if it is 4, offset is 7
                    ' and two little-endian 32-bit counts follow at 7..10 and 11..14, so UBound
                    ' must reach offset + 7. A shorter payload leaves the Select quietly.
                    offset = payloadIn(2) + 3
                    If UBound(payloadIn) < offset + 7 Then Exit Select
                    Dim PDLnum As UInt32 = CUInt((CInt(payloadIn(offset + 3)) << 24) Or (CInt(payloadIn(offset + 2)) << 16) Or (CInt(payloadIn(offset + 1)) << 8) Or (payloadIn(offset + 0)))
                    offset += 4
                    Dim RDLnum As UInt32 = CUInt((CInt(payloadIn(offset + 3)) << 24) Or (CInt(payloadIn(offset + 2)) << 16) Or (CInt(payloadIn(offset + 1)) << 8) Or (payloadIn(offset + 0)))


                    ' Only the first count is written to the panel.
                    winAdvancedPanel.txtRDL_entries.Text = CStr(PDLnum)

                End If

            Case DL_CONFIG.RDL_CONFIG_GET 'not in pdf

            Case DL_CONFIG.RDL_CONFIG_SET 'not in pdf

            Case DL_CONFIG.RDL_CONFIG_SUPPLY_IDLE_TIME 'not in pdf

            Case DL_CONFIG.RDL_CONFIG_PARAMETER 'not in pdf

            Case DL_CONFIG.RDL_CONFIG_PROPERITES 'not in pdf

                ' Byte 2 is the parameters-per-record count and byte 3 the overwrite flag; any
                ' non-zero flag ticks the box.
                Dim NumParam As UInt32 = payloadIn(2)
                Dim OverwriteOldestData As UInt32 = payloadIn(3)

                winAdvancedPanel.txtProps.Text = CStr(NumParam)
                winAdvancedPanel.chkOverwriteOldestData.Checked = OverwriteOldestData > 0


                ' The RDL config group is enabled only when the parameter count is zero.
                If NumParam > 0 Then
                    winAdvancedPanel.RDLCONFIG_Group.Enabled = False 'since we don't support any parameter configurations when more than one parameter per record, disable it.
                Else
                    winAdvancedPanel.RDLCONFIG_Group.Enabled = True
                End If

                ' A successful properties reply hides the NAK message.
                winAdvancedPanel.lblDataLoggerConfigNakMsg.Visible = False

            Case DL_CONFIG.RDL_CONFIG_PARAMETER_MODBUS
                Dim row_index As UInt32
                Dim sensor_address As UInt32
                Dim baud As UInt32
                Dim Parity As MODBUS_PARITY_DATATYPE
                Dim data_type As UInt32
                Dim function_code As UInt32
                Dim register_address As UInt32
                Dim register_count As UInt32
                Dim name As String = ""

                ' Byte 2 picks the layout that follows: MODBUS_0_CONFIG_GET_RETURN feeds the
                ' Modbus grid and MODBUS_1_CONFIG_GET_RETURN feeds the SDI-12 grid; other values
                ' add no row.
                Dim bus_mode As UInt32 = payloadIn(2)

                Select Case CType(bus_mode, DL_CONFIG)

                    Case DL_CONFIG.MODBUS_0_CONFIG_GET_RETURN

                        'Default to no parity, with name of 'New', Get full parity details if they are included.

                        Parity = MODBUS_PARITY_DATATYPE.MODBUS_PARITY_NONE
                        name = ""

                        ' The fixed part needs 13 bytes: row at 3, baud at 4..5, address at 6,
                        ' function at 7, register address at 8..9, register count at 10..11 and
                        ' data type at 12, all multi-byte fields big-endian.
                        If UBound(payloadIn) < 12 Then Exit Select

                        row_index = payloadIn(3)
                        ' Example: bytes 25 80 give 0x2580 = 9600 baud.
                        baud = (CUInt(payloadIn(4)) << 8) Or payloadIn(5)
                        sensor_address = payloadIn(6)
                        function_code = payloadIn(7)
                        register_address = (CUInt(payloadIn(8)) << 8) Or (payloadIn(9))
                        register_count = (CUInt(payloadIn(10)) << 8) Or (payloadIn(11))
                        data_type = payloadIn(12)

                        'Get Parity/Baud etc if they are included.
                        If UBound(payloadIn) >= 13 Then
                            Parity = CType(payloadIn(13), MODBUS_PARITY_DATATYPE)
                        End If

                        'Process name is they are included.
                        If UBound(payloadIn) >= 14 Then

                            'If length of name = 0 then set name to a blank string.
                            If payloadIn(14) = 0 Then
                                name = ""

                                'For all other length values, limit length to 16 bytes (incase we get an unexpected response).
                            Else
                                ' The clamp writes back into payloadIn, and arrays are reference
                                ' types, so the caller's array also sees the reduced length byte.
                                If payloadIn(14) > 16 Then payloadIn(14) = 16
                            End If

                            ' The name stops at the first zero byte. If the declared length runs
                            ' past the end of the array, the exception is swallowed and the
                            ' characters read so far are kept: a length of 5 with bytes "Tank"
                            ' then 0 gives "Tank".
                            Try

                                'Read in Name Byte by Byte.
                                For i As Integer = 0 To payloadIn(14) - 1
                                    If payloadIn(15 + i) = 0 Then Exit For
                                    name &= Chr(payloadIn(15 + i))
                                Next

                            Catch

                                'Do nothing here just catch any error.

                            End Try
                        End If

                        ' The row is added even when no parity or name bytes were present, using
                        ' NONE and an empty name.
                        ModbusGrid_AddRow_ByIndex(row_index, baud, Parity, sensor_address, function_code, register_address, register_count, data_type, name)

                        Exit Select
                    Case DL_CONFIG.MODBUS_1_CONFIG_GET_RETURN


                        Dim sdi12_address As String
                        Dim command As String = ""
                        Dim command_length As UInt32
                        Dim data_mask As Byte
                        Dim i As Integer

                        name = ""
                        ' Byte 7 is the command length L. Both checks ensure the command and the
                        ' data-mask byte at 8 + L exist before any of them is read.
                        If UBound(payloadIn) < 7 Then Exit Select
                        If UBound(payloadIn) < 8 + CInt(payloadIn(7)) Then Exit Select
                        row_index = payloadIn(3)
                        baud = (CUInt(payloadIn(4)) << 8) Or payloadIn(5)
                        sdi12_address = Chr(payloadIn(6))
                        command_length = payloadIn(7)

                        ' i is declared outside the loop, so afterwards it equals L (or 0 when L
                        ' is 0). For L = 3 the command is bytes 8..10, the mask is at 11, the name
                        ' length at 12 and the name starts at 13.
                        For i = 0 To CInt(command_length) - 1
                            command &= Chr(payloadIn(8 + i))
                        Next

                        data_mask = payloadIn(8 + i)

                        'Get name (if included).
                        If UBound(payloadIn) > (8 + i) Then

                            'If length of name = 0 then set name to a blank string.
                            If payloadIn(9 + i) = 0 Then
                                name = ""

                                'For all other length values, limit length to 48 bytes (incase we get an unexpected response).
                            Else
                                If payloadIn(9 + i) > 48 Then payloadIn(9 + i) = 48
                            End If

                            Try

                                'Read in Name Byte by Byte.
                                For j As Integer = 0 To payloadIn(9 + i) - 1
                                    If payloadIn(10 + i + j) = 0 Then Exit For
                                    name &= Chr(payloadIn(10 + i + j))
                                Next

                            Catch

                                'Do nothing here just catch any error.

                            End Try
                        End If
                        SDI12Grid_AddRow_ByIndex(row_index, baud, sdi12_address, command, data_mask, name)

                End Select

            Case DL_CONFIG.LOGGER_RECORDING_TRIGGER_TYPE

                ' Whatever byte 2 holds, LastATResponse receives byte 3 as decimal text.
                If payloadIn(2) = 0 Then
                    LastATResponse = CStr(payloadIn(3))


                Else
                    LastATResponse = CStr(payloadIn(3))

                End If

            Case DL_CONFIG.MODBUS_CONFIG_SET 'not in pdf

            Case DL_CONFIG.MODBUS_CONFIG_GET 'not in pdf

            Case DL_CONFIG.COMM_BUS_MODE

                ' The label is always written: a reply that is not exactly 3 bytes, or a mode
                ' other than Modbus or SDI-12, shows "Unknown".
                Dim COMM_BUS_MODE As UInt32
                'Default value if unknown mode.
                Dim BusModeString As String = "Unknown"

                If UBound(payloadIn) = 2 Then
                    COMM_BUS_MODE = payloadIn(2)

                    Select Case COMM_BUS_MODE
                        Case LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS
                            BusModeString = "Modbus"
                        Case LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12
                            BusModeString = "SDI-12"
                    End Select
                End If

                winAdvancedPanel.lblBusMode.Text = BusModeString


            Case DL_CONFIG.RDL_CONFIG_SUPPLY_IDLE_TIME_MS

                If UBound(payloadIn) = 5 Then
                    ' Big-endian 32-bit value, shown and stored as decimal text.
                    Dim IdleTime As UInt32 = (CUInt(payloadIn(2)) << 24) Or (CUInt(payloadIn(3)) << 16) Or (CUInt(payloadIn(4)) << 8) Or (CUInt(payloadIn(5)))
                    winAdvancedPanel.txtSupplyIdleTime.Text = CStr(IdleTime)
                    LastATResponse = CStr(IdleTime)
                End If

            'Not in the pdf.
            Case DL_CONFIG.RDL_CONFIG_SUPPLY_IDLE_TIME_ADC_SETTLE_US


            'Not in the pdf.
            Case DL_CONFIG.RDL_CONFIG_SUPPLY_IDLE_TIME_WAIT_FOR_RX_US


            Case DL_CONFIG.LOGGER_SEND_DATA_ON_SAMPLE_PDL

                ' Byte 2 chooses which label gets byte 3: the Modbus value goes to the Modbus
                ' label and every other value goes to the SDI-12 label. LastATResponse is set in
                ' both cases.
                If payloadIn(2) = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS Then
                    LastATResponse = CStr(payloadIn(3))
                    winAdvancedPanel.lblModbusParameters.Text = CStr(payloadIn(3))   'Need to revert if SDI-12 comes in.
                Else
                    LastATResponse = CStr(payloadIn(3))
                    winAdvancedPanel.lblSDI12Parameters.Text = CStr(payloadIn(3))    'Need to revert if Modbus comes in.
                End If

            Case DL_CONFIG.CTSID_PAYLOAD 'not in pdf

                Received_Logger_Data_Payload(payloadIn)

            Case DL_CONFIG.CTSID_COMPACT_PAYLOAD 'not in pdf

                Received_Logger_Data_Compact_Payload(payloadIn)

            Case DL_CONFIG.RDL_CONFIG_ERASE 'not in pdf

                Recevied_Logger_Erase(payloadIn)

            Case DL_CONFIG.RDL_CONFIG_PULSE_COUNT_GET_SET
                Received_Logger_Pulse_Count_Config(payloadIn)

            ' VB runs only the first matching Case, so values already handled above (such as
            ' RDL_STATUS or RDL_CONFIG_PROPERITES) never reach this list; it only absorbs values
            ' not matched earlier.
            Case DL_CONFIG.CONFIG_GET_RETURN, DL_CONFIG.CONFIG_GET, DL_CONFIG.CONFIG_SET, DL_CONFIG.SELECT_CONFIGURATION, DL_CONFIG.RDL_CONFIG_ERASE, DL_CONFIG.RDL_STATUS, DL_CONFIG.RDL_CONFIG_GET, DL_CONFIG.RDL_CONFIG_SET, DL_CONFIG.RDL_CONFIG_ERASE, DL_CONFIG.RDL_CONFIG_SUPPLY_IDLE_TIME, DL_CONFIG.RDL_CONFIG_PARAMETER, DL_CONFIG.RDL_CONFIG_PROPERITES 'ignore these Data Logger config gets

            Case DL_CONFIG.CONFIG_GET_UNIT_CONFIG_SHORT, DL_CONFIG.CONFIG_GET_UNIT_CONFIG_LONG
                ' No origin address is available here, so the unit-config report header shows a
                ' blank address.
                Received_Logger_Unit_Config("", payloadIn)

        End Select


    End Sub

    ''' <summary>
    ''' Turns a single-record reading payload into one CSV line and passes it to
    ''' DataLoggerDownload_SaveData, then reports download progress. The start and end record
    ''' numbers are 3-byte little-endian at 2..4 and 5..7. The reading block starts at offset 8: two
    ''' single bytes, a 4-byte epoch seconds value, then 4-byte floats.
    ''' </summary>
    Public Sub Received_Logger_Data_Payload(ByVal payload() As Byte)

        Dim csv_payload As String = ""

        Const ADC_BYTES As UInt32 = 7
        Const RDL_BYTES As UInt32 = 1
        Const PDL_BYTES As UInt32 = 4

        ' The minimum is UBound 13, i.e. 14 bytes: the 8-byte header and the 6-byte reading
        ' header, with no floats.
        If UBound(payload) < CInt(ADC_BYTES) + (1 + 1 + 4) Then Exit Sub

        Dim payload_length As UInt32 = CUInt(UBound(payload))
        Dim rdl_num As UInt32 = (CUInt(payload(2)) << 0) Or (CUInt(payload(3)) << 8) Or (CUInt(payload(4)) << 16)
        Dim rdl_end_num As UInt32 = (CUInt(payload(5)) << 0) Or (CUInt(payload(6)) << 8) Or (CUInt(payload(7)) << 16)

        'Start rdl and end rdl numbers are encoded into 3 bytes each.

        Dim parameter_count As UInt32 = 1
        ' With parameter_count fixed at 1, reading_size is UBound - 7, exactly the bytes from
        ' index 8 to the end: a 26-byte payload has UBound 25, size 18, and is copied from 8..25.
        Dim reading_size As UInt32 = CUInt((payload_length - ADC_BYTES) / parameter_count)
        Dim reading_offset As UInt32 = ADC_BYTES + RDL_BYTES

        Dim seconds As Double
        Dim milliseconds As Double
        Dim reading_epoch_seconds As UInt32
        Dim reading_data_time As String

        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)


        Dim payload_reading_buffer(0 To reading_size - 1) As Byte

        ' Floats after the 6-byte reading header: a size of 18 gives (18 - 6) \ 4 = 3 readings.
        Dim number_of_parameter_readings As UInt32 = (reading_size - (1 + 1 + 4)) \ PDL_BYTES


        For i As Integer = 0 To parameter_count - 1

            'Move a reading sized block of bytes from the payload into the reading buffer.
            Array.Copy(payload, reading_offset, payload_reading_buffer, 0, reading_size)

            'Extract the bytes that go to make a reading.
            seconds = CDbl(payload_reading_buffer(0))
            milliseconds = CDbl(payload_reading_buffer(1))
            ' BitConverter reads the epoch seconds and floats in host byte order, which is
            ' little-endian on the usual x86 and x64 .NET hosts.
            reading_epoch_seconds = BitConverter.ToUInt32(payload_reading_buffer, 1 + 1)

            'Create a data/time string for the epoch seconds in the buffer.
            epoch = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            epoch = epoch.AddSeconds(reading_epoch_seconds)
            reading_data_time = epoch.ToString(ISO8601_DATE_STRING_FORMAT)

            'Prepare for the next reading.
            reading_offset += reading_size

            'CSV output.
            'Start of line.
            csv_payload &= (rdl_num + i).ToString() & ","

            'Milliseconds.
            csv_payload &= (seconds / 10).ToString() & ","
            csv_payload &= (milliseconds / 10).ToString() & ","

            'Time/Date String.
            csv_payload &= reading_data_time & ","

            'Readings.
            For j As Integer = 0 To number_of_parameter_readings - 1

                ' Float j sits at 6 + 4j within the reading buffer.
                csv_payload &= BitConverter.ToSingle(payload_reading_buffer, CInt(1 + 1 + 4 + (j * PDL_BYTES))).ToString()
                If j < (number_of_parameter_readings - 1) Then
                    csv_payload &= ","
                End If

            Next


            'End of line.
            csv_payload &= vbCrLf

        Next

        'OK we have a CSV string of the readings, send them on to the data logger processing.
        modDataLogger.DataLoggerDownload_SaveData(csv_payload)

        'Keep track of our progress downloading the data from this node.
        DataloggerDownload_Progress(CUInt((rdl_num + parameter_count) - 1), rdl_end_num)

    End Sub

    ''' <summary>
    ''' Compact variant: the record numbers at 2..4 and 5..7 are 3-byte big-endian, byte 8 holds the
    ''' count N, and N equal-sized blocks follow from offset 9. Each block becomes one CSV line
    ''' numbered rdl_num + i, in the same layout as the single-record payload.
    ''' </summary>
    Public Sub Received_Logger_Data_Compact_Payload(ByVal payload() As Byte)

        Dim csv_payload As String = ""


        Const PDL_BYTES As UInt32 = 4

        If UBound(payload) < 8 Then Exit Sub

        Dim payload_length As UInt32 = CUInt(UBound(payload))

        Dim rdl_num As UInt32 = (CUInt(payload(2)) << 16) Or (CUInt(payload(3)) << 8) Or (CUInt(payload(4)) << 0)
        Dim rdl_end_num As UInt32 = (CUInt(payload(5)) << 16) Or (CUInt(payload(6)) << 8) Or (CUInt(payload(7)) << 0)
        Dim parameter_count As UInt32 = payload(8)
        If parameter_count = 0 Then Exit Sub
        ' UBound - 8 equals the bytes after the 9-byte header. Using "/" yields a Double that
        ' CUInt rounds: a 45-byte payload with N = 2 gives 36 / 2 = 18 bytes per block.
        Dim reading_size As UInt32 = CUInt((payload_length - 8) / parameter_count)
        Dim reading_offset As UInt32 = 9

        If reading_size < (1 + 1 + 4) Then Exit Sub
        ' Rejects a payload whose blocks would overrun it: 9 + 18 * 2 = 45 fits a 45-byte payload
        ' exactly.
        If CLng(reading_offset) + CLng(reading_size) * CLng(parameter_count) > CLng(payload.Length) Then Exit Sub

        Dim seconds As Double
        Dim milliseconds As Double
        Dim reading_epoch_seconds As UInt32
        Dim reading_data_time As String

        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)


        Dim payload_reading_buffer(0 To reading_size - 1) As Byte

        ' Here "/" rounds rather than truncates: a 13-byte block gives 7 / 4 = 1.75, rounded to 2
        ' readings, although only one float fits.
        Dim number_of_parameter_readings As UInt32 = CUInt((reading_size - (1 + 1 + 4)) / PDL_BYTES)


        For i As Integer = 0 To parameter_count - 1

            'Move a reading sized block of bytes from the payload into the reading buffer.
            Array.Copy(payload, reading_offset, payload_reading_buffer, 0, reading_size)

            'Extract the bytes that go to make a reading.
            seconds = CDbl(payload_reading_buffer(0))
            milliseconds = CDbl(payload_reading_buffer(1))
            reading_epoch_seconds = BitConverter.ToUInt32(payload_reading_buffer, 1 + 1)

            'Create a data/time string for the epoch seconds in the buffer.
            epoch = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            epoch = epoch.AddSeconds(reading_epoch_seconds)
            reading_data_time = epoch.ToString(ISO8601_DATE_STRING_FORMAT)

            'Prepare for the next reading.
            reading_offset += reading_size

            'CSV output.
            'Start of line.
            csv_payload &= (rdl_num + i).ToString() & ","

            'Milliseconds.
            csv_payload &= (seconds / 10).ToString() & ","
            csv_payload &= (milliseconds / 10).ToString() & ","

            'Time/Date String.
            csv_payload &= reading_data_time & ","

            'Readings.
            Dim index As Integer = (1 + 1 + 4)
            Dim storage As Single = 0
            For j As Integer = 0 To number_of_parameter_readings - 1
                Try
                    ' The bounds guard skips a float that would run past the block. In the 13-byte
                    ' example the second float is omitted and the line ends with the comma written
                    ' after the first.
                    If index <= UBound(payload_reading_buffer) + 1 - PDL_BYTES Then
                        storage = BitConverter.ToSingle(payload_reading_buffer, index)
                        csv_payload &= storage.ToString()
                    End If

                    If j < (number_of_parameter_readings - 1) Then
                        csv_payload &= ","
                    End If

                    index += PDL_BYTES

                Catch ex As Exception
                    Exit For
                End Try


            Next


            'End of line.
            csv_payload &= vbCrLf

        Next

        'OK we have a CSV string of the readings, send them on to the data logger processing.
        DataLoggerDownload_SaveData(csv_payload)

        ' Progress is reported as the last record number in this payload, rdl_num + N - 1.
        DataloggerDownload_Progress((rdl_num + parameter_count) - 1, rdl_end_num)


    End Sub

    ''' <summary>
    ''' An erase status reply must be exactly 3 bytes: byte 2 of 0 means started, 1 complete and 2
    ''' error; other values are ignored.
    ''' </summary>
    Public Sub Recevied_Logger_Erase(payload() As Byte)

        If UBound(payload) = 2 Then

            'Started.
            If payload(2) = 0 Then
                DataLoggerErase_Started()

                'Complete.
            ElseIf payload(2) = 1 Then
                DataLoggerErase_Complete()

                'Error.
            ElseIf payload(2) = 2 Then
                DataLoggerErase_Error()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Right-aligns 1 to 4 bytes into a 4-byte buffer, reverses it when SwapEndian is set (so the
    ''' bytes read as big-endian), and converts with BitConverter. Bytes 12 34 with bytes = 2 give
    ''' 00 00 12 34, reversed to 34 12 00 00, which is 0x1234 = 4660. With SwapEndian False the same
    ''' bytes read as 0x34120000.
    ''' </summary>
    Public Function payload_extract_value(ByRef data() As Byte, ByVal index As Integer, ByVal bytes As Integer, _
                                          Optional SwapEndian As Boolean = True) As UInt32
        Dim extract_data(3) As Byte
        Dim value As UInt32

        'If passed an incorrect length.
        If (bytes < 1) Or (bytes > 4) Then
            ' An invalid byte count and an out-of-range index both return 0, which callers cannot
            ' tell apart from a real zero field.
            Return 0
        End If

        'If passed an incorrect index.
        If index + bytes > UBound(data) + 1 Then
            Return 0
        End If

        Array.Clear(extract_data, 0, UBound(extract_data))

        'Copy data from data buffer, into last of extract buffer. 
        Array.Copy(data, index, extract_data, (UBound(extract_data) + 1) - bytes, bytes)

        If SwapEndian = True Then
            Array.Reverse(extract_data)
        End If

        value = BitConverter.ToUInt32(extract_data, 0)

        Return value

    End Function

    ''' <summary>
    ''' Builds a text report of a unit's configuration, writes it to the console, and fills the
    ''' advanced panel when it is loaded. All work sits inside one Try, so any exception silently
    ''' stops processing at that point, leaving later report lines and every panel update undone.
    ''' Offsets below are relative to the body after the optional two-byte header.
    ''' </summary>
    Public Sub Received_Logger_Unit_Config(origin_address_string As String, payload() As Byte)

        Dim type_data(2) As Byte
        Dim Software_Number(3) As Byte
        Dim software_version(3) As Byte

        Dim unitInfo As UInt32
        Dim SoftwareNumberValue As String = ""
        Dim SoftwareVersionValue As String = ""
        Dim UnitTypeValue As String = ""

        Dim output As System.Text.StringBuilder = New System.Text.StringBuilder

        If UBound(payload) < 2 Then Exit Sub

        'Message coming with 33, 20 is PDL - UUID so we escape that comment and continue with the bytes needed for the dataslave.
        If (payload(0) = FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER) And (payload(1) = FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_UNIT_CONFIG) Then

            Dim temp_payload(UBound(payload) - 2) As Byte

            Array.Copy(payload, 2, temp_payload, 0, UBound(temp_payload) + 1)

            ' Reassigning the ByVal parameter affects only this method; the caller's array is
            ' unchanged.
            payload = temp_payload

        End If

        'If payload is 45bytes or larger then continue.
        If UBound(payload) < 45 Then Exit Sub

        Try
            output.Append("DataSlave Config for address:" & vbTab & origin_address_string & vbCrLf & vbCrLf)

            unitInfo = payload_extract_value(payload, 0, 2)
            UnitTypeValue = GetUnitTypeDescription(unitInfo)
            output.Append("Unit Type:" & vbTab & vbTab & UnitTypeValue & " (0x" & Hex(unitInfo).PadLeft(2, "0"c) & ")" & vbCrLf)

            unitInfo = payload_extract_value(payload, 2, 4)
            SoftwareNumberValue = modGlobalRoutines.PartNumber_CodeToStr(unitInfo)
            output.Append("Software ID:" & vbTab & vbTab & SoftwareNumberValue & vbCrLf)

            unitInfo = payload_extract_value(payload, 6, 3)
            SoftwareVersionValue = modGlobalRoutines.SoftwareVersion_CodeToStr(unitInfo)
            output.Append("Software Version:" & vbTab & SoftwareVersionValue & vbCrLf)

            unitInfo = payload_extract_value(payload, 9, 4)
            Dim RadioFrequencyValue As UInt32 = unitInfo
            output.Append("Frequency:" & vbTab & vbTab & unitInfo.ToString() & vbCrLf)

            unitInfo = payload_extract_value(payload, 13, 2)
            output.Append("Sync Word:" & vbTab & vbTab & "0x" & Hex(unitInfo).PadLeft(4, "0"c) & vbCrLf)

            unitInfo = payload_extract_value(payload, 15, 1)
            ' Byte 15 packs two fields: low 6 bits times 100 mV, and the top 2 bits as a power
            ' index. 0xA1 gives 33 * 100 = 3300, shown as "3.3V", and index (0xA1 And 0xC0) >> 6 =
            ' 2.
            Dim BatteryVoltageValue As Double = CDbl(unitInfo And &H3F) * 100
            Dim PowerConsumptionIndexValue As UInt32 = modGlobalRoutines.Power_Index_To_mW((unitInfo And &HC0) >> 6)
            output.Append("Battery:" & vbTab & vbTab & (BatteryVoltageValue / 1000).ToString() & "V" & vbCrLf)
            output.Append("Power:" & vbTab & vbTab & vbTab & PowerConsumptionIndexValue.ToString() & "mW" & vbCrLf)

            unitInfo = payload_extract_value(payload, 16, 1)
            ' Raw byte minus 50, halved: 90 gives 20 C.
            Dim Internal_Temperature As Double = (CDbl(unitInfo) - 50) / 2
            output.Append("Internal Temperature:" & vbTab & Internal_Temperature.ToString() & "C" & vbCrLf)

            unitInfo = payload_extract_value(payload, 17, 1)
            ' Units of 100 mV: 120 gives 12000, shown as "12V".
            Dim ExternalSupplyValue As Double = CDbl(unitInfo) * 100
            output.Append("External Supply:" & vbTab & (ExternalSupplyValue / 1000).ToString() & "V" & vbCrLf)

            unitInfo = payload_extract_value(payload, 18, 4)
            Dim date_time_before_sleep_value As UInt32 = unitInfo
            output.Append("DateTime:" & vbTab & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 22, 4)
            ' CInt throws OverflowException for values above 2147483647, which ends the Try and
            ' skips everything after this field.
            Dim TimeZoneValue As Integer = CInt(unitInfo)
            output.Append("Time Zone Offset:" & vbTab & TimeZoneValue.ToString() & "h" & vbCrLf)

            unitInfo = payload_extract_value(payload, 26, 1)
            Dim BusModeValue As String = "Modbus RTU"
            ' Any bus mode other than SDI12 is reported as Modbus RTU.
            If unitInfo = LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12 Then
                BusModeValue = "SDI12"
            End If
            output.Append("Bus Mode:" & vbTab & vbTab & BusModeValue & vbCrLf)

            unitInfo = payload_extract_value(payload, 27, 1)
            Dim PulseCountOptionValue As UInt32 = unitInfo
            Dim PulseCountOptionString As String = "Unknown"
            Select Case PulseCountOptionValue
                Case Logger_Data_Payload_t.MODE_DISABLED
                    PulseCountOptionString = "Disabled"
                Case Logger_Data_Payload_t.MODE_ENABLED
                    PulseCountOptionString = "Enabled"
                Case Logger_Data_Payload_t.MODE_ENABLED_RESET_ON_SAMPLE
                    PulseCountOptionString = "Enabled Reset on Sample"
            End Select
            output.Append("Pulse Count Mode:" & vbTab & PulseCountOptionString & vbCrLf)

            unitInfo = payload_extract_value(payload, 28, 4)
            Dim PulseCountValue As UInt32 = unitInfo
            output.Append("Pulse Count:" & vbTab & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 32, 4)
            Dim rriValue As UInt32 = unitInfo
            output.Append("Sample Interval:" & vbTab & CStr(unitInfo) & "s" & vbCrLf)

            unitInfo = payload_extract_value(payload, 36, 4)
            Dim idle_time_while_sampling_value As UInt32 = unitInfo
            output.Append("Supply Idle Time:" & vbTab & CStr(unitInfo) & "ms" & vbCrLf)

            unitInfo = payload_extract_value(payload, 40, 1)
            Dim SendDataOnSampleModeValue As UInt32 = unitInfo
            output.Append("Send Data on Sample Mode:" & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 41, 4)
            Dim dataloggerSizeValue As UInt32 = unitInfo
            output.Append("Datalogger Records:" & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 45, 1)
            Dim ParametersPerRecValue As UInt32 = unitInfo
            output.Append("Datalogger Parameters Per Record:" & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 46, 1)
            Dim OverwriteOldestDataValue As UInt32 = unitInfo
            output.Append("Datalogger Overwrite Oldest Record:" & vbTab & CStr(unitInfo) & vbCrLf)

            unitInfo = payload_extract_value(payload, 47, 1)
            Dim ReceiverModeValue As UInt32 = unitInfo
            Dim ReceiverModeString As String = modGlobalRoutines.RxModeToStr(unitInfo)
            output.Append("Receiver Mode:" & vbTab & vbTab & ReceiverModeString & vbCrLf)

            unitInfo = payload_extract_value(payload, 48, 1)
            Dim UnitNameLengthValue As UInt32 = unitInfo
            Dim UnitNameValue As String = ""
            ' Name length L at byte 48, name bytes at 49..48 + L; reading past the end throws and
            ' aborts the rest via the catch.
            For i = 49 To 49 + UnitNameLengthValue - 1
                UnitNameValue &= Chr(payload(i))
            Next
            output.Append("Unit Name:" & vbTab & vbTab & UnitNameValue & vbCrLf)

            'HarwareID is uint32 - little endian a default of value is 0xFFFFFFFF if not set.
            If UBound(payload) >= (49 + UnitNameLengthValue) + (4) - 1 Then
                unitInfo = payload_extract_value(payload, CInt(49 + UnitNameLengthValue), 4)
                output.Append("Hardware ID:" & vbTab & vbTab & "0x" & Hex(unitInfo).PadLeft(8, "0"c) & vbCrLf)
            End If

            Dim SerialNumberValue As UInt32 = 0
            If UBound(payload) >= (53 + UnitNameLengthValue) - 1 Then
                unitInfo = payload_extract_value(payload, CInt(53 + UnitNameLengthValue), 4)
                SerialNumberValue = unitInfo
                output.Append("Hardware Serial:" & vbTab & "0x" & Hex(unitInfo).PadLeft(8, "0"c) & vbCrLf)
            End If

            ' For L = 4, the hardware ID is at 53..56, the serial at 57..60 and sampling sync at
            ' 61. An absent sync byte comes back as 0.
            unitInfo = payload_extract_value(payload, CInt(57 + UnitNameLengthValue), 1)
            Dim SamplingSyncValue As UInt32 = unitInfo
            output.Append("Sampling Sync:" & vbTab & vbTab & CStr(unitInfo) & vbCrLf)

            ' The report is written to the console whether or not the panel is open.
            Console.Write(output)


            If isFormLoaded(winAdvancedPanel) Then

                With winAdvancedPanel

                    'DateTime
                    .lblCurrentDateAndTime.Text = epoch_seconds_to_data_time_string(date_time_before_sleep_value, TimeZoneValue)
                    F(RadioFrequencyValue.ToString)
                    'Rri/Transmit interval/sample interval/rate
                    RRI(rriValue.ToString)

                    .txtSupplyIdleTime.Text = idle_time_while_sampling_value.ToString()

                    .lblBusMode.Text = BusModeValue
                    ' The raw byte becomes the combo index; a value beyond the items throws, the
                    ' catch swallows it, and the remaining controls keep their old values.
                    .cmbSendDataOptions.SelectedIndex = CInt(SendDataOnSampleModeValue)
                    .txtRDL_entries.Text = CStr(dataloggerSizeValue)
                    .txtProps.Text = CStr(ParametersPerRecValue)
                    .chkOverwriteOldestData.Checked = OverwriteOldestDataValue > 0
                    ' Here any non-zero receiver mode ticks the power-cycling box.
                    .chkReceiverPowerCycling.Checked = ReceiverModeValue > 0
                    .txtUnitName.Text = UnitNameValue
                    .txtUnitName2.Text = UnitNameValue
                    .panelPulseCount.Visible = True
                    .cmbPulseCountMode.SelectedIndex = CInt(PulseCountOptionValue)
                    .txtPulseCountPulses.Text = CStr(PulseCountValue)
                    If ParametersPerRecValue = 0 Then
                        .RDLCONFIG_Group.Enabled = True
                    Else
                        .RDLCONFIG_Group.Enabled = False
                    End If

                    ' MaxValue hides the serial. Zero shows "000000" only in admin mode. Any other
                    ' value is zero-padded to six digits, e.g. 1234 becomes "001234".
                    If SerialNumberValue = UInt32.MaxValue Then
                        .lblSerialNumber.Visible = False
                    ElseIf SerialNumberValue = 0 Then
                        If GlobalAdminMode Then
                            .lblSerialNumber.Visible = True
                            .lblSerialNumber.Text = "000000"
                        Else
                            .lblSerialNumber.Visible = False
                        End If
                    Else
                        .lblSerialNumber.Visible = True
                        .lblSerialNumber.Text = CStr(SerialNumberValue).PadLeft(6, "0"c)
                    End If
                    ' The caption follows whatever visibility the serial label ended up with.
                    .lblSerialNumberLabel.Visible = .lblSerialNumber.Visible
                    ' Any non-zero sync byte ticks the hour-synchronised box.
                    .chkHourSynchronised.Checked = CBool(SamplingSyncValue)

                End With
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Needs at least 8 bytes and the logger type and pulse-count subtype in bytes 0 and 1. The
    ''' mode is byte 2 and the count is bytes 3..6 big-endian; the panel is updated only when
    ''' loaded.
    ''' </summary>
    Private Sub Received_Logger_Pulse_Count_Config(payload() As Byte)

        If UBound(payload) >= 7 Then
            If (payload(0) <> FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER) Or (payload(1) <> FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_PULSE_COUNT_CONFIG) Then Exit Sub

            Dim PulseCountOption As UInt32 = payload_extract_value(payload, 2, 1)
            Dim PulseCount As UInt32 = payload_extract_value(payload, 3, 4)

            If isFormLoaded(winAdvancedPanel) Then

                With winAdvancedPanel
                    .panelPulseCount.Visible = True
                    ' The mode byte becomes the combo index directly; an out-of-range value throws
                    ' from here.
                    .cmbPulseCountMode.SelectedIndex = CInt(PulseCountOption)
                    .txtPulseCountPulses.Text = CStr(PulseCount)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same text layout as GetTime: the epoch seconds added to 1970-01-01 UTC, a signed
    ''' HH:MM suffix, and any "T" replaced with a space.
    ''' </summary>
    Private Function epoch_seconds_to_data_time_string(ByVal seconds As UInt32, Optional time_zone_offset_seconds As Integer = 0) As String

        'Create string for 1970, 1, 1 @ 0, 0, 0
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        ' Example: 86400 seconds is midnight, 2 January 1970 UTC.
        epoch = epoch.AddSeconds(seconds)
        Dim resultsString As String = epoch.ToString(ISO8601_DATE_STRING_FORMAT)

        time_zone_offset_seconds = 0

        'Construct the time zone offset string. This is easier if we work with the time zone offset
        'as seconds, minutes and hours. Ensure hours is an integer, if we don't do that then
        'some time zone offsets are shown as having a fractional part when we might prefer to think
        'of it in Hours:Minutes.
        Dim timeZoneString As String
        Dim timeZoneHours As Integer = time_zone_offset_seconds \ 3600
        Dim timeZoneMinutes As Integer = Math.Abs(time_zone_offset_seconds Mod 3600) \ 60

        'We just add the sign later.
        If timeZoneHours < 0 Then timeZoneHours = -timeZoneHours

        timeZoneString = timeZoneHours.ToString().PadLeft(2, "0"c) & _
            ":" & timeZoneMinutes.ToString().PadLeft(2, "0"c)

        If time_zone_offset_seconds < 0 Then
            timeZoneString = " -" & timeZoneString
        Else
            timeZoneString = " +" & timeZoneString
        End If

        resultsString &= timeZoneString

        Return resultsString.Replace("T", " ")

    End Function

End Module
End Namespace
