Imports System.Net
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

Namespace AlveLix
''' <summary>
''' Lets an operator read, edit and write back the attached unit's settings through AT-style
''' commands sent with AttachedDevice_Command, and shows its identity, software, cellular, satellite
''' and power status. Read All clears the form and runs ReadAll, which wakes the cellular module if
''' needed before querying each value; Write All sends every enabled field, then triggers Read All
''' so the form shows what the unit kept. Paired helpers translate the frequency, transfer period
''' and access technology combo boxes both ways. The connection test and security-key change also
''' talk to the data server over HTTP, and each long operation disables the action buttons until it
''' ends.
''' </summary>
Public Class winAttachedDeviceSettings
    ''' <summary>
    ''' ReadAll waits this long, with a progress bar, after switching the cellular module on and
    ''' before checking that it came up.
    ''' </summary>
    Private Const PERIOD_WAIT_FOR_CELLULAR_MODULE_POWER_ON_MS As Integer = 20000
    ''' <summary>
    ''' Inclusive lower bound on the security key length checked in cmdSetSecurityKey_Click.
    ''' </summary>
    Private Const SECURITY_KEY_LENGTH_MINIMUM = 8
    ''' <summary>
    ''' Inclusive upper bound; with the minimum, a key of 8 to 16 hex characters is accepted.
    ''' </summary>
    Private Const SECURITY_KEY_LENGTH_MAXIMUM = 16
    ''' <summary>
    ''' Menu caption to APN string; PopulateAPNContextList builds the APN context menu from these
    ''' entries, so adding a pair here adds a menu item.
    ''' </summary>
    Dim APNDictionary As New Dictionary(Of String, String) From {
        {"1NCE", "iot.1nce.net"},
        {"Vodafone UK", "web.vodafone.co.uk"},
        {"Vodafone", "internet.vodafone.com"},
        {"POD", "data641003"}
    }

    ''' <summary>
    ''' Rebuilds the frequency list for the band that frequency_hz falls in and selects the entry
    ''' equal to it; a value matching no entry leaves nothing selected and the text empty.
    ''' </summary>
    Public Sub populate_frequency(frequency_hz As UInteger)
        Try
            cmbFrequency.Items.Clear()
            Dim frequency_string As String = ""
            ' Values up to 869.975 MHz use the 869 list, up to 927.975 MHz the 915 list; anything
            ' higher leaves the list empty.
            If frequency_hz <= 869975000 Then
                For Each frequency In DEFAULT_FREQUENCIES_869
                    ' List entries are in MHz with three decimals, which is why the match below
                    ' multiplies by one million to compare against hertz.
                    frequency_string = Format(frequency, "000.000") + " MHz"
                    cmbFrequency.Items.Add(frequency_string)
                    If frequency * 1000000 = frequency_hz Then
                        cmbFrequency.SelectedIndex = cmbFrequency.Items.Count - 1
                    End If
                Next
            ElseIf frequency_hz <= 927975000 Then
                For Each frequency In DEFAULT_FREQUENCIES_915
                    frequency_string = Format(frequency, "000.000") + " MHz"
                    cmbFrequency.Items.Add(frequency_string)
                    If frequency * 1000000 = frequency_hz Then
                        cmbFrequency.SelectedIndex = cmbFrequency.Items.Count - 1
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reverses populate_frequency's formatting: "916.000 MHz" loses its suffix, parses to 916.0
    ''' and becomes 916000000 Hz; returns False and leaves frequency_hz untouched when the text is
    ''' not a number.
    ''' </summary>
    Private Function convert_frequency_combobox_to_hz(cmb As ComboBox, ByRef frequency_hz As UInteger) As Boolean
        Dim temp As Double
        If Double.TryParse(cmb.Text.Replace(" MHz", ""), temp) Then
            ' CType to UInteger rounds, so small floating errors from the multiplication do not
            ' drop a hertz.
            frequency_hz = CType(temp * 1000000, UInteger)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Used only for transfer periods that match no preset. Only the two largest non-zero units are
    ''' shown: 5430 s gives "1 hours 30 minutes" (the 30 seconds are dropped), 90 s gives "1 minutes
    ''' 30 seconds", 45 s gives "45 seconds".
    ''' </summary>
    Private Function describe_period_seconds(period_seconds As UInteger) As String
        Dim response As String
        Dim hours As UInteger = period_seconds \ 3600
        Dim minutes As UInteger = (period_seconds Mod 3600) \ 60
        Dim seconds As UInteger = period_seconds Mod 60

        If hours > 0 Then
            response = hours & " hours"
            If minutes > 0 Then
                response &= " " & minutes & " minutes"
            End If
        ElseIf minutes > 0 Then
            response = minutes & " minutes"
            If seconds > 0 Then
                response &= " " & seconds & " seconds"
            End If
        Else
            response = seconds & " seconds"
        End If
        Return response
    End Function

    ''' <summary>
    ''' Selects the preset whose seconds match; any other value is written into the combo text with
    ''' a " (Custom)" suffix, e.g. 7200 becomes "2 hours (Custom)".
    ''' </summary>
    Private Sub populate_data_transfer_period(period_seconds As UInteger)
        If period_seconds = 0 Then
            cmbDataTransferPeriod.SelectedIndex = 0
        ElseIf period_seconds = 1800 Then
            cmbDataTransferPeriod.SelectedIndex = 1
        ElseIf period_seconds = 3600 Then
            cmbDataTransferPeriod.SelectedIndex = 2
        ElseIf period_seconds = 21600 Then
            cmbDataTransferPeriod.SelectedIndex = 3
        Else
            cmbDataTransferPeriod.Text = describe_period_seconds(period_seconds) & " (Custom)"
        End If
    End Sub
    ''' <summary>
    ''' Inverse of populate_data_transfer_period; the " (Custom)" suffix is removed first so "6
    ''' hours (Custom)" still maps to 21600.
    ''' </summary>
    Private Function convert_data_transfer_period_combobox_to_seconds(cmb As ComboBox, ByRef period_seconds As UInteger) As Boolean
        Dim compare As String = cmb.Text.Replace(" (Custom)", "")
        Select Case compare
            Case "Immediately"
                period_seconds = 0
                Return True
            Case "30 minutes"
                period_seconds = 1800
                Return True
            Case "1 hour"
                period_seconds = 3600
                Return True
            Case "6 hour", "6 hours"
                period_seconds = 21600
                Return True
            ' A custom text such as "2 hours (Custom)" lands here, so WriteAll leaves the unit's
            ' period unchanged rather than sending a guess.
            Case Else
                ' We don't support anything else
                Return False
        End Select
    End Function

    Private Sub winAttachedDeviceSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets the form see Ctrl+Z and Ctrl+L in its KeyDown handler before the focused control
        ' does.
        Me.KeyPreview = True
        Me.Text = device_type_description_string(AttachedDevice.HardwareIdString) & " Settings"
        ' Transfer period and APN are editable only in admin mode; WriteAll tests Enabled, so in
        ' normal mode these two values are never written.
        cmbDataTransferPeriod.Enabled = GlobalAdminMode
        txtCellularAPNName.Enabled = GlobalAdminMode
        If Not GlobalAdminMode Then
            ' The narrower width hides the right-hand column (power status and the dev buttons)
            ' for non-admin users.
            Me.Width = 580
        End If
        ' Nothing is read from the unit on load; the form starts blank until Read All is pressed.
        ClearForm()
        PopulateAPNContextList()
    End Sub

    ''' <summary>
    ''' Sends each editable value to the unit in a fixed order, skipping disabled controls and texts
    ''' that fail to convert.
    ''' </summary>
    Private Sub WriteAll()
        Me.Cursor = Cursors.WaitCursor
        ' Buttons stay disabled for the duration so another read or write cannot interleave
        ' commands with this one.
        DisableFormElements()
        If txtUnitName.Enabled Then
            AttachedDevice_SetUnitName(txtUnitName.Text)
        End If
        If cmbFrequency.Enabled Then
            Dim frequency_hz As UInteger = 0
            If convert_frequency_combobox_to_hz(cmbFrequency, frequency_hz) Then
                AttachedDevice_SetFrequency(frequency_hz)
            End If
        End If
        If cmbDataTransferPeriod.Enabled Then
            Dim period_seconds As UInteger = 0
            If convert_data_transfer_period_combobox_to_seconds(cmbDataTransferPeriod, period_seconds) Then
                AttachedDevice_Command("ATGWTQP=" & period_seconds.ToString(), 1000)
            End If
        End If
        ' Write the APN Name
        If txtCellularAPNName.Enabled Then
            AttachedDevice_Command("ATAPN=" & txtCellularAPNName.Text, 1000)
        End If
        ' Write the Cellular Access Technology
        Dim communication_method As String = cmbCellularAccessTechnology.Text
        communication_method = encode_URAT_data(communication_method)
        ' Written whenever one is shown, whatever the mode; "LTE-M; 2G" is sent as "AT+URAT=7,9".
        If Len(communication_method) > 0 Then AttachedDevice_Command("AT+URAT=" & communication_method, 1000)

        ' Write the Cellular Data Server Socket
        If txtCellularDataServerSocket.Enabled Then
            Dim socket_text As String = txtCellularDataServerSocket.Text.Trim()
            ' "Not set" is what ReadAll shows for an empty socket, so it is written back as empty.
            If Len(socket_text) > 0 AndAlso socket_text <> "Not set" Then
                AttachedDevice_Command("ATSOCKET1=" & socket_text, 1000)
            Else
                ' An empty or blank socket field sends the command with no value.
                AttachedDevice_Command("ATSOCKET1=", 1000)
            End If
        End If

        Me.Cursor = Cursors.Default
        ' Re-enabling here is what lets cmdWriteAll_Click's PerformClick on cmdReadAll take
        ' effect, since a disabled button ignores PerformClick.
        EnableFormElements()
    End Sub
    ''' <summary>
    ''' Blanks every displayed value and returns both radio toggle buttons to "Unknown"; run before
    ''' each read so values from an earlier read or another unit do not remain if a query fails.
    ''' </summary>
    Private Sub ClearForm()
        txtUnitType.Text = ""
        txtUID.Text = ""
        txtSerial.Text = ""
        txtMainSoftware.Text = ""
        txtFleckSoftware.Text = ""

        txtUnitName.Text = ""

        ' Clearing the selection alone can leave text in an editable combo box, so the text is
        ' cleared as well.
        cmbFrequency.SelectedIndex = -1
        cmbFrequency.Text = ""

        cmbDataTransferPeriod.SelectedIndex = -1
        cmbDataTransferPeriod.Text = ""

        txtCellularICCID.Text = ""
        txtCellularAPNName.Text = ""
        cmbCellularAccessTechnology.Text = ""

        txtCellularDataServerSocket.Text = ""
        txtCellularSignalPower.Text = ""
        txtSatelliteModule.Text = ""

        txtBatteryVotlage.Text = ""
        txtExternalVoltage.Text = ""
        txtBatteryVoltageOffload.Text = ""
        txtBatteryChargeCurrent.Text = ""
        txtChargingActive.Text = ""
        txtInternalSolarConnectorMated.Text = ""
        txtExternalSupplyPresent.Text = ""

        txtRTCC.Text = ""
        ' The RTCC tooltip is only set by a successful read, so it is cleared here too.
        ToolTip1.SetToolTip(txtRTCC, "")

        CellularIsCleared()
        SatelliteIsCleared()
    End Sub

    Private Sub cmdReadAll_Click(sender As Object, e As EventArgs) Handles cmdReadAll.Click
        ClearForm()
        ReadAll()
    End Sub

    Private Sub cmdWriteAll_Click(sender As Object, e As EventArgs) Handles cmdWriteAll.Click
        ' A form that no Read All has filled would write its blanks over the unit's settings.
        If txtUID.Text = "" Then
            MyMsgBox("Please read the unit settings first.", vbExclamation, "Error")
            Exit Sub
        End If
        WriteAll()
        ' Reading straight after the write shows what the unit actually stored, including values
        ' it rejected.
        cmdReadAll.PerformClick()
    End Sub

    ''' <summary>
    ''' Developer-only way to set the serial, offered only while the displayed serial is present but
    ''' does not give a positive value through Hex2Dec.
    ''' </summary>
    Private Sub txtSerial_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles txtSerial.MouseDoubleClick
        If GlobalDevMode Then
            Dim response As String = txtSerial.Text
            If Len(response) <> 0 AndAlso Hex2Dec(response) <= 0 Then
                response = GetUserInput("Serial", response)
                Dim words() As String
                words = Split(response, ",")
                For i As Integer = 0 To UBound(words)
                    words(i) = Trim(words(i))
                Next
                ' Exactly four comma-separated fields are taken as a pasted fixture line and only
                ' the first field is kept.
                If UBound(words) = 3 Then ' Entered fixture data, big old string
                    response = words(0)
                End If
                ' A cancelled dialog returns Nothing, whose length is 0, so nothing is written.
                If Len(response) Then
                    If response.StartsWith("0x") Then
                        response = response.Substring(2)
                    End If
                    If Len(response) Then
                        If Hex2Dec(response) > 0 Then
                            txtSerial.Text = response
                            ' The text box holds the serial without a prefix, matching ReadAll,
                            ' while the unit is sent the "0x" form.
                            AttachedDevice_SetSerial("0x" & response)
                        Else
                            MsgBox("Invalid Serial Number", vbExclamation, "Error")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows winUserInput modally, centred over this window; returns the entered value on OK and
    ''' Nothing otherwise, so callers must check for Nothing.
    ''' </summary>
    Private Function GetUserInput(ByVal title As String, Optional ByVal starting_value As String = "", Optional ByVal ShowGenerateButton As Boolean = False) As String
        Dim user_input As New winUserInput With {
            .Value = starting_value,
            .Title = title,
            .StartPosition = FormStartPosition.Manual
        }
        user_input.Location = New Point(Me.Location.X + (Me.Width - user_input.Width) \ 2, Me.Location.Y + (Me.Height - user_input.Height) \ 2)
        user_input.cmdGenerate.Visible = ShowGenerateButton
        If user_input.ShowDialog() = DialogResult.OK Then
            Return user_input.Value
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' True only when every character is 0-9, A-F or a-f; an empty string returns True, so callers
    ''' check length separately.
    ''' </summary>
    Private Function isHexString(ByVal s As String) As Boolean
        For Each c As Char In s
            If Not (Char.IsDigit(c) Or (c >= "A"c And c <= "F"c) Or (c >= "a"c And c <= "f"c)) Then
                Return False
            End If
        Next
        Return True
    End Function


    Private Sub NCEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NCEToolStripMenuItem.Click
        txtCellularAPNName.Text = APNDictionary("1NCE")
    End Sub

    Private Sub VodafoneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VodafoneToolStripMenuItem.Click
        txtCellularAPNName.Text = APNDictionary("Vodafone")
    End Sub

    Private Sub VodafoneUKToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VodafoneUKToolStripMenuItem.Click
        txtCellularAPNName.Text = APNDictionary("VodafoneUK")
    End Sub

    Private Sub PODToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PODToolStripMenuItem.Click
        txtCellularAPNName.Text = APNDictionary("POD")
    End Sub

    ''' <summary>
    ''' Turns the unit's comma list of access technology codes into the combo text: "7,9" becomes
    ''' "LTE-M; 2G". Unknown codes, including any error text, are passed through as they are.
    ''' </summary>
    Private Function decode_URAT_data(input_data_string As String) As String
        Dim input_data = Split(input_data_string, ",")
        Dim output_data As String = ""
        Dim new_string As String = ""
        For Each item In input_data
            Dim temp As String = Trim(item)
            If temp = "7" Then
                new_string = "LTE-M"
            ElseIf temp = "8" Then
                new_string = "NB-IoT"
            ElseIf temp = "9" Then
                new_string = "2G"
            Else
                new_string = temp
            End If
            If Len(output_data) > 0 Then
                output_data = output_data & "; "
            End If
            output_data = output_data & new_string
        Next
        Return output_data
    End Function

    ''' <summary>
    ''' Inverse of decode_URAT_data: "NB-IoT; LTE-M; 2G" becomes "8,7,9", with the order kept
    ''' because the unit receives the list as written. Unrecognised entries are passed through
    ''' trimmed.
    ''' </summary>
    Private Function encode_URAT_data(input_data_string As String) As String
        Dim input_data = Split(input_data_string, ";")
        Dim output_data As String = ""
        Dim new_string As String = ""
        For Each item In input_data
            Dim temp As String = Trim(item)
            If temp = "LTE-M" Then
                new_string = "7"
            ElseIf temp = "NB-IoT" Then
                new_string = "8"
            ElseIf temp = "2G" Then
                new_string = "9"
            Else
                new_string = Trim(temp)
            End If
            If Len(output_data) > 0 Then
                output_data = output_data & ","
            End If
            output_data = output_data & new_string
        Next
        Return output_data
    End Function

    ''' <summary>
    ''' Windows Forms timer, so Tick only runs on the UI thread while the wait loop in
    ''' cmdTestRemoteConnection_Click pumps messages.
    ''' </summary>
    Dim WithEvents UpdatedAtWaitTimer As New Timer
    ''' <summary>
    ''' Seconds after UpdatedAtStart at which polling gives up; reset to 30 on every test.
    ''' </summary>
    Dim UpdatedAtTimeout As Integer = 30
    Dim UpdatedAtStart As DateTime
    Dim UpdatedAtSerial As String
    ''' <summary>
    ''' Result of the test: seconds between now and the server's updated_at when found, 0 when the
    ''' wait timed out.
    ''' </summary>
    Dim UpdatedAtElapsedTime As Long = 0
    ''' <summary>
    ''' Host from the unit's socket setting plus the API path; set by the click handler and read by
    ''' GetUpdatedAtElapsedTime on each tick.
    ''' </summary>
    Dim socket_url As String = ""
    ''' <summary>
    ''' Tests the link by making the unit send data, then polling the data server until it reports
    ''' an update for this serial within the last 30 seconds.
    ''' </summary>
    Private Sub cmdTestRemoteConnection_Click(sender As Object, e As EventArgs) Handles cmdTestRemoteConnection.Click
        Me.Cursor = Cursors.WaitCursor
        DisableFormElements()
        Dim response As String = AttachedDevice_Command("ATSOCKET1?", 1000)
        If response = "" Then
            MyMsgBox("Please set the Cellular Data Server Socket before testing the remote connection.", vbExclamation, "Error")
            EnableFormElements()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Only the part before the first colon is kept, so "host:1234" is checked and polled as
        ' "host".
        Dim words = Split(response, ":")
        socket_url = words(0)
        If Not IsValidIPAddress(socket_url) AndAlso Not IsValidDomainName(socket_url) Then
            MyMsgBox("The Cellular Data Server Socket is not a valid IP address or domain name." & vbCrLf & "Please correct it before testing the remote connection.", vbExclamation, "Error")
            EnableFormElements()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        socket_url &= "/api/gateway/updated/"
        AttachedDevice_Command("ATGWHB1", 1000)
        AttachedDevice_Command("ATGWHB2", 1000)
        Sleep(1000)
        AttachedDevice_Command("ATGWTQ", 1000)
        Dim serial As String = txtSerial.Text.Trim()
        ' The box holds hex, with or without "0x", so the server is asked about the serial in the
        ' decimal form that cmdSetSecurityKey_Click sends it.
        If serial.StartsWith("0x") Then
            serial = Hex2Dec(serial.Substring(2))
        Else
            serial = Hex2Dec(serial)
        End If
        UpdatedAtSerial = serial

        UpdatedAtElapsedTime = 0
        UpdatedAtStart = Now()
        UpdatedAtTimeout = 30
        ' Polls every 2 seconds; with a 30 second timeout that is about 15 requests at most.
        UpdatedAtWaitTimer.Interval = 2000
        UpdatedAtWaitTimer.Enabled = True
        ' Wait for a minute
        While UpdatedAtElapsedTime < 60 AndAlso UpdatedAtWaitTimer.Enabled
            Application.DoEvents()
        End While
        ' A time difference of exactly 0 s is taken as no success, because 0 is also the timeout
        ' value; a timeout shows no message at all.
        If UpdatedAtElapsedTime < 60 AndAlso UpdatedAtElapsedTime > 0 Then
            MyMsgBox("SUCCESS!" & vbCrLf & vbCrLf & "The remote data connection is working", vbInformation, "Success")
        End If
        EnableFormElements()
        Me.Cursor = Cursors.Default
    End Sub

    Public Function IsValidIPAddress(ipAddress As String) As Boolean
        Dim result As IPAddress = Nothing
        Return System.Net.IPAddress.TryParse(ipAddress, result)
    End Function
    ''' <summary>
    ''' Accepts dotted names of labels up to 63 characters that start and end with a letter or digit
    ''' and end in a letter-only top level of two or more letters; "data.example.org" passes, a bare
    ''' "localhost" does not.
    ''' </summary>
    Public Function IsValidDomainName(domainName As String) As Boolean
        Dim regex As New Regex("^(?:[a-zA-Z0-9](?:[a-zA-Z0-9-]{0,61}[a-zA-Z0-9])?\.)+[a-zA-Z]{2,}$")
        Return regex.IsMatch(domainName)
    End Function
    ''' <summary>
    ''' Stops the timer once the server's timestamp is within 30 s of now; results of -1 (nothing
    ''' usable) keep it polling until the timeout check below stops it.
    ''' </summary>
    Private Sub UpdatedAtWaitTimer_Tick() Handles UpdatedAtWaitTimer.Tick
        Console.WriteLine("tick")
        Dim ElapsedTime = GetUpdatedAtElapsedTime(UpdatedAtSerial)
        If ElapsedTime >= 0 AndAlso ElapsedTime < 30 Then
            UpdatedAtWaitTimer.Enabled = False
            UpdatedAtElapsedTime = ElapsedTime
        End If
        ' Not updated, check for timeout
        If (DateTime.Now - UpdatedAtStart).TotalSeconds > UpdatedAtTimeout Then
            UpdatedAtWaitTimer.Enabled = False
            UpdatedAtElapsedTime = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the absolute age in whole seconds of the server's updated_at for this serial, or -1
    ''' when nothing usable came back. A timestamp 12 seconds old gives 12; one slightly in the
    ''' future also counts, because of Math.Abs.
    ''' </summary>
    Private Function GetUpdatedAtElapsedTime(serial As String) As Long
        Dim url As String = socket_url & "?serial=" & serial
        ' The socket may be stored without a scheme, so HTTPS is assumed in that case.
        If Not (url.StartsWith("http://") OrElse url.StartsWith("https://")) Then
            url = "https://" & url
        End If
        Console.WriteLine("Requesting data from """ & url & """")
        Dim updatedAt As Object = GetJsonResponse(url, "updated_at")
        Console.WriteLine("updated_at time: " & updatedAt)
        Dim utcDateTime As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        If updatedAt = Nothing Then
            Return -1
        Else
            Try
                ' AdjustToUniversal turns a timestamp with an offset into UTC so it can be
                ' compared with UtcNow; an empty or malformed value throws and returns -1.
                utcDateTime = DateTime.Parse(updatedAt, Nothing, System.Globalization.DateTimeStyles.AdjustToUniversal)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Return -1
            End Try

            Dim timeDifference As TimeSpan = DateTime.UtcNow.Subtract(utcDateTime)
            Dim secondsDifference As Long = Math.Abs(timeDifference.TotalSeconds)
            Console.WriteLine(secondsDifference)
            Return secondsDifference
        End If
    End Function

    ''' <summary>
    ''' Plain download with no error handling; exceptions reach the caller.
    ''' </summary>
    Public Function GetJson(url As String) As String
        Using client As New WebClient()
            Return client.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' Downloads the URL, parses it as a JSON object and returns the token at the given JSON path
    ''' as text; a missing token, a download error or invalid JSON all give an empty string.
    ''' </summary>
    Public Function GetJsonResponse(url As String, parameter As String) As String
        Try
            Using client As New WebClient
                Dim json As String = client.DownloadString(url)
                Dim jsonObj = JObject.Parse(json)

                'Using SelectToken with a Jpath denoting the parameter of interest
                Dim token As JToken = jsonObj.SelectToken(parameter)

                If token IsNot Nothing Then
                    Return token.ToString()
                End If
            End Using
        Catch
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Returns the page body, or an empty string after logging the error; for HTTP error statuses
    ''' the status code and description are logged as well.
    ''' </summary>
    Public Function GetWebPageContent(url As String) As String
        Dim response As String = String.Empty

        Try
            Console.WriteLine(String.Format("Fetching content from: {0}", url))

            Using client As New WebClient()
                response = client.DownloadString(url)
            End Using
        Catch ex As WebException
            Console.WriteLine(String.Format("Web Error: {0}", ex.Message))
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim httpResponse As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                Console.WriteLine(String.Format("Status Code: {0}", httpResponse.StatusCode))
                Console.WriteLine(String.Format("Status Description: {0}", httpResponse.StatusDescription))
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("An error occurred: {0}", ex.Message))
        End Try

        Return response
    End Function
    ''' <summary>
    ''' Called at the start of every long operation so a second command sequence cannot start while
    ''' the unit is still answering the first.
    ''' </summary>
    Private Sub DisableFormElements()
        cmdReadAll.Enabled = False
        cmdWriteAll.Enabled = False
        cmdSetSecurityKey.Enabled = False
        cmdTestRemoteConnection.Enabled = False
        cmdCellularEnable.Enabled = False
        cmdSatelliteEnable.Enabled = False
        cmdSleep.Enabled = False
    End Sub

    Private Sub EnableFormElements()
        Dim connection_test_only_dev_mode As Boolean = True
        cmdReadAll.Enabled = True
        cmdWriteAll.Enabled = True
        cmdSetSecurityKey.Enabled = True
        ' The local flag is always True, so the test, radio toggle and sleep buttons follow
        ' GlobalDevMode alone.
        cmdTestRemoteConnection.Enabled = connection_test_only_dev_mode And GlobalDevMode
        cmdCellularEnable.Enabled = connection_test_only_dev_mode And GlobalDevMode
        cmdSatelliteEnable.Enabled = connection_test_only_dev_mode And GlobalDevMode
        cmdSleep.Enabled = connection_test_only_dev_mode And GlobalDevMode
    End Sub

    ''' <summary>
    ''' The caption holds the state: "Satellite Enabled" sends ATSATEN=0 and shows disabled, while
    ''' "Satellite Disabled" or "Satellite Unknown" sends ATSATEN=1 and shows enabled. The caption
    ''' changes only if the reply contains no "error".
    ''' </summary>
    Private Sub cmdSatelliteEnable_Click(sender As Object, e As EventArgs) Handles cmdSatelliteEnable.Click
        Dim Response As String = cmdSatelliteEnable.Text.ToLower
        If Response.Contains("enable") Then
            Response = AttachedDevice_Command("ATSATEN=0", 1000)
            If Not Response.ToLower.Contains("error") Then
                SatelliteIsDisabled()
            End If
        Else
            Response = AttachedDevice_Command("ATSATEN=1", 1000)
            If Not Response.ToLower.Contains("error") Then
                SatelliteIsEnabled()
            End If
        End If
    End Sub

    ''' <summary>
    ''' These three helpers set the caption that cmdSatelliteEnable_Click reads back as state, so
    ''' the words "Enabled" and "Disabled" must stay in them.
    ''' </summary>
    Private Sub SatelliteIsEnabled()
        cmdSatelliteEnable.Text = "Satellite Enabled"
        cmdSatelliteEnable.BackColor = COLOR_GREEN
    End Sub

    Private Sub SatelliteIsDisabled()
        cmdSatelliteEnable.Text = "Satellite Disabled"
        cmdSatelliteEnable.BackColor = Color.FromKnownColor(KnownColor.Transparent)
    End Sub

    Private Sub SatelliteIsCleared()
        cmdSatelliteEnable.Text = "Satellite Unknown"
        cmdSatelliteEnable.BackColor = Color.FromKnownColor(KnownColor.Transparent)

    End Sub

    ''' <summary>
    ''' Same caption-as-state scheme as the satellite helpers, read by cmdCellularEnable_Click and
    ''' set by ReadAll after it checks ATGSMEN.
    ''' </summary>
    Private Sub CellularIsEnabled()
        cmdCellularEnable.Text = "Cellular Enabled"
        cmdCellularEnable.BackColor = COLOR_GREEN
    End Sub

    Private Sub CellularIsDisabled()
        cmdCellularEnable.Text = "Cellular Disabled"
        cmdCellularEnable.BackColor = Color.FromKnownColor(KnownColor.Transparent)
    End Sub

    Private Sub CellularIsCleared()
        cmdCellularEnable.Text = "Cellular Unknown"
        cmdCellularEnable.BackColor = Color.FromKnownColor(KnownColor.Transparent)

    End Sub

    ''' <summary>
    ''' Enabled caption sends ATGSMEN=0; Disabled or Unknown sends ATGSMEN=1; a reply containing
    ''' "error" leaves the caption as it was.
    ''' </summary>
    Private Sub cmdCellularEnable_Click(sender As Object, e As EventArgs) Handles cmdCellularEnable.Click
        Dim Response As String = cmdCellularEnable.Text.ToLower
        If Response.Contains("enable") Then
            Response = AttachedDevice_Command("ATGSMEN=0", 1000)
            If Not Response.ToLower.Contains("error") Then
                CellularIsDisabled()
            End If
        Else
            Response = AttachedDevice_Command("ATGSMEN=1", 1000)
            If Not Response.ToLower.Contains("error") Then
                CellularIsEnabled()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Admin-only shortcuts that forward to the main window's manual command and log menu items;
    ''' they depend on KeyPreview being set in Load.
    ''' </summary>
    Private Sub winAttachedDeviceSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If GlobalAdminMode Then
            If e.Control AndAlso e.KeyCode = Keys.Z Then
                winMain.ManualCommandToolStripMenuItem.PerformClick()
            ElseIf e.Control AndAlso e.KeyCode = Keys.L Then
                winMain.ViewLogToolStripMenuItem.PerformClick()
            End If
        End If
    End Sub

    Private Sub cmdSleep_Click(sender As Object, e As EventArgs) Handles cmdSleep.Click
        ' Only sends the command; no caption or field on the form is updated.
        AttachedDevice_Command("ATSLEEP", 1000)
    End Sub

    ''' <summary>
    ''' Replaces the designer's menu items with one per APNDictionary entry; each lambda captures
    ''' its own entry, because a For Each variable is new in every iteration.
    ''' </summary>
    Private Sub PopulateAPNContextList()
        ' Clear existing items
        ContextMenuStrip_APN.Items.Clear()

        ' Loop through the dictionary and add menu items
        For Each entry As KeyValuePair(Of String, String) In APNDictionary
            Dim item As New ToolStripMenuItem(entry.Key)
            AddHandler item.Click, Sub(sender, e) txtCellularAPNName.Text = entry.Value
            ContextMenuStrip_APN.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Reads the radio's RSSI; when the receive mode is 2 it is switched to 1 for the query and
    ''' switched back afterwards, so the unit ends in the mode it started in.
    ''' </summary>
    Private Sub cmdFleckRSSI_Click(sender As Object, e As EventArgs) Handles cmdFleckRSSI.Click
        Dim RxType As String = AttachedDevice_Command("ATRXMODE?", 1000)
        If RxType = "2" Then
            ' Put it in GSM temporarily
            AttachedDevice_Command("ATRXMODE=1", 1000)
            ' One second passes after switching mode before the RSSI is queried.
            Sleep(1000)
        End If
        Dim response As String = AttachedDevice_Command("ATRSSI?", 1000)
        If RxType = "2" Then
            ' Put it back in Fleck
            AttachedDevice_Command("ATRXMODE=2", 1000)
        End If

        MyMsgBox("Fleck Radio RSSI: " & response, vbInformation, "Fleck RSSI")
    End Sub
    Private Sub cmdSetRTC_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Clears the status first so an old "Correct" is not shown while the clock is set; the
    ''' displayed status comes from reading the clock back, not from the set command's result.
    ''' </summary>
    Private Sub SetToUTCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetToUTCToolStripMenuItem.Click
        txtRTCC.Text = ""
        set_rtcc_to_utc()
        txtRTCC.Text = get_rtcc_status_string()
    End Sub

    Private Function set_rtcc_to_utc() As Boolean
        ' Seconds since 1970-01-01 UTC, the same unit that get_rtcc_status_string reads back.
        Dim unixTimestamp As Long = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
        AttachedDevice_Command("ATRTC=" & unixTimestamp.ToString(), 1000)
        ' The click handler ignores this return value.
        Return AT_response_received
    End Function

    ''' <summary>
    ''' Reads the unit's clock as Unix seconds and rates it against the PC's UTC time: within 60 s
    ''' is "Correct", otherwise "Incorrect", and a non-integer reply is "Invalid". For example a
    ''' clock 30 s behind is Correct, 90 s behind Incorrect.
    ''' </summary>
    Private Function get_rtcc_status_string() As String
        Dim response As String = ""
        Dim rtc_unix As String = AttachedDevice_Command("ATRTC?", 1000)

        If isInteger(rtc_unix) Then
            Dim rtcTimestamp As Long = CType(rtc_unix, Long)
            ' Convert from Unix time to DateTime
            Dim rtcDateTime As DateTime = New DateTime(1970, 1, 1).AddSeconds(rtcTimestamp)
            ' The tooltip is updated only on a numeric reply, so after "Invalid" it keeps the
            ' blank that ClearForm set.
            ToolTip1.SetToolTip(txtRTCC, "RTCC Date: " & rtcDateTime.ToString("yyyy-MM-dd HH:mm:ss"))

            ' Check the difference between the RTC value and actual UTC
            Dim DifferenceSeconds As Double = Math.Abs((DateTime.UtcNow - rtcDateTime).TotalSeconds)
            If DifferenceSeconds < 60 Then
                response = "Correct"
            Else
                response = "Incorrect"
            End If
        Else
            response = "Invalid"
        End If

        Return response
    End Function

    ''' <summary>
    ''' Async Sub so the 20 second power-up wait does not freeze the window; callers return at the
    ''' first Await while this continues, which is why it disables the buttons itself.
    ''' </summary>
    Private Async Sub ReadAll()
        DisableFormElements()
        Me.Cursor = Cursors.WaitCursor
        ' If the cellular module is asleep, wake it up
        Dim response As String = AttachedDevice_Command("ATGSMEN?", 1000)
        ' A reply other than "1" marks the caption disabled and asks once more before deciding to
        ' switch the module on.
        If response <> "1" Then ' State unknown or disabled
            CellularIsDisabled()
            response = AttachedDevice_Command("ATGSMEN?", 1000)
        End If
        If response <> "1" Then
            ' Turn it on
            AttachedDevice_Command("ATGSMEN=1", 1000)
            CellularIsEnabled()

            ' +++ Wait for 20 seconds, showing a progress bar
            Dim myForm As New winProgress
            winProgress.Show()
            CenterOnForm(Me, winProgress)
            Await winProgress.StartProgressBar(PERIOD_WAIT_FOR_CELLULAR_MODULE_POWER_ON_MS, "Waking unit...")
            response = AttachedDevice_Command("ATGSMEN?", 1000)
            ' The caption shows whether the module actually came up after the wait, not just that
            ' the power-on command was sent.
            If response <> "1" Then
                CellularIsDisabled()
            Else
                CellularIsEnabled()
            End If
        End If

        ' Unit type
        Dim hardware = device_type_description_string(AttachedDevice_GetHardwareId)
        txtUnitType.Text = hardware

        ' UID
        txtUID.Text = AttachedDevice_GetUID()

        ' Serial
        Dim serial As String = AttachedDevice_GetSerial()
        ' The "0x" prefix is removed for display; txtSerial_MouseDoubleClick and
        ' cmdSetSecurityKey_Click rely on the box holding bare hex.
        If serial.StartsWith("0x") Then
            serial = serial.Substring(2)
        End If
        txtSerial.Text = serial

        ' Software numbers
        Dim software_numbers() As String = Split(AttachedDevice_GetSoftware(), ";")
        ' The software reply has two ';'-separated parts, main then radio (a reply without one
        ' shows no radio number); a part holding a comma shows only its second field, so
        ' "a,1.2;b,3.4" displays 1.2 and 3.4.
        Dim main_software_number As String = software_numbers(0)
        Dim fleck_software_number As String = If(UBound(software_numbers) >= 1, software_numbers(1), "")
        If UBound(main_software_number.Split(",")) > 0 Then
            main_software_number = main_software_number.Split(",")(1)
        End If
        If UBound(fleck_software_number.Split(",")) > 0 Then
            fleck_software_number = fleck_software_number.Split(",")(1)
        End If
        txtMainSoftware.Text = main_software_number
        txtFleckSoftware.Text = fleck_software_number

        ' Name
        txtUnitName.Text = AttachedDevice_GetUnitName()

        ' Frequency
        Dim frequency_response = AttachedDevice_Command("ATF?", 1000)
        ' A non-numeric reply leaves the frequency list as it was and the combo box blank.
        If isInteger(frequency_response) Then
            populate_frequency(CType(frequency_response, UInteger))
        End If

        Dim period_seconds_response = AttachedDevice_Command("ATGWTQP?", 1000)  ' Get the transfer period
        If isInteger(period_seconds_response) Then
            populate_data_transfer_period(CType(period_seconds_response, UInteger))
        End If

        ' Cellular
        response = AttachedDevice_Command("ATICCID?", 1000)
        If response.ToLower.Contains("error") Then  ' SIM card not present
            response = AttachedDevice_Command("ATSIM?", 1000)
            ' Only an ICCID error leads to the SIM query; a SIM reply without "2" is shown as it
            ' came back.
            If response.Contains("2") Then
                response = "SIM card not present"
            End If
        End If
        txtCellularICCID.Text = response
        Dim apn = AttachedDevice_Command("ATAPN?", 1000) ' Access Point Network name
        ' Quotes are removed so the APN can be written back unchanged by WriteAll.
        txtCellularAPNName.Text = apn.Replace("""", "")

        ' Cellular Access Technology
        Dim communication_method As String
        communication_method = AttachedDevice_Command("AT+URAT?", 1000)
        Dim urat_error As Boolean = (communication_method = "ERROR") Or (communication_method = "LTE ASLEEP")
        communication_method = decode_URAT_data(communication_method)
        ' An error or asleep reply is not shown, so Write All cannot send it back.
        If Not urat_error Then cmbCellularAccessTechnology.Text = communication_method

        ' Remote data server socket connection
        Dim cell_data_server_socket As String
        cell_data_server_socket = AttachedDevice_Command("ATSOCKET1?", 1000)
        If cell_data_server_socket <> "" Then
            txtCellularDataServerSocket.Text = cell_data_server_socket
        Else
            ' "Not set" is shown when the reply is empty.
            txtCellularDataServerSocket.Text = "Not set"
        End If

        Dim sat_power As String = AttachedDevice_Command("ATSATEN?", 1500)
        ' A powered-down satellite module is switched on just long enough to identify it and
        ' switched off again below, so the read leaves its power state as found.
        If sat_power = "0" Then
            AttachedDevice_Command("ATSATEN=1", 1000)
            SatelliteIsEnabled()
            Sleep(50)
        End If
        ' Satellite
        response = AttachedDevice_Command("ATSATFI?", 1000)  ' Check
        ' "0" means no module fitted; any other reply leads to the model query.
        If response = "0" Then
            txtSatelliteModule.Text = "Module not installed"
        Else
            response = AttachedDevice_Command("AT#+CGMM", 1000)
            txtSatelliteModule.Text = response
        End If
        ' When the module was already powered the caption is left at "Satellite Unknown" from
        ' ClearForm.
        If sat_power = "0" Then
            AttachedDevice_Command("ATSATEN=0", 1000)
            SatelliteIsDisabled()
        End If

        ' Signal Power
        Dim SignalPower As String = AttachedDevice_Command("AT+CSQ", 1000)
        ' Only the text before the first comma is shown.
        SignalPower = Split(SignalPower, ",")(0)
        txtCellularSignalPower.Text = SignalPower

        ' Voltages and stuff
        Dim items() As String = Split(AttachedDevice_Command("ATSUPPLIES?", 1000), ",")
        ' A unit that does not answer leaves the supply boxes blank.
        If UBound(items) >= 7 Then
            ' The supplies reply has at least eight comma-separated fields; fields 0, 1, 2 and 4
            ' are thousandths, so 3712 shows as 3.71, and field 3 is shown unscaled.
            Dim BatteryVoltage As Double = items(0) / 1000
            Dim BatteryVoltageOffload As Double = items(1) / 1000
            Dim ExternalVoltage As Double = items(2) / 1000
            Dim BatteryChargeCurrent As Double = items(3)
            Dim InternalSolarVoltage As Double = items(4) / 1000
            ' Fields 5 to 7 are flags: any non-zero value shows "Yes".
            Dim ChargingActive As Boolean = items(5) <> 0
            Dim InternalSolarConnectorMated As Boolean = items(6) <> 0
            Dim ExternalSupplyPresent As Boolean = items(7) <> 0

            txtBatteryVotlage.Text = Format(BatteryVoltage, "0.00")
            txtExternalVoltage.Text = Format(ExternalVoltage, "0.00")
            txtBatteryVoltageOffload.Text = Format(BatteryVoltageOffload, "0.00")
            txtBatteryChargeCurrent.Text = Format(BatteryChargeCurrent, "0")
            txtChargingActive.Text = If(ChargingActive, "Yes", "No")
            txtInternalSolarConnectorMated.Text = If(InternalSolarConnectorMated, "Yes", "No")
            txtExternalSupplyPresent.Text = If(ExternalSupplyPresent, "Yes", "No")
        End If

        txtRTCC.Text = get_rtcc_status_string()

        Application.DoEvents()
        Me.Cursor = Cursors.Default
        EnableFormElements()
    End Sub

    ''' <summary>
    ''' Changes the key on the unit first and, only if the unit answers "OK", on the data server; a
    ''' server failure leaves the unit with the new key, which the error message reports.
    ''' </summary>
    Private Async Sub cmdSetSecurityKey_Click(sender As Object, e As EventArgs) Handles cmdSetSecurityKey.Click
        Dim serial As String = txtSerial.Text.Trim()
        ' The box holds hex, so both branches convert it with Hex2Dec and the server receives the
        ' serial in that converted form.
        If serial.StartsWith("0x") Then
            serial = Hex2Dec(serial.Substring(2))
        Else
            serial = Hex2Dec(serial)
        End If
        Dim UID = txtUID.Text.Trim()
        If serial = "" Or UID = "" Then
            MyMsgBox("Please read the unit settings first to get the Serial and UID.", vbExclamation, "Error")
            Exit Sub
        End If
        If MyMsgBox("You are about to change the security key in the unit. This will be automatically updated on the remote data server." & vbCrLf &
                    "You must have an internet connection to do this." & vbCrLf & vbCrLf &
                    "Would you like to continue?",
                    vbQuestion + vbOKCancel, "Are you sure?") <> vbOK Then
            Exit Sub
        End If

        Dim user_key As String = GetUserInput("Security Key", "", True)
        If user_key Is Nothing Then Exit Sub
        ' With the bounds of 8 and 16, "0123ABCD" passes, "0123ABC" fails on length and "0123ABCG"
        ' fails the hex check below.
        If Len(user_key) < SECURITY_KEY_LENGTH_MINIMUM Or Len(user_key) > SECURITY_KEY_LENGTH_MAXIMUM Then
            MyMsgBox("The security key must be between " & SECURITY_KEY_LENGTH_MINIMUM & " and " & SECURITY_KEY_LENGTH_MAXIMUM & " characters long." & vbCrLf & "Please try again.",
                     vbExclamation, "Invalid Key")
            Exit Sub
        End If
        If Not isHexString(user_key) Then
            MyMsgBox("The security key must be a hexadecimal string." & vbCrLf & "Please try again.",
                     vbExclamation, "Invalid Key")
            Exit Sub
        End If

        ' Send the security key to the unit
        Dim response As String = AttachedDevice_Command("ATKEY=" & user_key, 1000)
        ' Any reply not starting with "OK" stops here, before the server is contacted.
        If Not response.StartsWith("OK") Then
            MyMsgBox("Failed to change security key: " & response,
                     vbCritical, "Error")
            Exit Sub
        End If

        ' Send the security key to the remote data server
        Dim result As String = Await change_security_key_on_remote_server(serial, UID, user_key)

        ' change_security_key_on_remote_server returns exactly "success" on success and otherwise
        ' the server body or an exception message, which is shown to the user.
        If result = "success" Then
            MyMsgBox("SUCCESS!" & vbCrLf & vbCrLf & "Security key changed in the unit and on the remote server.", vbInformation, "Success")
        Else
            MyMsgBox("Failed to change security key on remote server: " & result,
                     vbCritical, "Error")
        End If
    End Sub

    ''' <summary>
    ''' Sends the API key, new key and serial as form fields and awaits the reply from
    ''' http_request.GetFormDataAsync; any reply containing "success" counts as success, and
    ''' exceptions are returned as text rather than thrown.
    ''' </summary>
    Private Async Function change_security_key_on_remote_server(serial As String, uid As String, user_key As String) As Task(Of String)

        Dim url As String = My.Settings.GatewayKeySetUrl
        Dim api_key As String = "YOUR_API_KEY"

        Dim formData As New Dictionary(Of String, String) From {
            {"api_key", api_key},
            {"user_key", user_key},
            {"serial", serial}
        }

        Try
            ' Await the request result
            Dim responseContent As String = Await http_request.GetFormDataAsync(url, formData)
            ' Handle the response content as needed
            Console.WriteLine("Server Response:")
            Console.WriteLine(responseContent)
            If responseContent.Contains("success") Then
                Return "success"
            Else
                Return responseContent
            End If
        Catch ex As Exception
            Return "Exception: " & ex.Message
        End Try
    End Function

End Class
End Namespace
