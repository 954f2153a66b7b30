''' <summary>
''' Stands in for one remote data-logger unit that the stand-in radio (DeviceStandIn.vb) reaches:
''' its ID, access codes and state, and its answers to the MAC messages the program sends
''' (message type, subtype, then values, most significant byte first; the codes are the
''' program's own, modFleckMAC_Defs.vb). Each answer is one line, built the way the program reads
''' it: "RM: ID;rssiLocal,rssiRemote;supply;HEX" (modGlobalRoutines.RM, decoded by
''' modFleckMAC_messages.vb), "ACK"/"NAK" (ProcessACK) or "RSDC: ..." (RSDC).
''' Config (type 5) settings are answered with ACK; logger (type &amp;H21) settings with an RM line
''' echoing type and subtype (then 0, or for a bus-config row its bus and index): the program
''' waits for "RM:" after writing a bus-config row (winModbusAdd).
''' </summary>
Public Class RemoteUnit
    Public ID As String
    Public Code As String              ' access code, 6 hex digits
    Public LongCode As String          ' access code, 24 hex digits
    Public UnitType As UInteger = TYPES.TYPE_DATA_SLAVE
    Public Software() As Byte = {2, 1, 3}  ' major, minor, patch
    Public SoftwareId As UInteger = &H5200101UI
    Public HardwareId As UInteger = &H5100201UI
    Public Serial As UInteger
    Public Name As String = ""
    Public Frequency As UInteger = 869450000
    Public DataRate As UInteger = 2400
    Public SyncWord As UInteger = &HE64C
    Public PowerMw As Byte = 25
    Public PowerCal() As Byte = {5, 12, 19, 26}
    Public FracOffset As Integer = 0
    Public RxMode As Byte = FleckRxMode.FLECK_RXMODE_LONG_CYCLE
    Public AwakeUntil As Date = Date.MinValue
    Public ReportInterval As UInteger = 900
    Public SendDataOnSample As Byte = 0
    Public Xyz() As Byte = {0, 0}
    Public ClockOffset As Long = 0     ' seconds ahead of the PC's UTC clock
    Public TimeZone As Integer = 0     ' seconds
    Public Battery As Double = 3.6
    Public ExtSupply As Double = 12.1
    Public Temperature As Double = 21.5
    Public RssiLocal As Integer = -70
    Public RssiRemote As Integer = -72
    Public BusMode As Byte = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS
    Public PulseMode As Byte = 0
    Public PulseCount As UInteger = 0
    Public IdleTimeMs As UInteger = 500
    Public ParametersPerRecord As Byte = 0
    Public OverwriteOldest As Byte = 1
    Public SampleSynchronised As Byte = 0
    Public I2CAddresses() As Byte = {&H40, &H76}
    ''' <summary>Bus-config rows by bus (0 Modbus, 1 SDI-12), each as written from its mode byte on.</summary>
    Public Tables() As List(Of Byte()) = {New List(Of Byte()), New List(Of Byte())}
    ''' <summary>Logged records: Unix time, then one value per parameter.</summary>
    Public Records As New List(Of KeyValuePair(Of UInteger, Single()))

    Private Delay As Integer
    Private Shared ReadOnly Rnd As New Random

    Public ReadOnly Property Awake As Boolean
        Get
            Return RxMode = FleckRxMode.FLECK_RXMODE_NORMAL OrElse Date.Now < AwakeUntil
        End Get
    End Property

    ''' <summary>A message heard by radio (longPreamble: sent with ATRLM); answers after delay_ms.</summary>
    Public Sub Receive(m() As Byte, longPreamble As Boolean, delay_ms As Integer)
        Delay = delay_ms
        Console.WriteLine("   unit " & ID & " hears " & ToHex(m))
        Select Case m(0)
            Case FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_ADDRESS
                If m(1) = FLECK_MAC_SUBTYPE_ADDRESS.ADDRESS_PING Then
                    Answer(Announce())
                    ' Woken by a long preamble, it also reports its receiver state (grid's State).
                    If longPreamble Then Answer(ListenState())
                Else
                    Ack(False)
                End If
            Case FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG
                Config(m(1), m.Skip(2).ToArray)
            Case FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER
                Logger(m(1), m.Skip(2).ToArray)
            Case FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_I2C
                If m(1) = FLECK_MAC_SUBTYPE_I2C.I2C_BUS_SCAN Then
                    Answer(Join({m(0), m(1), CByte(I2CAddresses.Length)}, I2CAddresses))
                Else
                    Ack(False)
                End If
            Case Else
                Ack(False)
        End Select
    End Sub

    Private Sub Config(subtype As Byte, v() As Byte)
        Dim reply() As Byte = Nothing   ' data of a get answer
        Dim ok As Boolean = True        ' a set: ACK or NAK

        Select Case CType(subtype, FLECK_MAC_SUBTYPE_CONFIG)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_REPORT_INTERVAL : reply = BE(ReportInterval, 4)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_REPORT_INTERVAL : ok = v.Length = 4 : If ok Then ReportInterval = U32(v, 0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_POWER_CAL : reply = PowerCal
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_POWER_CAL : ok = v.Length = 4 : If ok Then PowerCal = v
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_POWER_LEVEL : reply = {PowerMw}
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_POWER_LEVEL : ok = v.Length = 1 : If ok Then PowerMw = v(0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_FREQUENCY : reply = BE(Frequency, 4)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_FREQUENCY : ok = v.Length = 4 AndAlso InBand(U32(v, 0)) : If ok Then Frequency = U32(v, 0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_OVERAIR_BAUD : ok = v.Length = 4 : If ok Then DataRate = U32(v, 0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_FRAC_OFFSET : reply = BE(CUInt(FracOffset And &HFFFFFFFFL), 4)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_FRAC_OFFSET : ok = v.Length = 4 : If ok Then FracOffset = CInt(U32(v, 0) - If(v(0) >= &H80, 4294967296L, 0L))
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_SEND_DATA_ON_SAMPLE : reply = {SendDataOnSample}
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_SEND_DATA_ON_SAMPLE : ok = v.Length = 1 : If ok Then SendDataOnSample = v(0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_XYZ : reply = Xyz
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_XYZ : ok = v.Length = 2 : If ok Then Xyz = v
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_TIME : reply = Join(BE(CUInt(UnixNow() + ClockOffset), 4), BE(CUInt(TimeZone And &HFFFFFFFFL), 4))
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_TIME
                ok = v.Length = 4 Or v.Length = 8
                If ok Then ClockOffset = U32(v, 0) - UnixNow()
                If ok And v.Length = 8 Then TimeZone = CInt(U32(v, 4) - If(v(4) >= &H80, 4294967296L, 0L))
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_FBP : reply = Join(BE(Frequency, 4), BE(DataRate, 4), {PowerIndex()})
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_FBP
                ' frequency, data rate, power index (0-3: 1, 5, 25, 100 mW, as the program's
                ' Remote_FBP sends it) and, optionally, a period in seconds
                ok = (v.Length = 9 Or v.Length = 13) AndAlso v(8) <= 3 AndAlso InBand(U32(v, 0))
                If ok Then Frequency = U32(v, 0) : DataRate = U32(v, 4) : PowerMw = {1, 5, 25, 100}(v(8))
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_UNIT_NAME : reply = System.Text.Encoding.ASCII.GetBytes(Name)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_UNIT_NAME : Name = System.Text.Encoding.ASCII.GetString(v)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CODE_1 : ok = v.Length = 3 : If ok Then Code = ToHex(v)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CODE_2 : ok = v.Length = 12 : If ok Then LongCode = ToHex(v)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_CODE_ENTRY
                ' Only the unit with that code answers, awake for five minutes.
                If ToHex(v) <> Code And ToHex(v) <> LongCode Then Return
                AwakeUntil = Date.Now.AddSeconds(300)
                Answer(ListenState())
                Return
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CONFIG_MODE
                ' Keep awake for the given seconds (one or four bytes); with none, back to sleep.
                If v.Length = 0 Then
                    AwakeUntil = Date.Now
                ElseIf v.Length = 1 Or v.Length = 4 Then
                    AwakeUntil = Date.Now.AddSeconds(If(v.Length = 1, v(0), U32(v, 0)))
                Else
                    Ack(False) : Return
                End If
                Answer(ListenState())
                Return
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_IDENTIFY
                Console.WriteLine("   unit " & ID & " flashes its LED")
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_SERIAL : reply = BE(Serial, 4)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_SERIAL : ok = v.Length = 4 : If ok Then Serial = U32(v, 0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_RXMODE : reply = {RxMode}
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_RXMODE : ok = v.Length = 1 AndAlso v(0) <= 3 : If ok Then RxMode = v(0)
            Case FLECK_MAC_SUBTYPE_CONFIG.CONFIG_REBOOT
                AwakeUntil = Date.Now
            Case Else
                ok = False
        End Select

        If reply IsNot Nothing Then
            Answer(Join({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG, subtype}, reply))
        Else
            Ack(ok)
        End If
    End Sub

    Private Sub Logger(subtype As Byte, v() As Byte)
        Dim reply() As Byte = Nothing   ' data of a get answer
        Dim ok As Boolean = True        ' a set: RM echo or NAK

        Select Case CType(subtype, FLECK_MAC_SUBTYPE_LOGGER)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_DATA, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_REQUEST_DATA
                SendRecords(v)
                Return
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_ERASE
                ' Started now, complete a few seconds later (modFleckMAC_messages.Recevied_Logger_Erase).
                Answer({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype, 0})
                Records.Clear()
                Delay += 3000
                Answer({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype, 1})
                Return
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_CONFIG : reply = {ParametersPerRecord, OverwriteOldest}
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_CONFIG
                ok = v.Length >= 1
                If ok Then ParametersPerRecord = v(0)
                If v.Length >= 2 Then OverwriteOldest = v(1)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_INFO
                ' a zero-length field, then the counts of parameter and record entries (LSB first)
                reply = Join({0}, LE(CUInt(Records.Count), 4), LE(CUInt(Records.Count), 4))
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_BUS_CONFIG
                SendTable(If(v.Length >= 1, v(0), BusMode), If(v.Length >= 2, CInt(v(1)), -1))
                Return
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_BUS_CONFIG
                Dim index As Integer = StoreRow(v)
                ok = index >= 0
                If ok Then Answer({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype, v(0), CByte(index)}) : Return
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_BUS_MODE : reply = {BusMode}
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_PSU_IDLE_TIME : reply = BE(IdleTimeMs, 4)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_PSU_IDLE_TIME : ok = v.Length = 4 : If ok Then IdleTimeMs = U32(v, 0)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_LAST_INDEX : reply = BE(CUInt(Math.Max(Records.Count - 1, 0)), 4)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SAMPLE_NOW
                SampleNow()
                Return
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_TABLE_PARAMETER_COUNT
                Dim bus As Byte = If(v.Length >= 1, v(0), BusMode)
                reply = {bus, CByte(Math.Min(ParameterCount(bus), 255))}
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_PULSE_COUNT_CONFIG : reply = Join({PulseMode}, BE(PulseCount, 4))
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_PULSE_COUNT_CONFIG
                ok = (v.Length = 1 Or v.Length = 5) AndAlso v(0) <= 2
                If ok Then PulseMode = v(0)
                If ok And v.Length = 5 Then PulseCount = U32(v, 1)
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_UNIT_CONFIG : reply = UnitConfig()
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_SAMPLE_SYNCHRONISED : reply = {0, SampleSynchronised}
            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_SET_SAMPLE_SYNCHRONISED : ok = v.Length = 1 : If ok Then SampleSynchronised = v(0)
            Case Else
                ok = False
        End Select

        If reply IsNot Nothing Then
            Answer(Join({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype}, reply))
        ElseIf ok Then
            Answer({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, subtype, 0})
        Else
            Ack(False)
        End If
    End Sub

    ''' <summary>
    ''' Stores a bus-config row in the layout the program writes (modModbusConfigTree /
    ''' modSDI12ConfigTree ...DataViewRowToInstruction), from the mode byte on: the mode (0 Modbus,
    ''' 1 SDI-12) becomes the unit's bus mode, the next byte is the row index. Row 0 starts the
    ''' table afresh, so a table written row by row is what a later read returns. winModbusAdd's
    ''' fixed 13-byte table-add record (no parity or name; its index byte is always 0) is added at
    ''' the end instead, so each entry of a preset is kept. Returns the index the row went to
    ''' (past the end: the next one), or -1 for a row it cannot read.
    ''' </summary>
    Private Function StoreRow(v() As Byte) As Integer
        Dim row() As Byte
        If v.Length < 2 OrElse v(0) > 1 Then Return -1
        Dim add As Boolean = v(0) = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS AndAlso v.Length = 11
        If v(0) = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS Then
            ' index, baud(2), address, function, register(2), count(2), data type [, parity, name length, name]
            If v.Length < 11 Then Return -1
            Dim parity As Byte = If(v.Length > 11, v(11), CByte(0))
            Dim name() As Byte = If(v.Length > 12, v.Skip(13).Take(v(12)).ToArray, New Byte() {})
            row = Join(v.Take(11).ToArray, {parity, CByte(name.Length)}, name)
        Else
            ' index, baud(2), address, command length, command, data mask [, name length, name]
            If v.Length < 6 OrElse v.Length < 7 + v(5) Then Return -1
            Dim n As Integer = 7 + v(5)
            Dim name() As Byte = {}
            If v.Length > n AndAlso n + 1 + v(n) <= v.Length Then name = v.Skip(n + 1).Take(v(n)).ToArray
            row = Join(v.Take(n).ToArray, {CByte(name.Length)}, name)
        End If

        Dim table As List(Of Byte()) = Tables(v(0))
        If v(1) = 0 And Not add Then table.Clear()
        If v(1) < table.Count And Not add Then table(v(1)) = row Else table.Add(row)
        row(1) = CByte(table.IndexOf(row))
        BusMode = v(0)
        Return row(1)
    End Function

    ''' <summary>One answer per row, as RDL_CONFIG_PARAMETER_MODBUS reads it back; none gives NAK.</summary>
    Private Sub SendTable(bus As Byte, index As Integer)
        If bus > 1 Then Ack(False) : Return
        Dim rows = Tables(bus)
        If index >= 0 Then rows = rows.Where(Function(r) r(1) = index).ToList
        If rows.Count = 0 Then Ack(False) : Return
        For Each r In rows
            Answer(Join({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_BUS_CONFIG}, r))
        Next
    End Sub

    ''' <summary>Parameters a table yields: Modbus rows not of type Ignore, SDI-12 data-mask bits of D rows.</summary>
    Public Function ParameterCount(bus As Byte) As Integer
        Dim count As Integer = 0
        For Each r In Tables(bus)
            If bus = LOGGER_BUS_MODE.LOGGER_BUS_MODE_MODBUS Then
                If r(10) <> 0 Then count += 1
            Else
                Dim command As String = System.Text.Encoding.ASCII.GetString(r, 6, r(5))
                If command <> "I" And Not command.StartsWith("M") Then
                    For b As Integer = 0 To 7
                        If (r(6 + r(5)) And (1 << b)) <> 0 Then count += 1
                    Next
                End If
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' The records asked for (first and last index, 3 bytes each, or all) as compact data
    ''' payloads of up to four records: first index, last index, count, then per record tenths of
    ''' a second, hundredths, Unix time (LSB first) and the values as LSB-first singles.
    ''' </summary>
    Private Sub SendRecords(v() As Byte)
        Dim first As Integer = 0
        Dim last As Integer = Records.Count - 1
        If v.Length >= 6 Then
            first = CInt(U32({0, v(0), v(1), v(2)}, 0))
            last = Math.Min(last, CInt(U32({0, v(3), v(4), v(5)}, 0)))
        End If
        If first > last Then Ack(False) : Return

        Dim i As Integer = first
        Do While i <= last
            Dim size As Integer = Records(i).Value.Length
            Dim n As Integer = 0
            Dim body As New List(Of Byte)
            Do While i + n <= last AndAlso n < 4 AndAlso Records(i + n).Value.Length = size
                body.AddRange({0, 0})
                body.AddRange(LE(Records(i + n).Key, 4))
                For Each value In Records(i + n).Value
                    body.AddRange(BitConverter.GetBytes(value))
                Next
                n += 1
            Loop
            Answer(Join({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER, FLECK_MAC_SUBTYPE_LOGGER.LOGGER_DATA_COMPACT},
                        BE(CUInt(i), 3), BE(CUInt(last), 3), {CByte(n)}, body.ToArray))
            i += n
        Loop
    End Sub

    ''' <summary>Samples its sensors, logs the record and sends the reading as an RSDC line.</summary>
    Private Sub SampleNow()
        Dim values() As Single = Sample(CUInt(UnixNow() + ClockOffset))
        Records.Add(New KeyValuePair(Of UInteger, Single())(CUInt(UnixNow() + ClockOffset), values))
        Dim line As String = "RSDC: " & ID & ";" & Header() & ";" & Num(ExtSupply) & "," & values.Length
        For Each value In values
            line &= "," & Num(value)
        Next
        Send(line, Delay + 500)
    End Sub

    ''' <summary>Adds count records, every interval seconds up to now.</summary>
    Public Sub LogPastSamples(count As Integer, interval As Integer)
        Dim t As Long = UnixNow() - CLng(count) * interval
        For i As Integer = 1 To count
            Records.Add(New KeyValuePair(Of UInteger, Single())(CUInt(t + i * interval), Sample(CUInt(t + i * interval))))
        Next
    End Sub

    ''' <summary>One value per parameter of the bus in use (at least one), varying with the time.</summary>
    Private Function Sample(time As UInteger) As Single()
        Dim values(Math.Max(ParameterCount(BusMode), 1) - 1) As Single
        For k As Integer = 0 To values.Length - 1
            values(k) = CSng(Math.Round(10 + 5 * k + 2 * Math.Sin(time / 3600.0 + k), 2))
        Next
        Return values
    End Function

    ''' <summary>The notify-announce a unit answers a ping with (modFleckMAC_messages.Received_RM_ANNOUNCE).</summary>
    Private Function Announce() As Byte()
        Dim a(27) As Byte
        a(0) = FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_NOTIFY
        a(1) = FLECK_MAC_SUBTYPE_NOTIFY.NOTIFY_ANNOUNCE
        a(2) = 0                                    ' origin address
        a(19) = Software(2) : a(20) = Software(1) : a(21) = Software(0)
        LE(UnitType, 4).CopyTo(a, 23)
        a(27) = 0                                   ' idle sleep minutes
        Return a
    End Function

    ''' <summary>Receiver state and seconds left awake (modFleckMAC_messages.GetListenBeforeRadioOff).</summary>
    Private Function ListenState() As Byte()
        Dim left As Long = CLng(Math.Max(0, (AwakeUntil - Date.Now).TotalSeconds))
        Dim mode As Byte = If(left > 0, CByte(FleckRxMode.FLECK_RXMODE_NORMAL), RxMode)
        Return Join({FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG, MacConfigTLVs.CONFIG_LISTEN_BEFORE_TALK, mode}, BE(CUInt(left), 4))
    End Function

    ''' <summary>The long unit config (modFleckMAC_messages.Received_Logger_Unit_Config, after &amp;H21 &amp;H14).</summary>
    Private Function UnitConfig() As Byte()
        Dim b As New List(Of Byte)
        b.AddRange(BE(UnitType, 2))
        b.AddRange(BE(SoftwareId, 4))
        b.AddRange(Software)
        b.AddRange(BE(Frequency, 4))
        b.AddRange(BE(SyncWord, 2))
        b.Add(CByte((PowerIndex() << 6) Or (CInt(Battery * 10) And &H3F)))
        b.Add(CByte(Temperature * 2 + 50))
        b.Add(CByte(ExtSupply * 10))
        b.AddRange(BE(CUInt(UnixNow() + ClockOffset), 4))
        b.AddRange(BE(CUInt(TimeZone And &HFFFFFFFFL), 4))
        b.Add(BusMode)
        b.Add(PulseMode)
        b.AddRange(BE(PulseCount, 4))
        b.AddRange(BE(ReportInterval, 4))
        b.AddRange(BE(IdleTimeMs, 4))
        b.Add(SendDataOnSample)
        b.AddRange(BE(CUInt(Records.Count), 4))
        b.Add(ParametersPerRecord)
        b.Add(OverwriteOldest)
        b.Add(RxMode)
        b.Add(CByte(Name.Length))
        b.AddRange(System.Text.Encoding.ASCII.GetBytes(Name))
        b.AddRange(BE(HardwareId, 4))
        b.AddRange(BE(Serial, 4))
        b.Add(SampleSynchronised)
        Return b.ToArray
    End Function

    ''' <summary>The radio's two bands, 863-870 MHz and 902-928 MHz; a frequency outside them gets NAK.</summary>
    Private Shared Function InBand(hz As UInteger) As Boolean
        Return (hz >= 863000000UI And hz <= 870000000UI) Or (hz >= 902000000UI And hz <= 928000000UI)
    End Function

    ''' <summary>The radio power as the index (0-3) the unit config and FBP messages carry.</summary>
    Private Function PowerIndex() As Byte
        Return CByte(If(PowerMw <= 1, 0, If(PowerMw <= 5, 1, If(PowerMw <= 25, 2, 3))))
    End Function

    ''' <summary>A Modbus row as the program writes it, from the mode byte (0) on.</summary>
    Public Shared Function ModbusRow(index As Byte, baud As Integer, parity As Byte, address As Byte, functionCode As Byte,
                                     register As Integer, count As Integer, dataType As Byte, name As String) As Byte()
        Return Join({0, index}, BE(CUInt(baud), 2), {address, functionCode}, BE(CUInt(register), 2), BE(CUInt(count), 2),
                    {dataType, parity, CByte(name.Length)}, System.Text.Encoding.ASCII.GetBytes(name))
    End Function

    ''' <summary>An SDI-12 row as the program writes it, from the mode byte (1) on.</summary>
    Public Shared Function Sdi12Row(index As Byte, baud As Integer, address As String, command As String, mask As Byte, name As String) As Byte()
        Return Join({1, index}, BE(CUInt(baud), 2), {CByte(Asc(address)), CByte(command.Length)}, System.Text.Encoding.ASCII.GetBytes(command),
                    {mask, CByte(name.Length)}, System.Text.Encoding.ASCII.GetBytes(name))
    End Function

    Private Sub Answer(payload() As Byte)
        Send("RM: " & ID & ";" & Header() & ";" & ToHex(payload), Delay)
        Delay += 40
    End Sub

    Private Sub Ack(ok As Boolean)
        Send(If(ok, "ACK", "NAK"), Delay)
        Delay += 40
    End Sub

    ''' <summary>"rssiLocal,rssiRemote;supply" as heard just now.</summary>
    Private Function Header() As String
        Return (RssiLocal + Rnd.Next(-2, 3)) & "," & (RssiRemote + Rnd.Next(-2, 3)) & ";" & Num(Battery)
    End Function

    Private Shared Function Num(value As Double) As String
        Return value.ToString("0.0##", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function BE(value As UInteger, bytes As Integer) As Byte()
        Dim b(bytes - 1) As Byte
        For i As Integer = 0 To bytes - 1
            b(i) = CByte((value >> (8 * (bytes - 1 - i))) And &HFF)
        Next
        Return b
    End Function

    Public Shared Function LE(value As UInteger, bytes As Integer) As Byte()
        Return BE(value, bytes).Reverse.ToArray
    End Function

    Public Shared Function U32(b() As Byte, offset As Integer) As UInteger
        Return (CUInt(b(offset)) << 24) Or (CUInt(b(offset + 1)) << 16) Or (CUInt(b(offset + 2)) << 8) Or CUInt(b(offset + 3))
    End Function

    Public Shared Function Join(ParamArray parts()() As Byte) As Byte()
        Return parts.SelectMany(Function(p) p).ToArray
    End Function

    Public Shared Function ToHex(b() As Byte) As String
        Return String.Concat(b.Select(Function(x) x.ToString("X2")))
    End Function

    ''' <summary>Bytes from hex text, or Nothing when it is not whole hex bytes.</summary>
    Public Shared Function FromHex(hex As String) As Byte()
        hex = hex.Trim
        If hex.Length Mod 2 <> 0 Then Return Nothing
        Dim b(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            If Not Byte.TryParse(hex.Substring(2 * i, 2), Globalization.NumberStyles.HexNumber, Nothing, b(i)) Then Return Nothing
        Next
        Return b
    End Function
End Class
