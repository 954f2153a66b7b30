''' <summary>
''' Stands in for the radio attached to the program's serial port (a config tool or a data
''' gateway) and, through it, for a few remote units reached by radio (RemoteUnit.vb). It sits on
''' one end of a socat pseudo-terminal pair; the program opens the other end.
'''
'''   mono DeviceStandIn.exe PTY [config|gateway] [SERVER]
'''
''' Each command line (ending CR LF) gets one bare line back, ending CR LF, with no echo. The radio
''' keeps its settings as state: "ATX=v" stores v and answers "OK", "ATX?" answers the stored
''' value (ATFRACO? as "FRAC OFFSET v", which the program's parser matches), a bare command
''' such as AT+CSQ answers its value too, and a command the chosen kind does not have answers
''' "ERROR". ATRM=, ATRTCMD= and ATRLM= carry a hex MAC message by radio to the units (ATCD=
''' picks the destination); their answers are the units' own "RM: ..." / "ACK" / "NAK" /
''' "RSDC: ..." lines, sent a little later.
'''
''' Heartbeat: the data gateway, on ATGWTQ with its cellular module on (ATGSMEN 1), sends
'''   GET http://HOST:PORT/api/gateway/heartbeat/?serial=SERIAL
''' to the HOST:PORT in its ATSOCKET1 setting (at start SERVER, default 127.0.0.1:8080), where
''' SERIAL is its ATSERIAL value in decimal, as the program's settings window asks
''' /api/gateway/updated/ about it (and sends it to key_set).
''' </summary>
Module DeviceStandIn

    Private Kind As String = "config"
    Private LineIn As FileStream
    Private LineOut As FileStream
    Private ReadOnly Outbox As New List(Of KeyValuePair(Of Date, String))

    ''' <summary>The attached radio's settings, by command name (ATF= and ATF? are "F").</summary>
    Private State As Dictionary(Of String, String)
    Private Factory As Dictionary(Of String, String)
    ''' <summary>
    ''' The gateway's real-time clock, as seconds ahead of the PC's UTC clock: it starts an hour
    ''' slow, so the settings window shows it "Incorrect" until Set to UTC (ATRTC=) puts it right.
    ''' </summary>
    Private RtcOffset As Long = -3600
    Public Units As New List(Of RemoteUnit)

    Sub Main(args() As String)
        If args.Length < 1 Then
            Console.WriteLine("usage: mono DeviceStandIn.exe PTY [config|gateway] [SERVER host:port]")
            Environment.Exit(2)
        End If
        If args.Length > 1 Then Kind = args(1).ToLower
        Dim server As String = If(args.Length > 2, args(2), "127.0.0.1:8080")

        If Kind = "gateway" Then
            Factory = New Dictionary(Of String, String) From {
                {"UT", "DATA GATEWAY"}, {"HWID", "05-1026-001"}, {"SOFT", "1.1.5;2.1.3"}, {"ID", "3337001"},
                {"SERIAL", "0x0001E240"}, {"UNAME", "Gateway North"}, {"F", "869450000"}, {"PL", "25"},
                {"RXMODE", "2"}, {"RSSI", "-97"}, {"VERB", "2"}, {"CD", ""}, {"KEY", ""}, {"GWTQP", "3600"},
                {"GSMEN", "1"}, {"ICCID", "8944501234567890123"}, {"SIM", "1"}, {"APN", "iot.1nce.net"},
                {"+URAT", "7,9"}, {"SOCKET1", server}, {"+CSQ", "18,99"}, {"SATEN", "0"}, {"SATFI", "1"},
                {"#+CGMM", "IRIDIUM 9603"}, {"SUPPLIES", "3712,3650,12100,85,5200,1,1,1"}}
        Else
            Kind = "config"
            Factory = New Dictionary(Of String, String) From {
                {"UT", "CONFIG TOOL"}, {"HWID", "05-1004-001"}, {"SOFT", "2.1.3"}, {"ID", "3338001"},
                {"LOCK", "1"}, {"UA", ""}, {"CD", ""}, {"RADIOBAUD", "2400"}, {"RXMODE", "1"}, {"PKTMODE", "2"},
                {"PKTMODET", "1"}, {"ATML", "3"}, {"HTTL", "3"}, {"TXMODE", "1"}, {"SYNC", "0xE64C"},
                {"F", "869450000"}, {"VERB", "2"}, {"PL", "25"}, {"POW1", "5"}, {"POW5", "12"},
                {"POW25", "19"}, {"POW100", "26"}, {"FRACO", "0"}}
        End If
        State = New Dictionary(Of String, String)(Factory)

        ' The remote units' state at start; everything else they answer comes from it.
        Dim u As RemoteUnit
        u = New RemoteUnit With {.ID = "3339332", .Code = "1A2B3C", .LongCode = "0123456789ABCDEF01234567",
            .UnitType = TYPES.TYPE_DATA_SLAVE, .Name = "Borehole 1", .Serial = 1001, .RssiLocal = -68, .RssiRemote = -71, .Battery = 3.61}
        u.Tables(0).Add(RemoteUnit.ModbusRow(0, 9600, 0, 1, 3, &H100, 2, 5, "Level"))
        u.Tables(0).Add(RemoteUnit.ModbusRow(1, 9600, 0, 1, 4, &H2, 1, 1, "Temperature"))
        u.LogPastSamples(24, 3600)
        Units.Add(u)
        u = New RemoteUnit With {.ID = "3339417", .Code = "4D5E6F", .LongCode = "89ABCDEF0123456789ABCDEF",
            .UnitType = TYPES.TYPE_MINI_DATA_SLAVE, .Name = "River Gauge", .Serial = 1002, .RssiLocal = -84, .RssiRemote = -86, .Battery = 3.42, .BusMode = LOGGER_BUS_MODE.LOGGER_BUS_MODE_SDI12}
        u.Tables(1).Add(RemoteUnit.Sdi12Row(0, 1200, "0", "M", 0, "Measure"))
        u.Tables(1).Add(RemoteUnit.Sdi12Row(1, 1200, "0", "D0", 3, "Stage"))
        u.LogPastSamples(12, 900)
        Units.Add(u)
        Units.Add(New RemoteUnit With {.ID = "3340051", .Code = "7A8B9C", .LongCode = "FEDCBA9876543210FEDCBA98",
            .UnitType = TYPES.TYPE_DATA_SLAVE, .Name = "Pump House", .Serial = 1003, .RssiLocal = -93, .RssiRemote = -95, .Battery = 3.55,
            .RxMode = FleckRxMode.FLECK_RXMODE_NORMAL})

        LineIn = New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        LineOut = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim sender As New Thread(AddressOf SendDue) With {.IsBackground = True}
        sender.Start()
        Console.WriteLine("Device stand-in (" & Kind & ") on " & args(0))

        Dim buffer(255) As Byte
        Dim text As String = ""
        Do
            Dim n As Integer = LineIn.Read(buffer, 0, buffer.Length)
            If n <= 0 Then Thread.Sleep(20) : Continue Do
            text &= System.Text.Encoding.ASCII.GetString(buffer, 0, n)
            Dim p As Integer = text.IndexOfAny({vbCr(0), vbLf(0)})
            Do While p >= 0
                Dim cmd As String = text.Substring(0, p)
                text = text.Substring(p + 1)
                If cmd.Length > 0 Then Command(cmd)
                p = text.IndexOfAny({vbCr(0), vbLf(0)})
            Loop
        Loop
    End Sub

    ''' <summary>Answers one command line from the program.</summary>
    Private Sub Command(cmd As String)
        Console.WriteLine("<- " & cmd)
        If Not cmd.ToUpper.StartsWith("AT") Then Send("ERROR") : Return

        Dim body As String = cmd.Substring(2)
        Dim key As String = body
        Dim value As String = Nothing
        Dim p As Integer = body.IndexOf("=")
        If p >= 0 Then
            key = body.Substring(0, p)
            value = body.Substring(p + 1)
        ElseIf body.EndsWith("?") Then
            key = body.Substring(0, body.Length - 1)
        End If
        key = key.ToUpper
        If key = "DR" Then key = "RADIOBAUD" ' ATDR and ATRADIOBAUD are the same radio data rate

        Select Case key
            Case ""
                Send("OK")
            Case "RM", "RTCMD", "RLM"
                If value Is Nothing Then Send("ERROR") Else Radio(key, value)
            Case "&Y8"
                State = New Dictionary(Of String, String)(Factory)
                Send("OK")
            Case "RESTART", "SLEEP"
                Send("OK")
            Case "ANNOUNCE"
                If Kind = "config" Then Send("OK") Else Send("ERROR")
            Case "GWHB1", "GWHB2"
                If Kind = "gateway" Then Send("OK") Else Send("ERROR")
            Case "GWTQ"
                If Kind = "gateway" Then Send("OK") : Heartbeat() Else Send("ERROR")
            Case "POW"
                If Kind = "config" AndAlso value Is Nothing Then
                    Send(State("POW1") & ", " & State("POW5") & ", " & State("POW25") & ", " & State("POW100"))
                Else
                    Send("ERROR")
                End If
            Case "RTC"
                If Kind <> "gateway" Then
                    Send("ERROR")
                ElseIf value Is Nothing Then
                    Send(CStr(UnixNow() + RtcOffset))
                ElseIf IsNumeric(value) Then
                    RtcOffset = CLng(value) - UnixNow()
                    Send("OK")
                Else
                    Send("ERROR")
                End If
            Case Else
                If Not State.ContainsKey(key) Then
                    Send("ERROR")
                ElseIf value IsNot Nothing Then
                    ' An empty ATHWID= clears the ID written over the part number (the program's
                    ' reset does this), leaving the part number the radio was made with.
                    If key = "HWID" AndAlso value = "" Then value = Factory("HWID")
                    State(key) = value
                    Send("OK")
                ElseIf key = "FRACO" Then
                    Send("FRAC OFFSET " & State(key))
                Else
                    Send(State(key))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Carries a MAC message by radio. ATRM and ATRTCMD reach the destination unit (ATCD) only
    ''' while its receiver is on; ATRLM's long preamble also wakes sleeping units and, with no
    ''' destination set, reaches every unit. The radio itself answers nothing.
    ''' </summary>
    Private Sub Radio(verb As String, hex As String)
        Dim data() As Byte = RemoteUnit.FromHex(hex)
        If data Is Nothing OrElse data.Length < 2 Then Send("ERROR") : Return

        Dim destination As String = State("CD").Replace(",", "-")
        Dim targets As List(Of RemoteUnit)
        If destination = "" Or destination = "255" Then
            targets = If(verb = "RLM", Units, New List(Of RemoteUnit))
        Else
            targets = Units.FindAll(Function(x) x.ID = destination)
        End If

        Dim delay As Integer = 60
        For Each u In targets
            If verb = "RLM" OrElse u.Awake Then u.Receive(data, verb = "RLM", delay)
            delay += 350
        Next
    End Sub

    Private Sub Heartbeat()
        Dim socket As String = State("SOCKET1").Trim
        If State("GSMEN") <> "1" Or socket = "" Then
            Console.WriteLine("   heartbeat not sent (cellular off or no socket)")
            Return
        End If
        Dim serial As String = State("SERIAL")
        If serial.StartsWith("0x") Then serial = serial.Substring(2)
        serial = CStr(Convert.ToInt64(serial, 16))
        Dim url As String = "http://" & socket & "/api/gateway/heartbeat/?serial=" & Uri.EscapeDataString(serial)
        ThreadPool.QueueUserWorkItem(Sub()
                                         Try
                                             Dim request As Net.WebRequest = Net.WebRequest.Create(url)
                                             request.Timeout = 5000
                                             request.GetResponse().Close()
                                             Console.WriteLine("   heartbeat sent: " & url)
                                         Catch ex As Exception
                                             Console.WriteLine("   heartbeat to " & url & " failed: " & ex.Message)
                                         End Try
                                     End Sub)
    End Sub

    Public Function UnixNow() As Long
        Return (Date.UtcNow - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).Ticks \ TimeSpan.TicksPerSecond
    End Function

    ''' <summary>Sends a line to the program now, or after delay_ms (a unit's radio answer).</summary>
    Public Sub Send(line As String, Optional delay_ms As Integer = 0)
        If delay_ms <= 0 Then
            SendNow(line)
        Else
            SyncLock Outbox
                Outbox.Add(New KeyValuePair(Of Date, String)(Date.Now.AddMilliseconds(delay_ms), line))
            End SyncLock
        End If
    End Sub

    Private Sub SendNow(line As String)
        SyncLock LineOut
            Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(line & vbCrLf)
            LineOut.Write(bytes, 0, bytes.Length)
            LineOut.Flush()
        End SyncLock
        Console.WriteLine("-> " & line)
    End Sub

    ''' <summary>Sends the delayed lines as they fall due, earliest first.</summary>
    Private Sub SendDue()
        Do
            Dim due As New List(Of KeyValuePair(Of Date, String))
            SyncLock Outbox
                due = Outbox.Where(Function(x) x.Key <= Date.Now).OrderBy(Function(x) x.Key).ToList
                For Each item In due
                    Outbox.Remove(item)
                Next
            End SyncLock
            For Each item In due
                SendNow(item.Value)
            Next
            Thread.Sleep(2)
        Loop
    End Sub

End Module
