' Stands in for the gateway web server (the data portal the data gateway reports to), which cannot
' be had here. An HttpListener on 127.0.0.1 at the port given on the command line (default 8080);
' its state lives in memory for the run:
'   GET /api/gateway/key_set/?api_key=&user_key=&serial=  stores the key for the serial and answers
'       "success"; a missing field, or a key that is not 8-16 hex characters, gets "error: ..."
'       (status 200, so the program shows the reason).
'   GET /api/gateway/heartbeat/?serial=  records a heartbeat for the serial now (the device
'       stand-in sends it on ATGWTQ) and answers "ok".
'   GET /api/gateway/updated/?serial=  answers {"updated_at": "yyyy-MM-ddTHH:mm:ssZ"}, the UTC time
'       of the serial's last heartbeat; a serial with none gets 404 "no heartbeat for <serial>".
' Test Remote Connection asks for the updated address over https on port 443: the start command
' puts TLS in front of this (stubs/serve-tls.sh).
Module ServerStandIn

    ReadOnly Keys As New Dictionary(Of String, String)
    ReadOnly Heartbeats As New Dictionary(Of String, DateTime)

    Sub Main(args As String())
        Dim port As Integer = 8080
        If args.Length > 0 Then port = CInt(args(0))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("ServerStandIn: listening on http://127.0.0.1:" & port & "/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("ServerStandIn: " & ex.Message)
            End Try
        Loop
    End Sub

    Sub Answer(context As HttpListenerContext)
        Dim query = context.Request.QueryString
        Dim path As String = context.Request.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant()
        Dim serial As String = query("serial")
        Dim status As Integer = 200
        Dim body As String

        Select Case path
            Case "/api/gateway/key_set"
                Dim key As String = query("user_key")
                If String.IsNullOrEmpty(query("api_key")) OrElse String.IsNullOrEmpty(key) OrElse String.IsNullOrEmpty(serial) Then
                    body = "error: api_key, user_key and serial are required"
                ElseIf Not Regex.IsMatch(key, "^[0-9A-Fa-f]{8,16}$") Then
                    body = "error: user_key must be 8 to 16 hexadecimal characters"
                Else
                    Keys(serial) = key
                    body = "success"
                End If
            Case "/api/gateway/heartbeat"
                If String.IsNullOrEmpty(serial) Then
                    status = 400
                    body = "error: serial is required"
                Else
                    Heartbeats(serial) = DateTime.UtcNow
                    body = "ok"
                End If
            Case "/api/gateway/updated"
                If Not String.IsNullOrEmpty(serial) AndAlso Heartbeats.ContainsKey(serial) Then
                    body = "{""updated_at"": """ & Heartbeats(serial).ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", CultureInfo.InvariantCulture) & """}"
                Else
                    status = 404
                    body = "no heartbeat for " & serial
                End If
            Case Else
                status = 404
                body = "not found"
        End Select

        Console.WriteLine("ServerStandIn: " & context.Request.HttpMethod & " " & context.Request.Url.PathAndQuery & " -> " & status & " " & body)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.ContentType = If(body.StartsWith("{"), "application/json", "text/plain")
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
