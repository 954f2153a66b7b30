Imports System.Drawing.Imaging
Imports System.IO

Namespace ValsaZo_Data_View
''' <summary>
''' Shared routines that drive a serial AT-command link to an attached radio device and turn its
''' text replies into grid rows, advanced-panel fields and status flags. Commands go out through
''' Cmd. Cmd records the command in LastATcommand, works out the reply prefix into
''' ExpectedRemoteResponse and clears the reply flags. A Wait routine then polls those flags while
''' RxData splits incoming text into lines and routes each line to a parser chosen by the line's own
''' label or by LastATcommand. Parsers write into winMain's grid through GetRowIndex and
''' RefreshData, or into winAdvancedPanel and AttachedDevice. Calls must follow the order send,
''' wait, then read the shared fields, one command at a time, because one set of flags and one
''' LastATcommand serve every exchange.
''' </summary>
Module modGlobalRoutines

    ''' <summary>
    ''' Win32 system colour index for caption text, in the form SetSysColors takes.
    ''' </summary>
    Public Const COLOR_CAPTIONTEXT As Integer = 9

    ''' <summary>
    ''' Start time and expected duration in milliseconds of a data-logger erase, set by
    ''' DataLoggerErase_Started and read by the tick and completion handlers to compute progress.
    ''' </summary>
    Private DataLoggerErase_Start As Date
    Private DataLoggerErase_ExpectedCompletetion As Integer

    Public Declare Function SetSysColors Lib "user32" (ByVal nChanges As Long, ByVal lpSysColor As Long, ByVal lpColorValues As Long) As Long

    Private Declare Function SetWindowTheme Lib "uxtheme" (ByVal hWnd As IntPtr, Optional ByVal pszSubAppName As Integer = 0, Optional ByVal pszSubIdList As Integer = 0) As Integer

    ''' <summary>
    ''' The ANSI user-name API fills a caller-supplied string buffer and updates nSize; the
    ''' parameterless GetUserName further down wraps it.
    ''' </summary>
    Public Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer


    ''' <summary>
    ''' Local time with no UTC offset, used for grid timestamps; Get_ISO8601_DateString appends an
    ''' offset when one is needed.
    ''' </summary>
    Public ISO8601_DATE_STRING_FORMAT As String = "yyyy-MM-ddTHH:mm:ss"

    ''' <summary>
    ''' A dot is first turned into the current culture's decimal separator, so device text such as
    ''' "3.6" still counts as numeric on a culture that writes decimals with a comma.
    ''' </summary>
    Public Function isNumber(ByVal str As String) As Boolean
        str = MyFormatDoubleToRegion(str)
        If IsNumeric(str) Then Return True Else Return False
    End Function

    Public Function DecimalSeparator() As String

        ' CStr(0.5) renders as "0.5" or "0,5" under the current culture, so its second character
        ' is the culture's decimal separator.
        DecimalSeparator = Mid(CStr(0.5), 2, 1)

    End Function

    ''' <summary>
    ''' Replaces the culture separator and every comma with a dot, then, when the result is numeric,
    ''' re-renders it through CDbl; non-numeric text comes back with only the replacements applied,
    ''' e.g. "3,6" becomes "3.6" on a dot culture.
    ''' </summary>
    Public Function MyFormatDoubleToEnglish(str As String) As String

        Dim DS, TempDS As String

        TempDS = "."
        DS = DecimalSeparator()

        If InStr(str, DS, CompareMethod.Text) > 0 Then str = Replace(str, DS, TempDS)
        If InStr(str, ",", CompareMethod.Text) > 0 Then str = Replace(str, ",", TempDS)

        If IsNumeric(str) Then MyFormatDoubleToEnglish = CDbl(str).ToString Else MyFormatDoubleToEnglish = str

    End Function

    ''' <summary>
    ''' Dots become the culture separator and commas pass through untouched; numeric results are
    ''' re-rendered through CDbl, anything else is returned as replaced.
    ''' </summary>
    Public Function MyFormatDoubleToRegion(str As String) As String

        Dim DS, TempDS As String

        DS = DecimalSeparator()
        TempDS = "."

        If InStr(str, TempDS, CompareMethod.Text) > 0 Then str = Replace(str, TempDS, DS)

        If IsNumeric(str) Then MyFormatDoubleToRegion = CDbl(str).ToString Else MyFormatDoubleToRegion = str

    End Function

    ''' <summary>
    ''' Unlike Log, this writer and the two below touch winLog.txt without checking isFormLoaded, so
    ''' they need the log form to exist already.
    ''' </summary>
    Public Sub Log_WriteLine(str As String)
        winLog.txt.Text += str & vbCrLf
    End Sub

    ''' <summary>
    ''' Appends without a line break and quietly drops the text until the log form has been created.
    ''' </summary>
    Public Sub Log(str As String)

        If isFormLoaded(winLog) Then winLog.txt.Text += str

    End Sub

    Public Sub Warning_WriteLine(str As String)
        winLog.txt.Text += "WARNING -> " & str & vbCrLf
    End Sub
    Public Sub Trace(z As String)
        winLog.txt.Text += z
    End Sub


    ''' <summary>
    ''' Pauses while keeping the UI alive. It sleeps in 10 ms slices and runs DoEvents after each
    ''' one. It stops at whichever comes first: the summed slices reaching the request, or the real
    ''' elapsed time reaching it. Sleep(50) therefore returns after at most five slices.
    ''' </summary>
    Public Sub Sleep(milliseconds As Long)

        Dim PausedTime As Long
        Dim starttime As Date

        starttime = Now

        Do Until PausedTime >= milliseconds
            If (Now - starttime).TotalMilliseconds >= milliseconds Then Exit Sub
            PausedTime += 10
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' Polls only ExpectedRemoteResponse_Received, which RxData sets when a completed line begins
    ''' with the prefix Cmd stored. The timeout counts 10 ms slices rather than clock time, so work
    ''' done inside DoEvents can stretch the real wait. Nothing reports a timeout, so callers read
    ''' the flag themselves.
    ''' </summary>
    Public Sub WaitForExpectedRemoteResponse(Optional timeout_ms As Long = 3000)
        Dim PausedTime As Long
        Dim starttime As Date
        starttime = Now

        Do Until PausedTime >= timeout_ms
            If ExpectedRemoteResponse_Received Then Exit Sub
            PausedTime += 10
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Returns early on any of three signals: a plain AT reply, the expected remote prefix, or an
    ''' ACK/NAK. After the loop AT_timed_out is raised whenever AT_response_received is still False.
    ''' That includes leaving on an ACK alone, because ProcessACK sets only ACK_response_received.
    ''' </summary>
    Public Sub WaitForResponse(Optional timeout_ms As Long = 1500)
        Dim PausedTime As Long
        Dim starttime As Date
        starttime = Now

        Do Until PausedTime >= timeout_ms
            If AT_response_received OrElse ExpectedRemoteResponse_Received OrElse ACK_response_received <> 0 Then Exit Sub
            PausedTime += 10
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop

        If Not AT_response_received Then AT_timed_out = True
    End Sub
    ''' <summary>
    ''' Returns ACK_response_received as ProcessACK left it: 1 for ACK, -1 for NAK, and 0 when
    ''' nothing arrived within the slices, since Cmd resets it to 0 before each wait.
    ''' </summary>
    Public Function WaitForACKResponse(Optional timeout_ms As Long = 1500) As Integer
        Dim PausedTime As Long
        Dim starttime As Date
        starttime = Now

        Do Until PausedTime >= timeout_ms
            If ACK_response_received <> 0 Then Exit Do
            PausedTime += 10
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop

        Return ACK_response_received
    End Function


    ''' <summary>
    ''' Any value CDbl can convert counts, including numeric strings in the current culture and
    ''' Booleans; a conversion failure of any kind returns False.
    ''' </summary>
    Public Function IsDouble(varValue As Object) As Boolean

        IsDouble = True
        Try
            Dim d As Double = CDbl(varValue)
        Catch ex As Exception
            IsDouble = False
        End Try

    End Function

    ''' <summary>
    ''' Hands the path to the shell, so the program registered for the file type opens it; any
    ''' exception returns False.
    ''' </summary>
    Public Function OpenDocument(DocName As String) As Boolean

        Try
            Process.Start(DocName)
            OpenDocument = True
        Catch
            OpenDocument = False
        End Try

    End Function


    ''' <summary>
    ''' Any comma or dot disqualifies the text before parsing, so "12" and "-3" pass while "1.0",
    ''' "1,000" and empty text fail; Double.TryParse under the current culture does the remaining
    ''' check.
    ''' </summary>
    Public Function isInteger(str As String) As Boolean
        If str.Contains(",") Or str.Contains(".") Then Return False

        Dim T As Double
        If Double.TryParse(str, T) Then
            Return Math.Floor(T) = T
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only a single uppercase ASCII letter from A to Z passes; lowercase letters and longer
    ''' strings return False.
    ''' </summary>
    Public Function isLetter(str As String) As Boolean

        Dim c As Integer

        If Len(str) = 1 Then
            c = Asc(str)
            If c >= 65 And c <= 90 Then isLetter = True Else isLetter = False

        Else
            isLetter = False
        End If

    End Function


    Public Sub initGUIcomponents()

    End Sub

    ''' <summary>
    ''' Opens for reading while allowing other writers, so a file another process is still writing
    ''' can be read. Any exception returns an empty string and puts its message into ErrInfo. An
    ''' empty result therefore cannot be told apart from an empty file without checking ErrInfo.
    ''' </summary>
    Public Function LoadTextFile(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim fs As FileStream
        LoadTextFile = ""
        Try
            fs = New FileStream(FullPath, FileMode.OpenOrCreate, FileAccess.Read, FileShare.ReadWrite)
            If fs.CanRead Then
                Dim t As New StreamReader(fs)
                LoadTextFile = t.ReadToEnd
                t.Close()
                fs.Close()
            End If
        Catch ex As Exception
            ErrInfo = ex.Message
            LoadTextFile = ""
        End Try
    End Function

    ''' <summary>
    ''' Creates the target folder when it is missing, then writes through a StreamWriter and returns
    ''' True only after both writer and stream are closed; an exception leaves the result False.
    ''' </summary>
    Public Function SaveTextFile(ByVal z As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "") As Boolean
        Dim fs As FileStream
        SaveTextFile = False

        Try
            Dim targetFolder As String = System.IO.Path.GetDirectoryName(FullPath)
            If Not System.IO.Directory.Exists(targetFolder) Then
                System.IO.Directory.CreateDirectory(targetFolder)
            End If

            fs = New FileStream(FullPath, FileMode.Create, FileAccess.ReadWrite, FileShare.Read)

            If fs.CanWrite Then
                Dim t As New StreamWriter(fs)
                t.Write(z)
                t.Close()
                fs.Close()

                SaveTextFile = True
            End If

        Catch ex As Exception
            ErrInfo = ex.Message
        End Try

    End Function


    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        Return (New System.IO.FileInfo(FileFullPath).Exists)
    End Function

    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        Return (New System.IO.DirectoryInfo(FolderPath).Exists)
    End Function

    Public Function FileInUse(ByVal sFile As String) As Boolean

        ' Checks whether a file is in use.

        ' Argument:
        ' sFile => Full path to the file to be tested.
        '
        ' Return:
        ' True if it is in use.
        ' False otherwise, or if it does not exist.

        If System.IO.File.Exists(sFile) Then
            Try
                Dim numFile As Integer = FreeFile()
                ' Read-write access with an exclusive lock fails whenever any other handle is open
                ' on the file, and that failure is what signals "in use"; on success the handle is
                ' closed straight away.
                FileOpen(numFile, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(numFile)
            Catch
                Return True
            End Try
        End If

        Return False

    End Function

    Public Function RandomNumber(MaxNumber As Integer, Optional MinNumber As Integer = 0) As Integer

        ' note that max will never reach its value but min will
        ' MaxNumber is always excluded
        ' use .Next(0, 5) for integers between 0 and 4
        ' use .Next(0, 5) + 1 for integers between 1 and 5
        ' use .Next(-2, 2) for integers between -2 and 1

        Dim Generator As System.Random = New System.Random(System.DateTime.Now.Millisecond)
        Dim T As Integer

        ' Reversed bounds are swapped so Next always gets min ≤ max. The generator is seeded from
        ' the current millisecond, so calls within the same millisecond return the same number.
        ' RandomNumber(5) yields 0 to 4.
        If MinNumber > MaxNumber Then
            T = MinNumber
            MinNumber = MaxNumber
            MaxNumber = T
        End If

        RandomNumber = Generator.Next(MinNumber, MaxNumber)

    End Function

    ''' <summary>
    ''' An empty or missing title falls back to the application's product name.
    ''' </summary>
    Public Function MyMsgBox(ByVal message As String, Optional Style As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal title As String = Nothing) As MsgBoxResult

        'prompt message
        If Len(title) = 0 Then title = Application.ProductName
        MyMsgBox = MsgBox(message, Style, title)

    End Function

    ''' <summary>
    ''' Shows the message in a non-modal winMsg and returns at once, so the caller keeps running
    ''' while the message is on screen.
    ''' </summary>
    Public Sub MyMsg(ByVal message As String, Optional ByVal title As String = Nothing)
        Dim Frm As New winMsgBox
        If Len(title) > 0 Then Frm.Text = title
        Frm.txtText.Text = message
        Frm.StartPosition = FormStartPosition.CenterScreen
        Frm.Left = winMain.Left + ((winMain.Width - Frm.Width) / 2)
        Frm.Top = winMain.Top + ((winMain.Height - Frm.Height) / 2)
        Frm.Show()
        Frm.BringToFront()
    End Sub

    ''' <summary>
    ''' Passes a 50-character buffer of spaces to the API and keeps the text before the first null
    ''' character, which the API writes as terminator.
    ''' </summary>
    Public Function GetUserName() As String
        Dim lpStr As String
        Dim StrLen As Integer
        Dim WinUserName As String

        lpStr = New String(" ", 50)
        StrLen = 50
        GetUserName(lpStr, StrLen)
        WinUserName = lpStr.Substring(0, lpStr.IndexOf(Chr(0)))

        Return WinUserName
    End Function

    Public Sub progBar_start(ByRef myProgressBar As System.Windows.Forms.ProgressBar, inital As Integer, Optional maximum As Integer = -1)
        ' Stop progs from crashing out if the value is out of bounds.
        ' Automatically makes progbar visible if not already
        With myProgressBar
            ' -1 means keep the bar's current Maximum.
            If maximum = -1 Then maximum = myProgressBar.Maximum
            ' Nothing changes when the start value exceeds the maximum.
            If maximum >= inital Then
                ' Value is clamped before the new Maximum is set, because a ProgressBar throws
                ' when Maximum drops below Value. For example, a bar at 80 given start(bar, 0, 50)
                ' goes to Value 50, then Maximum 50, then Value 0.
                If .Value >= maximum Then .Value = maximum
                If .Minimum > 0 Then .Minimum = 0
                .Maximum = maximum
                .Value = inital
                If Not .Visible Then .Visible = True
            End If
        End With
    End Sub

    Public Sub progBar_hide(ByRef myProgressBar As System.Windows.Forms.ProgressBar)
        myProgressBar.Visible = False
    End Sub

    Public Sub progBar_inc(ByRef myProgressBar As System.Windows.Forms.ProgressBar) ' Uses default increment of 1.
        With myProgressBar
            ' Stops at Maximum, because setting Value past it would throw.
            If .Value + 1 <= .Maximum Then .Value += 1
        End With
    End Sub
    Public Function ReturnProperFormat(z As String) As String
        Return Replace(z, "_", " ")
    End Function
    ''' <summary>
    ''' IsArray gives False for a Nothing array; the Length read makes any other unusable value
    ''' raise an exception, which also returns False.
    ''' </summary>
    Public Function IsArrayInitialized(TheArray As String()) As Boolean
        Try
            If Not IsArray(TheArray) Then Return False
            Dim unused = TheArray.Length
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function isFormLoaded(ByRef myForm As System.Windows.Forms.Form) As Boolean
        ' Form.Created turns True once the window handle exists, so a form that was declared but
        ' never shown reports False.
        Return myForm.Created
    End Function

    Public Sub CreateAppDataFolder()

        ' store and compute into the variable Local_application_folder

        Dim path As String
        path = System.AppDomain.CurrentDomain.BaseDirectory

        ' When the program runs from under Program Files, its sub-path there is reused under the
        ' roaming AppData folder; otherwise a fixed vendor path plus the product name is used.
        If path.StartsWith(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)) Then
            path = path.Replace(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "")
            Local_application_folder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & path
        Else
            path = "Northwind Radio\ATE\" & Application.ProductName & "\"
            Local_application_folder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & path
        End If

        ' If the folder still does not exist after CreateDirectory, the message is shown and End
        ' terminates the whole application.
        If (Not IO.Directory.Exists(Local_application_folder)) And Local_application_folder.Length > 0 Then
            IO.Directory.CreateDirectory(Local_application_folder)
            If Not IO.Directory.Exists(Local_application_folder) Then
                MsgBox("Cannot create """ & Local_application_folder & """ to store the ATE settings into." & vbCrLf &
                       "Please check your user permissions to this folder or run this application with as an administrator.", MsgBoxStyle.Exclamation, "Problem with the AppData folder")
                End
            End If
        End If

        ' Trace writes to winLog without checking it exists, so this routine needs the log form
        ' created first.
        Trace("AppData folder is """ & Local_application_folder & """" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Centres the child over the parent in screen coordinates and clamps the top edge to 0. A
    ''' parent at (100,100) sized 800×600 with a 200×100 child gives (400,350).
    ''' </summary>
    Public Sub CenterOnForm(ByRef ParentForm As Form, ByRef ChildForm As Form)
        ChildForm.Location = New Point(ParentForm.Width / 2 - ChildForm.Width / 2 + ParentForm.Location.X, (ParentForm.Height / 2 - ChildForm.Height / 2 + ParentForm.Location.Y))
        If ChildForm.Location.Y < 0 Then ChildForm.Location = New Point(ChildForm.Location.X, 0)
    End Sub

    ''' <summary>
    ''' Copies whatever is visible on screen inside winMain's bounds, so windows lying over it are
    ''' captured too; ".png" is always appended to the given name.
    ''' </summary>
    Public Sub TakeScreenShot(ByVal filename As String)
        Dim FrmSize As System.Drawing.Size
        FrmSize.Height = winMain.Height
        FrmSize.Width = winMain.Width
        Dim bmp As New Bitmap(winMain.Width, winMain.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        gfx.CopyFromScreen(New Point(winMain.Left, winMain.Top), New Point(0, 0), FrmSize, CopyPixelOperation.SourceCopy)
        gfx.Dispose()

        bmp.Save(filename & ".png", Drawing.Imaging.ImageFormat.Png)
        bmp.Dispose()

    End Sub

    ''' <summary>
    ''' Writes one command line to the serial port and primes the shared reply state. The sentinel
    ''' "NoThInG" asks for the reply prefix to be worked out from an ATR command: "AT" is dropped
    ''' and the text before "=" or "?" is kept. "ATRRI?" expects "RRI" and "ATRM=0305" expects "RM";
    ''' other commands expect nothing. Returns False when the port is closed or the write throws.
    ''' </summary>
    Public Function Cmd(str As String, Optional ResponseStartsWith As String = "NoThInG", Optional LogCommand As Boolean = True) As Boolean

        Try
            Dim txt As String
            Dim p As Integer

            txt = str

            ' Cleared before anything else, so a closed port or a failed write never leaves an old
            ' command for RxData to match replies against.
            LastATcommand = ""

            If winMain.SerialPort1.IsOpen = False Then Return False

            ExpectedRemoteResponse = ResponseStartsWith
            ' Try to guess the expected response from the command..
            If ExpectedRemoteResponse = "NoThInG" Then
                ' Default
                ExpectedRemoteResponse = ""

                If str.StartsWith("ATR") Then

                    str = str.Substring(2)

                    p = InStr(str, "=")
                    If p > 0 Then
                        ExpectedRemoteResponse = str.Substring(0, p - 1)
                    Else
                        p = InStr(str, "?")
                        If p > 0 Then
                            ExpectedRemoteResponse = str.Substring(0, p - 1)
                        End If
                    End If

                End If

            End If

            If LogCommand Then Log(txt & vbCrLf)
            winMain.SerialPort1.Write(txt & vbCrLf)

            LastATcommand = txt

            Console.WriteLine("LastATcommand = """ & LastATcommand & """")

            ' Resets every signal the Wait routines poll, so a flag from the previous exchange
            ' cannot end the next wait early.
            LastATResponse = ""
            AT_response_received = False
            AT_timed_out = False
            AT_error = False
            ACK_response_received = 0
            ExpectedRemoteResponse_Received = False

            Return True

        Catch ex As Exception
            Console.WriteLine("Cmd() exception: " & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Encodes each byte as two uppercase hex digits after "ATRM=", so {5,15} becomes "ATRM=050F".
    ''' An empty ResponseStartsWith means no prefix is awaited, unlike the string overload's
    ''' "NoThInG" sentinel.
    ''' </summary>
    Public Sub Cmd(payload As Byte(), Optional ResponseStartsWith As String = "")
        Dim strh As String = ""
        For Each b As Byte In payload
            strh &= Hex(b).PadLeft(2, "0")
        Next
        strh = "ATRM=" & strh
        Cmd(strh, ResponseStartsWith, True)
    End Sub
    ''' <summary>
    ''' Same encoding as the byte overload of Cmd, returning the text instead of sending it.
    ''' </summary>
    Public Function Cmd_Generate(payload As Byte()) As String
        Dim strh As String = ""
        For Each b As Byte In payload
            strh &= Hex(b).PadLeft(2, "0")
        Next
        strh = "ATRM=" & strh
        Return strh
    End Function

    Public Sub OpenFile(FullFilePath As String)
        ' A missing path produces a message box instead of a shell launch.
        If IO.File.Exists(FullFilePath) = False Then
            MsgBox("File '" & FullFilePath & "' Does Not Exist")
        Else
            Process.Start(FullFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Everything before the last backslash is opened in the shell as a folder; a path with no
    ''' backslash opens the application's startup folder.
    ''' </summary>
    Public Sub OpenFileLocation(FullFilePath As String)
        Dim folder As String = ""
        Dim file As String = ""

        Dim p As Integer

        p = FullFilePath.LastIndexOf("\")
        If p >= 0 Then
            folder = FullFilePath.Substring(0, p)
            If Len(FullFilePath) > p Then file = FullFilePath.Substring(p + 1)
        Else
            folder = Application.StartupPath
        End If

        Process.Start(folder)
    End Sub

    Public Function DateTimeNow()
        ' Local time without an offset, used to stamp grid rows whenever a unit is heard from.
        Return Format(Date.Now, ISO8601_DATE_STRING_FORMAT)
    End Function

    ''' <summary>
    ''' Only "ATF?" has its own description; every other command reads "Processing".
    ''' </summary>
    Public Function DescribeCommand(command As String) As String
        Dim desc As String = ""

        Select Case command
            Case "ATF?"
                desc = "Read Radio Frequency"
            Case Else
                desc = "Processing"
        End Select

        Return desc
    End Function

    ''' <summary>
    ''' Integer seconds become readable text: 45 gives "45 seconds", 60 gives "1 minute", 90 gives
    ''' "1.5 minutes" and 7200 gives "2 hours". Non-integer text is returned unchanged.
    ''' </summary>
    Public Function DescribeTime(time_seconds As String) As String
        Dim seconds As Integer
        Dim str As String = ""

        If isInteger(time_seconds) Then
            seconds = CInt(time_seconds)
            If seconds < 60 Then
                str = seconds & " seconds"
            ElseIf seconds = 60 Then
                str = "1 minute"
            ElseIf seconds < 3600 Then
                str = Math.Round(seconds / 60, 2) & " minutes"
            Else
                str = Math.Round(seconds / 3600, 1) & " hours"
            End If
        Else
            str = time_seconds
        End If

        Return str
    End Function


    ''' <summary>
    ''' Sizes a data-logger message from its parameter count: 8 serial-number bytes, 20 timestamp
    ''' bytes, 8 fixed bytes plus 4 per parameter, and a 2-byte checksum. For 3 parameters that is 8
    ''' + 20 + 20 + 2 = 50.
    ''' </summary>
    Public Function DataLoggerDataTotalMessageLength(parameters As Integer) As Integer
        Dim sn_bytes As Integer = 2 * 4              ' 8 bytes
        Dim timestamp_bytes As Integer = 4 * 5       ' 20 bytes
        Dim parameter_bytes As Integer = 8 + (2 + 2) * parameters
        Dim checksum_bytes As Integer = 2                      ' 2 bytes

        Return sn_bytes + timestamp_bytes + parameter_bytes + checksum_bytes

    End Function

    ''' <summary>
    ''' Milliseconds to send one 8-bit byte at the given bit rate, or 0 for a zero or negative rate;
    ''' at 9600 it is 8 / 9600 × 1000 ≈ 0.833 ms.
    ''' </summary>
    Public Function BytePeriodMs(dataRate As Integer) As Double
        Dim tx_time_ms As Double = 0

        If dataRate > 0 Then
            tx_time_ms = ((1 / dataRate) * 8) * 1000
        End If

        Return tx_time_ms
    End Function

    Public Function CalculateTransmitTime(dataLength As Integer, dataRate As Integer) As Double
        ' The result is in seconds: 100 bytes at 9600 give 0.833 × 100 / 1000 ≈ 0.083 s.
        Return BytePeriodMs(dataRate) * dataLength / 1000
    End Function

    ''' <summary>
    ''' Maps a signal level to the highest rate tier it clears, checked from the strongest down. -87
    ''' or above gives 100000, -90 gives 38400, -99 gives 4800, and anything weaker than -100 falls
    ''' to 200.
    ''' </summary>
    Public Function SignalBaudThreshold(rssi As Double) As Integer
        Dim baudLevel As Integer = -1

        If rssi >= -87 Then
            baudLevel = 100000
        ElseIf rssi >= -91 Then
            baudLevel = 38400
        ElseIf rssi >= -94 Then
            baudLevel = 19200
        ElseIf rssi >= -97 Then
            baudLevel = 9600
        ElseIf rssi >= -100 Then
            baudLevel = 4800
        ElseIf rssi >= -106 Then
            baudLevel = 200
        Else
            baudLevel = 200
        End If

        Return baudLevel
    End Function

    ''' <summary>
    ''' Reads the signal column of the first row whose ID matches; -130 is returned when the unit
    ''' has no row or the cell does not hold a number.
    ''' </summary>
    Public Function GetLastKnownSignalLevel(uid As String) As Double
        Dim signalLevel As Double = -130
        With winMain.dataGridView
            For i As Integer = 0 To .RowCount - 1
                If .Item(winMain.colID.Index, i).Value = uid Then
                    Console.WriteLine("UID " & uid & ", signal = " & .Item(winMain.colSignal.Index, i).Value)
                    If Not IsNumeric(.Item(winMain.colSignal.Index, i).Value) Then Exit For

                    signalLevel = .Item(winMain.colSignal.Index, i).Value
                    Exit For
                End If
            Next
        End With
        Return signalLevel
    End Function

    ''' <summary>
    ''' Sends remote command 05 0F with the awake time. It uses one byte when the value fits in 255,
    ''' otherwise four bytes, most significant first. 300 s becomes "ATRM=050F0000012C". It then
    ''' waits for a line starting "RM:".
    ''' </summary>
    Public Function Remote_KeepAwake(ByVal seconds As UInteger, Optional Timeout_ms As UInteger = 2000) As Boolean

        If seconds <= 255 Then
            Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG,
                            FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CONFIG_MODE,
                            seconds And &HFF}, "RM:")
        Else
            Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG,
                            FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CONFIG_MODE,
                            (seconds >> 24) And &HFF,
                            (seconds >> 16) And &HFF,
                            (seconds >> 8) And &HFF,
                            seconds And &HFF}, "RM:")
        End If

        WaitForExpectedRemoteResponse(Timeout_ms)
        Return ExpectedRemoteResponse_Received

    End Function

    Public Sub Closing_Form_Disconnect_From_DataSlave()
        Remote_Config_Mode_Stop()
        ' The stop command goes out before ATCD=255 changes the destination, and the local
        ' GlobalConfigDestination is cleared only afterwards.
        Cmd("ATCD=255", "NoThInG")
        GlobalConfigDestination = ""
        winMain.BringToFront()
    End Sub

    Public Sub Remote_Config_Mode_Stop()
        ' Sends 05 0F with no time bytes and pauses 50 ms; no reply is awaited.
        Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG, FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_CONFIG_MODE}, "")
        Sleep(50)
    End Sub

    Public Sub Remote_Ping()
        ' Attached software at 2.1.3 or later (20103 by VersionAsInteger) sets the awaited prefix
        ' to "RM:". Older or unparsable versions, which score 0, set "RPING:". The payload 03 05
        ' is the same either way.
        If VersionAsInteger(AttachedDevice.Software) >= VersionAsInteger("2.1.3") Then
            Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_ADDRESS, FLECK_MAC_SUBTYPE_ADDRESS.ADDRESS_PING}, "RM:")
        Else
            Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_ADDRESS, FLECK_MAC_SUBTYPE_ADDRESS.ADDRESS_PING}, "RPING:")
        End If
        WaitForExpectedRemoteResponse()
    End Sub

    ''' <summary>
    ''' Sends 05 08 and the frequency as four bytes, most significant first: 868000000 Hz
    ''' (0x33BCA100) becomes "ATRM=050833BCA100". Because no prefix is set, the outcome comes from
    ''' the ACK wait.
    ''' </summary>
    Public Function Remote_SetFrequency(frequency As UInteger) As Boolean
        Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG,
                        FLECK_MAC_SUBTYPE_CONFIG.CONFIG_SET_FREQUENCY,
                        (frequency >> 24) And &HFF,
                        (frequency >> 16) And &HFF,
                        (frequency >> 8) And &HFF,
                        frequency And &HFF}, "")

        WaitForACKResponse()

        ' ACK_response_received is 1 for an ACK and -1 for a NAK, so only 1 counts as success.
        Return ACK_response_received = 1 Or ExpectedRemoteResponse_Received

    End Function

    ''' <summary>
    ''' Accepts text containing "MHz", converted to hertz by multiplying by 1,000,000 so "868 MHz"
    ''' gives 868000000. It also accepts exactly six digits, taken as the value itself. Anything
    ''' else stays 0 and returns False without sending.
    ''' </summary>
    Public Function Remote_SetFrequency(s As String) As Boolean
        Dim Frequency As UInteger = 0

        If s.ToUpper.Contains("MHZ") Then
            Frequency = CDbl(Replace(s, "MHz", "", Compare:=CompareMethod.Text).Trim) * 1000000
        Else
            If Len(s) = 6 AndAlso isInteger(s) Then
                Frequency = CUInt(s)
            End If
        End If

        If Frequency = 0 Then
            Return False
        Else
            Return Remote_SetFrequency(Frequency)
        End If
    End Function

    Public Sub Remote_GetFrequency()
        ' Sends remote command 05 24 and waits for an RM: line carrying the answer.
        Cmd(New Byte() {FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_CONFIG, FLECK_MAC_SUBTYPE_CONFIG.CONFIG_GET_FREQUENCY}, "RM:")
        WaitForExpectedRemoteResponse()
    End Sub


    ''' <summary>
    ''' Builds one ATRTCMD line of hex fields: 8 digits of frequency, 8 of baud, 2 of power and,
    ''' only when Period_s is not -1, 8 of period. For 868000000 Hz, 9600 baud and power 3 it is
    ''' "ATRTCMD=051B33BCA1000000258003". It then waits up to 3 s for an ACK.
    ''' </summary>
    Public Function Remote_FBP(Frequency As UInteger, Baud As UInteger, Power As UInteger, Optional Period_s As Integer = -1) As Boolean

        Dim str As String = "ATRTCMD=051B"
        str &= Hex(Frequency).PadLeft(8, "0")  ' Frequency
        str &= Hex(Baud).PadLeft(8, "0")       ' Baud
        str &= Hex(Power).PadLeft(2, "0")      ' Power

        If Period_s > -1 Then
            str &= Hex(CUInt(Period_s)).PadLeft(8, "0")  ' Period in seconds

        End If

        If Len(str) > 0 Then
            Cmd(str, "NoThInG")

            WaitForACKResponse(3000)

            If ACK_response_received = 1 Then Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' Sends ATVERB=0 with only a 50 ms wait; the returned text is always empty.
    ''' </summary>
    Public Function AttachedDevice_DisableVerbosity() As String

        Cmd("ATVERB=0", "OK")
        WaitForResponse(50)

        Return ""
    End Function

    ''' <summary>
    ''' Clears the device's config destination and then the local copy, whatever the reply.
    ''' </summary>
    Public Sub AttachedDevice_ClearConfigDestination()
        Cmd("ATCD=", "OK")
        WaitForResponse(50)
        GlobalConfigDestination = ""
    End Sub


    ''' <summary>
    ''' The unit-type text lands in AttachedDevice.UnitTypeString through RxData; this function
    ''' itself always returns an empty string.
    ''' </summary>
    Public Function AttachedDevice_GetUnitType() As String
        Cmd("ATUT?", "NoThInG")
        WaitForResponse(1000)
        Return ""
    End Function


    ''' <summary>
    ''' Returns whatever AttachedDevice.HardwareIdString holds after the wait, which is the previous
    ''' value if no reply arrived in time.
    ''' </summary>
    Public Function AttachedDevice_GetHardwareId() As String

        Cmd("ATHWID?", "NoThInG")
        WaitForResponse(1000)
        Return AttachedDevice.HardwareIdString

    End Function

    ''' <summary>
    ''' Same pattern as the hardware-ID read: the UID comes from RxData's ATID? case, or stays at
    ''' its old value on timeout.
    ''' </summary>
    Public Function AttachedDevice_GetUID() As String

        Cmd("ATID?", "NoThInG")
        WaitForResponse(1000)
        Return AttachedDevice.UID

    End Function

    ''' <summary>
    ''' True only means some reply arrived within 250 ms. A line containing ERROR also ends the wait
    ''' without a timeout, so callers that want to reject it must check AT_error.
    ''' </summary>
    Public Function AttachedDevice_SetSerial(value As String) As Boolean
        Cmd("ATSERIAL=" & value, "OK")
        WaitForResponse(250)
        Return Not AT_timed_out
    End Function

    ''' <summary>
    ''' Returns AttachedDevice.Serial, which RxData's ATSERIAL? case fills.
    ''' </summary>
    Public Function AttachedDevice_GetSerial() As String
        Cmd("ATSERIAL?", "NoThInG")
        WaitForResponse(250)
        Return AttachedDevice.Serial
    End Function

    ''' <summary>
    ''' Returns LastATResponse, the raw matched line, while RxData separately stores the parsed
    ''' version in AttachedDevice.Software.
    ''' </summary>
    Public Function AttachedDevice_GetSoftware() As String

        Cmd("ATSOFT?", "NoThInG")
        WaitForResponse(1500)
        Return LastATResponse

    End Function

    Public Sub AttachedDevice_SetUnitName(value As String)
        Cmd("ATUNAME=" & value, "OK")
        WaitForResponse(250)
    End Sub

    Public Function AttachedDevice_GetUnitName() As String
        Cmd("ATUNAME?", "NoThInG")
        WaitForResponse(250)
        Return LastATResponse
    End Function

    ''' <summary>
    ''' Sent with the "NoThInG" sentinel. The stored limit changes only when RxData sees OK and
    ''' re-parses the value from the command text through ATML.
    ''' </summary>
    Public Sub AttachedDevice_SetTxAttemptsLimit(value As Integer)
        Cmd("ATATML=" & CStr(value), "NoThInG")
        WaitForResponse(250)
    End Sub

    Public Function AttachedDevice_GetTxAttemptsLimit() As String
        Cmd("ATATML?", "NoThInG")
        WaitForResponse(1500)
        Return LastATResponse
    End Function


    Public Function AttachedDevice_GetFrequency() As String


        ' Cleared first, so a reply that misses the 50 ms window returns an empty string instead
        ' of an old value.
        AttachedDevice.Frequency = ""

        Cmd("ATF?", "NoThInG")
        WaitForResponse(50)

        Return AttachedDevice.Frequency

    End Function

    ''' <summary>
    ''' Logs only a fixed label and passes LogCommand False, so the unlock command text never
    ''' reaches the log window.
    ''' </summary>
    Public Function AttachedDevice_UnLock() As Boolean

        Log("Un-lock" & vbCrLf)
        Cmd("ATLOCK=0x44534A5A", "OK", False)
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function

    ''' <summary>
    ''' The enum goes out as its numeric text; after OK, RxData stores the same value in
    ''' AttachedDevice.RxMode.
    ''' </summary>
    Public Function AttachedDevice_SetRxMode(RxMode As RXMODE_t) As Boolean
        Cmd("ATRXMODE=" & CStr(RxMode), "OK")
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function

    ''' <summary>
    ''' After OK, RxData stores the value sent here in AttachedDevice.PacketMode, exactly as it does
    ''' for ATPKTMODE.
    ''' </summary>
    Public Function AttachedDevice_SetPacketModeVolatile(PacketMode As PKTMODE_t) As Boolean
        Cmd("ATPKTMODET=" & CStr(PacketMode), "OK")
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function

    Public Function AttachedDevice_SetPacketMode(PacketMode As PKTMODE_t) As Boolean
        Cmd("ATPKTMODE=" & CStr(PacketMode), "OK")
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function

    Public Function AttachedDevice_SetHopsTTLLimit(HopsTTL As Integer) As Boolean
        Cmd("ATHTTL=" & HopsTTL, "OK")
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function
    Public Function AttachedDevice_GetHopsTTLLimit() As String
        Cmd("ATHTTL?", "NoThInG")
        WaitForResponse(50)
        Return LastATResponse
    End Function


    Public Function AttachedDevice_SetAddress(Address As String) As Boolean
        Cmd("ATUA=" & Address, "OK")
        WaitForResponse(50)

        Return Not AT_timed_out
    End Function
    ''' <summary>
    ''' Sends ATUA= with no value and reports only whether a reply arrived.
    ''' </summary>
    Public Function AttachedDevice_ClearAddress()
        Cmd("ATUA=", "OK")
        WaitForResponse(50)
        Return Not AT_timed_out
    End Function


    ''' <summary>
    ''' Waits 500 ms, longer than most other local settings.
    ''' </summary>
    Public Function AttachedDevice_SetBaud(baud As UInteger) As Boolean

        Cmd("ATDR=" & baud, "OK")
        WaitForResponse(500)
        Return Not AT_timed_out

    End Function

    Public Function AttachedDevice_SetTxModeOn() As Boolean

        Cmd("ATTXMODE=1", "OK")
        WaitForResponse(50)
        Return Not AT_timed_out

    End Function

    ''' <summary>
    ''' The sync word goes out as 0x plus at least four uppercase hex digits, so 255 becomes
    ''' "ATSYNC=0x00FF".
    ''' </summary>
    Public Function AttachedDevice_SetSyncWord(value As UInteger) As Boolean

        Cmd("ATSYNC=0x" & Hex(value).PadLeft(4, "0"), "NoThInG")
        WaitForResponse(50)
        Return Not AT_timed_out

    End Function

    Public Function AttachedDevice_SetFrequency(frequency As UInteger) As Boolean

        Cmd("ATF=" & frequency, "OK")
        WaitForResponse(50)
        Return Not AT_timed_out

    End Function

    Public Function AttachedDevice_SetPower(power As UInteger) As Boolean

        Cmd("ATPL=" & power, "OK")
        WaitForResponse(250)
        Return Not AT_timed_out

    End Function

    Public Function AttachedDevice_SetDefaults() As Boolean

        Cmd("AT&Y8", "OK")
        WaitForResponse(250)
        ' Have to read OK or not tiemd out
        Return Not AT_timed_out

    End Function

    ''' <summary>
    ''' Unlocks the device first, then writes the ID. The default argument starts with one of the
    ''' prefixes AttachedDeviceIsConfigToolHarware recognises.
    ''' </summary>
    Public Function AttachedDevice_SetHWID(Optional value As String = "05-1004") As Boolean

        AttachedDevice_UnLock()
        Cmd("ATHWID=" & value, "OK")
        WaitForResponse(250)
        Return Not AT_timed_out

    End Function


    Public Function AttachedDevice_Reboot() As Boolean

        Cmd("ATRESTART", "OK")
        WaitForResponse(250)
        ' Have to read OK or not tiemd out
        Return Not AT_timed_out

    End Function


    ''' <summary>
    ''' Generic send-and-read: Cmd works out the awaited prefix, so an ATR command returns once its
    ''' remote reply arrives, and other commands return on the first plain reply. An empty string
    ''' comes back when the port was closed, the write failed, or nothing arrived, since Cmd cleared
    ''' LastATResponse.
    ''' </summary>
    Public Function AttachedDevice_Command(command As String, Optional timeout_ms As Integer = 1000) As String

        If Not Cmd(command) Then Return ""

        WaitForResponse(timeout_ms)

        Return LastATResponse

    End Function

    Public Function IsFormOpen(formName As String) As Boolean

        Dim CurrentForm As Object
        Dim win As Object

        IsFormOpen = False

        For Each CurrentForm In My.Application.OpenForms
            If CurrentForm.name = formName Then
                If CurrentForm.Visible Then win = CurrentForm
            End If
        Next

        If win IsNot Nothing Then Return True

    End Function

    ''' <summary>
    ''' Parses a one-field ATF? reply. An integer above 1,000,000 is taken as hertz: "868000000"
    ''' shows "868 MHz" in txtF, the raw number in the frequency box and "868.000 MHz" in the combo.
    ''' Any other single field is shown raw in txtF. Replies containing ", " give False.
    ''' </summary>
    Public Function F(line As String) As Boolean

        F = False

        Dim p() As String = {}

        p = Split(line, ", ")

        If UBound(p) = 0 Then
            If isInteger(p(0)) Then
                If CInt(p(0)) > 1000000 Then
                    Dim frequencyMHz As Double = (CDbl(p(0)) / 1000000)
                    winAdvancedPanel.txtF.Text = CStr(frequencyMHz) & " MHz"

                    winAdvancedPanel.txtRadioFrequency.Text = p(0)
                    If winAdvancedPanel.radioLocal.Checked Then
                        winAdvancedPanel.txtRadioFrequency.Text = p(0)
                    End If

                    winAdvancedPanel.cmbFrequency.Text = Format(CDbl(p(0)) / 1000000, "000.000") & " MHz"

                    F = True
                End If
            End If

            If Not F Then

                winAdvancedPanel.txtF.Text = p(0)

                F = True

            End If

        End If

    End Function

    Public Function RPOW(line As String) As Boolean

    End Function

    ''' <summary>
    ''' Strips an optional "POW: " label and needs at least four fields separated by comma-space,
    ''' placed in order into the 1, 5, 25 and 100 boxes; extra fields are ignored.
    ''' </summary>
    Public Function POW(line As String) As Boolean

        POW = False

        Dim p() As String = {}

        If line.StartsWith("POW: ") Then line = line.Replace("POW: ", "")

        p = Split(line, ", ")

        If UBound(p) >= 3 Then
            winAdvancedPanel.txtPOW1.Text = p(0)
            winAdvancedPanel.txtPOW5.Text = p(1)
            winAdvancedPanel.txtPOW25.Text = p(2)
            winAdvancedPanel.txtPOW100.Text = p(3)
            POW = True
        End If

    End Function

    ''' <summary>
    ''' Only a reply without any comma is accepted and shown in the baud combo.
    ''' </summary>
    Public Function DR(ByVal line As String) As Boolean

        DR = False

        Dim p() As String = {}

        p = Split(line, ",")

        If UBound(p) = 0 Then
            winAdvancedPanel.cmbRADIOBAUD.Text = p(0)
            DR = True
        End If

    End Function

    ''' <summary>
    ''' Used by two paths in RxData: a query reply carrying the number, and the value cut from the
    ''' ATATML= command after an OK. Non-integer text leaves the stored limit unchanged.
    ''' </summary>
    Public Function ATML(ByVal line As String) As Boolean

        If isInteger(line) Then

            AttachedDevice.TxAttemptsLimit = CUInt(line)

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same two-path rule as ATML, for the hops limit.
    ''' </summary>
    Public Function HTTL(ByVal line As String) As Boolean

        If isInteger(line) Then

            AttachedDevice.HopsTTL = CUInt(line)

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same two-path rule as ATML; both the ATPKTMODE and ATPKTMODET forms end here.
    ''' </summary>
    Public Function PKTMODE(ByVal line As String) As Boolean

        If isInteger(line) Then

            AttachedDevice.PacketMode = CUInt(line)

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same two-path rule as ATML, for the receive mode.
    ''' </summary>
    Public Function RXMODE(ByVal line As String) As Boolean

        If isInteger(line) Then

            AttachedDevice.RxMode = CUInt(line)

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Accepts four shapes: a plain OK (no change, False), "FRAC OFFSET n", "RFRACO: n", or a bare
    ''' number. The labelled forms must hold a single field. The bare number is shown but still
    ''' returns False.
    ''' </summary>
    Public Function RFRACO(ByVal line As String) As Boolean
        RFRACO = False
        If (line.StartsWith("OK")) Then
        ElseIf (line.StartsWith("FRAC OFFSET")) Then
            Dim p() As String = {}

            line = line.Replace("FRAC OFFSET ", "")
            p = Split(line, ", ")

            If UBound(p) = 0 Then
                winAdvancedPanel.txtFRACO.Text = p(0)
                RFRACO = True
            End If

        ElseIf line.StartsWith("RFRACO:") Then
            Dim p() As String = {}

            line = line.Replace("RFRACO: ", "")
            p = Split(line, ", ")

            If UBound(p) = 0 Then
                winAdvancedPanel.txtFRACO.Text = p(0)
                RFRACO = True
            End If

        ElseIf isNumber(line) Then
            winAdvancedPanel.txtFRACO.Text = line
        End If

    End Function

    ''' <summary>
    ''' Expects exactly "address,timeOn,awakeCounter"; a leading OK returns True at once. timeOn 0
    ''' or 1 becomes Sleeping or Awake in the grid, and any other value writes an empty state.
    ''' </summary>
    Public Function RXM(ByVal line As String) As Boolean

        Dim p() As String = {}
        p = Split(line, ",")

        RXM = False

        Dim timeOn As String
        Dim awakeCounter As Integer = 0

        Dim nodeState As String = ""

        If line.StartsWith("OK") Then Return True

        If UBound(p) <> 2 Then Return False

        timeOn = p(1)
        If isInteger(p(2)) Then awakeCounter = CInt(p(2))

        Select Case timeOn
            Case "0" : nodeState = "Sleeping"
            Case "1" : nodeState = "Awake"
        End Select

        RefreshData(DATA_PARAMETER.STATE, p(0), nodeState, -1)

        ' A reply from the unit being searched for, compared without regard to case, ends the
        ' search and opens that unit's advanced panel.
        If UCase(p(0)) = UCase(GlobalUnitSearch) Then
            GlobalUnitSearch = ""
            winUnitSearch.Close()
            winProgress.FinishNow()
            LoadAdvancedFormForUnit(p(0))

        ElseIf Len(GlobalUnitSearch) = 0 And Len(GlobalCodeEntry) > 0 Then
            If UBound(p) >= 2 Then
                If isInteger(p(1)) And isInteger(p(2)) Then
                    If CInt(p(1)) > 0 And CInt(p(2)) > 0 Then


                        GlobalCodeEntry = ""
                        winUnitSearch.Close()
                        winProgress.FinishNow()
                        LoadAdvancedFormForUnit(p(0))
                        ConfigDestinationSet(p(0))
                    End If
                End If
            End If
        End If

        ' For the current destination, a positive counter is shown and starts the panel's
        ' countdown timer, while 0 clears the label and stops the timer.
        If p(0) = GlobalConfigDestination Then

            If awakeCounter > 0 Then
                GlobalConfigDestinationAwakeCounter = awakeCounter
                winAdvancedPanel.lblAwakeCounter.Text = GlobalConfigDestinationAwakeCounter
                winAdvancedPanel.timAwakeCounter.Enabled = True
            Else
                GlobalConfigDestinationAwakeCounter = 0
                winAdvancedPanel.lblAwakeCounter.Text = ""
                winAdvancedPanel.timAwakeCounter.Enabled = False
            End If

            winAdvancedPanel.lblNodeState.Text = nodeState
            RXM = True
        End If

    End Function

    ''' <summary>
    ''' Needs exactly ten comma fields, and field 7 must be "0x" plus eight hex digits, split into
    ''' four byte pairs. A zero first pair gives the other three pairs joined by dots, so
    ''' "0x00020103" shows "02.01.03".
    ''' </summary>
    Public Function RPING(ByVal line As String) As Boolean
        RPING = False

        Dim q(3) As String
        Dim p() As String = {}

        p = Split(line, ",")

        If UBound(p) = 9 Then
            If p(7).StartsWith("0x") Then
                line = p(7).Substring(2)
                If Len(line) = 8 Then
                    Dim i As Integer
                    For i = 0 To UBound(q)
                        q(i) = line.Substring(i * 2, 2)
                    Next

                    If Hex2Dec(q(0)) = 0 Then
                        line = ""
                        For i = 1 To UBound(q)
                            If i > 1 Then line &= "."
                            line &= q(i)
                        Next
                    ElseIf (Hex2Dec(q(0)) And &H80) > 0 Then
                        line = "build " & (Convert.ToUInt32(line, 16) And (UInt32.MaxValue >> 1)).ToString
                    Else
                        line = ""
                        For i = 0 To UBound(q)
                            If i > 0 Then line &= "."
                            line &= q(i)
                        Next
                    End If

                    winAdvancedPanel.txtSoftwareVersion.Text = line
                    RPING = True
                End If
            End If
        End If

    End Function


    Public Function RBUTTON(ByVal line As String) As Boolean

        Dim p() As String = {}

        p = Split(line, ",")

        If UBound(p) = 2 Then

            If p(0) = winAdvancedPanel.txtCD.Text Then

            End If
        End If

    End Function

    ''' <summary>
    ''' Handles "RTIME: value" with a single field. An integer is read as seconds since 1970 UTC and
    ''' shown in ISO form without an offset. Otherwise, text of at least 25 characters with dashes
    ''' at positions 4 and 7 and a T at 10 is shown with the T replaced by a space and a space
    ''' inserted before '+'.
    ''' </summary>
    Public Function RTIME(ByVal line As String) As Boolean
        Dim sdate As String

        RTIME = False

        If line.StartsWith("OK") Then
            Exit Function
        Else

            If line.StartsWith("RTIME: ") Then

                Dim p() As String = {}
                line = line.Replace("RTIME: ", "")
                p = Split(line, ",")

                If UBound(p) = 0 Then

                    Dim BaseTime As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

                    Dim DeviceEpoch As UInt32

                    Dim date_ As DateTime = BaseTime

                    If isInteger(p(0)) Then
                        DeviceEpoch = CUInt(p(0))

                        date_ = date_.AddSeconds(DeviceEpoch)
                        winAdvancedPanel.lblCurrentDateAndTime.Text = Format(date_, ISO8601_DATE_STRING_FORMAT)

                        RTIME = True
                    Else
                        Dim chars() As Char = p(0).ToCharArray
                        If UBound(chars) >= 24 Then
                            If chars(4) = "-" And chars(7) = "-" And chars(10) = "T" Then
                                sdate = p(0).Replace("T", " ").Replace("+", " +")
                                winAdvancedPanel.lblCurrentDateAndTime.Text = sdate

                                RTIME = True
                            End If
                        End If
                    End If

                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Rewrites the five-field comma layout into the four-group layout RM parses, with a fixed 100
    ''' added to the second group: "X,-80,-75,3.6,0102" becomes "X;-80,-75,100;3.6;0102".
    ''' </summary>
    Private Function Convert_RM_From_Old_To_New_Format(ByVal line As String)
        Dim z() As String = Split(line, ",")
        Dim c As String = line
        If UBound(z) = 4 Then
            c = z(0) & ";"
            c &= z(1) & "," & z(2) & ",100;"
            c &= z(3) & ";"
            c &= z(4)
        End If

        Return c
    End Function


    ''' <summary>
    ''' Parses a remote message ("RM: " or "BRM: "). It updates the grid with local signal, supply
    ''' and a time stamp, then decodes the hex payload into bytes for FLeckMac_Rx.
    ''' </summary>
    Public Function RM(ByVal line As String) As Boolean


        RM = False

        If line.StartsWith("OK") Then Exit Function
        If Not line.StartsWith("RM: ") And Not line.StartsWith("BRM: ") Then Exit Function

        Dim p() As String = {}
        Dim p1() As String
        Dim p2() As String
        Dim p3() As String
        Dim nodeAddress As String
        Dim dataStr As String
        Dim data() As Byte

        line = line.Replace("BRM: ", "")
        line = line.Replace("RM: ", "")
        p = Split(line, ";")

        ' Two or fewer ';' groups mean the comma-only layout, which is rewritten into four groups
        ' before parsing.
        If UBound(p) <= 1 Then
            line = Convert_RM_From_Old_To_New_Format(line)
            Log("converted message format: " & line & vbCrLf)
            p = Split(line, ";")
        End If

        ' Groups are the address header, signal values, supply, and the hex payload; any other
        ' count is rejected.
        If UBound(p) <> 3 Then Exit Function

        p1 = Split(p(0), ",")

        nodeAddress = ""
        If UBound(p1) >= 0 Then nodeAddress = p1(0)

        If Len(nodeAddress) = 0 Then Exit Function

        p2 = Split(p(1), ",")
        If UBound(p2) >= 0 Then RefreshData(DATA_PARAMETER.RSSI_LOCAL, nodeAddress, p2(0), -1)
        If UBound(p2) >= 1 Then RefreshData(DATA_PARAMETER.RSSI_REMOTE, nodeAddress, p(2), -1)

        p3 = Split(p(2), ",")
        If UBound(p3) >= 0 Then RefreshData(DATA_PARAMETER.SUPPLY, nodeAddress, p3(0), -1)
        RefreshData(DATA_PARAMETER.DATETIME, nodeAddress, DateTimeNow, -1)

        dataStr = p(3)
        data = {}
        Dim l As Integer = Len(dataStr)
        ' Odd-length payloads are rejected after the grid has already been updated, so the return
        ' value reports only on the payload.
        If (l \ 2) * 2 = l Then

            Dim i As Integer
            For i = 0 To l - 1 Step 2
                ReDim Preserve data(UBound(data) + 1)
                data(UBound(data)) = CByte(Hex2Dec(dataStr.Substring(i, 2)))
            Next

            ' A one-byte payload is decoded but not passed on; only two or more bytes reach
            ' FLeckMac_Rx.
            If UBound(data) >= 1 Then
                FLeckMac_Rx(nodeAddress, data)
            End If

            RM = True
        End If

    End Function

    ''' <summary>
    ''' Accepts "RRI: n" or a bare integer: "90" shows "1.5 minutes" beside the raw 90.
    ''' </summary>
    Public Function RRI(ByVal line As String) As Boolean
        RRI = False

        If line.StartsWith("OK") Then Exit Function

        If line.StartsWith("RRI: ") Then
            Dim p() As String = {}
            line = line.Replace("RRI: ", "")
            p = Split(line, ", ")

            If UBound(p) = 0 Then
                winAdvancedPanel.txtRRI.Text = DescribeTime(p(0))
                winAdvancedPanel.txtRRI2.Text = p(0)
                RRI = True
            End If
        Else
            If isInteger(line) Then
                winAdvancedPanel.txtRRI.Text = DescribeTime(line)
                winAdvancedPanel.txtRRI2.Text = line
                RRI = True
            End If
        End If
    End Function

    Public Function RPL(ByVal line As String) As Boolean

    End Function

    ''' <summary>
    ''' Returns True for every line, so any reply after ATCD? counts as matched.
    ''' </summary>
    Public Function CD(ByVal line As String) As Boolean

        If line.StartsWith("CD:") Then
            Dim p() As String = {}
            line = line.Replace("CD: ", "")

            p = Split(line, ",")

            If UBound(p) = 2 Then
                Dim nodeAddress = p(0)
            End If
        End If

        Return True

    End Function

    Public Sub LoadAdvancedFormForUnit(uid As String)
        ' A Nothing uid reopens the panel for the current destination without changing it.
        If Not uid Is Nothing Then GlobalConfigDestination = uid
        winAdvancedPanel.Show()
        CenterOnForm(winMain, winAdvancedPanel)
        winAdvancedPanel.BringToFront()
        If Not uid Is Nothing Then winAdvancedPanel.txtCD.Text = uid
    End Sub

    ''' <summary>
    ''' Takes the address from a three-field reply, with or without the "UT: " label, and opens the
    ''' advanced panel for it only when no destination has been chosen yet.
    ''' </summary>
    Public Function UT(ByVal line As String) As Boolean

        Dim nodeAddress As String = ""

        If line.StartsWith("UT:") Then
            Dim p() As String = {}

            line = line.Replace("UT: ", "")

            p = Split(line, ",")

            If UBound(p) = 2 Then
                nodeAddress = p(0)
            End If

        ElseIf line.Contains(",") Then
            Dim p() As String = {}

            p = Split(line, ",")

            If UBound(p) = 2 Then
                nodeAddress = p(0)
            End If
        End If

        If GlobalConfigDestination = "" And Len(nodeAddress) > 0 Then
            LoadAdvancedFormForUnit(nodeAddress)
        End If

    End Function

    ''' <summary>
    ''' Six-field reply: field 0 is the address and field 1 its signal, written to the grid, while
    ''' field 4 is shown as the logger's entry count.
    ''' </summary>
    Public Function RDLINFO(ByVal line As String) As Boolean

        RDLINFO = False

        If line.StartsWith("OK") Then Exit Function

        If line.StartsWith("RDLINFO:") Then
            Dim p() As String = {}

            line = line.Replace("RDLINFO: ", "")
            p = Split(line, ",")

            If UBound(p) = 5 Then
                RefreshData(DATA_PARAMETER.RSSI_LOCAL, p(0), p(1), -1)
                winAdvancedPanel.txtRDL_entries.Text = p(4)
            End If

        End If


    End Function


    ''' <summary>
    ''' Starts the erase progress display with a 35,000 ms expected duration and a 500 ms tick. The
    ''' closing message box is modal, so the call returns only after the user dismisses it, while
    ''' the timer keeps running.
    ''' </summary>
    Public Sub DataLoggerErase_Started()
        winProgress.Show()
        CenterOnForm(winAdvancedPanel, winProgress)
        winProgress.Percentage = 0
        winProgress.Text = "waiting for confirmation"

        DataLoggerErase_Start = Now
        DataLoggerErase_ExpectedCompletetion = 35000

        winAdvancedPanel.timDataloggerEraseTimer.Interval = 500
        winAdvancedPanel.timDataloggerEraseTimer.Enabled = True

        MyMsgBox("The erase process can take upto 30 seconds", MsgBoxStyle.Information, "")
    End Sub
    ''' <summary>
    ''' Progress is the elapsed share of 35 s, so 7 s in shows 20%. Past the limit the timer stops,
    ''' the progress window closes and ATRM=2106 is sent.
    ''' </summary>
    Public Sub DataLoggerErase_Tick()
        Dim d As TimeSpan = Now - DataLoggerErase_Start

        If d.TotalMilliseconds > DataLoggerErase_ExpectedCompletetion Then
            winAdvancedPanel.timDataloggerEraseTimer.Enabled = False
            winProgress.FinishNow()
            MyMsgBox("The erase process timed-out", MsgBoxStyle.Information, "Tiemout")
            Cmd("ATRM=2106")
            Return
        End If

        winProgress.Percentage = d.TotalMilliseconds / DataLoggerErase_ExpectedCompletetion * 100
    End Sub
    ''' <summary>
    ''' Shows the real duration, stops the timer and re-enables the logger configuration group.
    ''' </summary>
    Public Sub DataLoggerErase_Complete()

        Dim d As TimeSpan = Now - DataLoggerErase_Start
        winProgress.Percentage = 100
        winProgress.Text = "erase process took " & CInt(d.TotalSeconds) & " seconds"

        winAdvancedPanel.timDataloggerEraseTimer.Enabled = False

        winAdvancedPanel.lblDataLoggerConfigNakMsg.Visible = False
        winAdvancedPanel.RDLCONFIG_Group.Enabled = True
    End Sub
    ''' <summary>
    ''' Closes progress, stops the timer and re-enables the configuration group so the user can
    ''' retry.
    ''' </summary>
    Public Sub DataLoggerErase_Error()
        winProgress.FinishNow()
        winAdvancedPanel.timDataloggerEraseTimer.Enabled = False

        MyMsgBox("The remote device reported a data logger error", MsgBoxStyle.Exclamation, "Datalogger Error")

        winAdvancedPanel.RDLCONFIG_Group.Enabled = True
    End Sub

    ''' <summary>
    ''' Linear search on the ID column. An unknown unit returns -1 unless createNew adds a row,
    ''' which also gets the grid's context menu.
    ''' </summary>
    Public Function GetRowIndex(ByVal uid As String, createNew As Boolean) As Integer
        Dim i As Integer
        Dim rowindex As Integer = -1
        Dim dg = winMain.dataGridView

        For i = 0 To dg.RowCount - 1

            If dg.Item(winMain.colID.Index, i).Value = uid Then
                rowindex = i
                Exit For
            End If
        Next
        If rowindex = -1 Then
            Console.WriteLine("New Unit: " & uid)
            If createNew Then
                dg.Rows.Add()
                dg.Rows(dg.RowCount - 1).ContextMenuStrip = winMain.ContextMenuStrip_Grid
                rowindex = dg.RowCount - 1
                ' After a loop that found nothing, i equals the old row count, which is exactly
                ' the index of the row just added.
                dg.Item(winMain.colID.Index, i).Value = uid
            End If
        End If

        Return rowindex
    End Function

    ''' <summary>
    ''' An invalid index is caught and reported to the user instead of thrown.
    ''' </summary>
    Public Sub RemoveRow(ByVal Index As Integer)
        Try
            winMain.dataGridView.Rows.Remove(winMain.dataGridView.Rows.Item(Index))
        Catch ex As Exception
            MyMsgBox("Could not remove unit from list.", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one value into the column chosen by parameter, finding or creating the unit's row
    ''' when rowIndex is -1. A supply value for the current config destination is also shown with a
    ''' V suffix on the advanced panel. Parameters without a case leave the grid untouched.
    ''' </summary>
    Public Sub RefreshData(parameter As DATA_PARAMETER, uid As String, value As String, Optional rowIndex As Integer = -1)

        If rowIndex = -1 Then
            rowIndex = GetRowIndex(uid, True)
        End If

        If rowIndex > -1 Then

            Select Case parameter
                Case DATA_PARAMETER.RSSI_LOCAL
                    winMain.dataGridView.Item(winMain.colSignal.Index, rowIndex).Value = value

                Case DATA_PARAMETER.SUPPLY
                    winMain.dataGridView.Item(winMain.colSupply.Index, rowIndex).Value = value
                    If GlobalConfigDestination = uid Then
                        winAdvancedPanel.txtBattery.Text = value & "V"
                    End If

                Case DATA_PARAMETER.DATA_EXT_SUPPLY
                    winMain.dataGridView.Item(winMain.colExtSupply.Index, rowIndex).Value = value

                Case DATA_PARAMETER.STATE
                    winMain.dataGridView.Item(winMain.colState.Index, rowIndex).Value = value

                Case DATA_PARAMETER.DATETIME
                    winMain.dataGridView.Item(winMain.colDateTime.Index, rowIndex).Value = value

                Case DATA_PARAMETER.UNIT_TYPE
                    winMain.dataGridView.Item(winMain.colType.Index, rowIndex).Value = value
            End Select

        Else
            Warning_WriteLine("Can't find " & uid & " in the table")
        End If

    End Sub

    ''' <summary>
    ''' Strips any label up to the first ':' and reads one of two forms. The grouped form is
    ''' "address,...;signal,...;supply;..." with three or more groups. The flat form is
    ''' "address,signal,x,supply,..." with four or more fields, where field 2 is skipped. Both
    ''' update signal, supply and the row's time stamp, creating the row if needed.
    ''' </summary>
    Public Sub DetailedHeader(ByVal str As String)
        Dim p() As String
        Dim q() As String
        Dim nodeAddress = ""

        Dim rowIndex As Integer

        Dim i = str.IndexOf(":")
        If i > 0 Then
            str = str.Substring(i + 1)
            str = str.Trim
        End If

        p = Split(str, ";")

        If UBound(p) >= 2 Then
            q = Split(p(0), ",")
            If UBound(q) >= 0 Then nodeAddress = q(0)
            rowIndex = GetRowIndex(nodeAddress, True)
            If UBound(p) >= 1 Then
                q = Split(p(1), ",")
                If UBound(q) >= 0 Then RefreshData(DATA_PARAMETER.RSSI_LOCAL, nodeAddress, q(0), rowIndex)
            End If

            If UBound(p) >= 2 Then RefreshData(DATA_PARAMETER.SUPPLY, nodeAddress, p(2), rowIndex)
            RefreshData(DATA_PARAMETER.DATETIME, nodeAddress, DateTimeNow, rowIndex)

        Else
            p = Split(str, ",")
            If UBound(p) >= 3 Then

                rowIndex = GetRowIndex(p(0), True)
                With winMain.dataGridView

                    RefreshData(DATA_PARAMETER.RSSI_LOCAL, p(0), p(1), rowIndex)
                    RefreshData(DATA_PARAMETER.SUPPLY, p(0), p(3), rowIndex)
                    .Item(winMain.colDateTime.Index, rowIndex).Value = DateTimeNow

                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Needs at least two comma fields; makes sure a row exists for the first one and stamps its
    ''' time, and any error is swallowed.
    ''' </summary>
    Public Sub AddressOnlyHeader(ByVal str As String)

        Dim nodeAddress As String
        Dim rowindex As Integer

        Try

            Dim p() As String = {}

            p = Split(str, ",")

            If UBound(p) >= 1 Then
                rowindex = GetRowIndex(p(0), True)
                With winMain.dataGridView
                    .Item(winMain.colID.Index, rowindex).Value = p(0)
                    .Item(winMain.colDateTime.Index, rowindex).Value = DateTimeNow
                End With
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The reply is consumed by CD through RxData.
    ''' </summary>
    Public Sub ConfigDestinationGet()
        Cmd("ATCD?")
        WaitForResponse(500)
    End Sub

    Public Sub ConfigDestinationSet(ByVal address As String)
        ' Dashes become commas before sending, so "02-000012" goes out as "ATCD=02,000012".
        address = Replace(address, "-", ",")
        Cmd("ATCD=" & address)
        WaitForResponse(500)
    End Sub

    ''' <summary>
    ''' Splits "ACTION: payload" and handles only RDLINFO.
    ''' </summary>
    Private Function RDL_(ByVal line As String) As Boolean

        Dim p() As String
        Dim q() As String
        Dim payload As String = line

        RDL_ = False

        q = Split(payload, ": ")
        If UBound(q) > 0 Then
            Dim action As String = q(0)
            payload = q(1)

            p = Split(payload, ",")

            If UBound(p) >= 0 Then

                ' this defines a datalogger information response
                If action = "RDLINFO" Then
                    ' A waiter expecting "RM:" is re-pointed at "RDLINFO:" so that RxData's final
                    ' prefix check matches this line.
                    If ExpectedRemoteResponse = "RM:" Then ExpectedRemoteResponse = "RDLINFO:"

                    AddressOnlyHeader(payload)

                    RDLINFO(line)
                    RDL_ = True

                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Receives the text after "RSENSOR: " and needs six or more fields: 0 is the address, 3 the
    ''' supply and 4 the external supply.
    ''' </summary>
    Private Sub RSENSOR(ByVal line As String)
        Dim p() As String = {}

        p = Split(line, ",")

        If UBound(p) >= 5 Then
            RefreshData(DATA_PARAMETER.SUPPLY, p(0), p(3), -1)
            RefreshData(DATA_PARAMETER.DATA_EXT_SUPPLY, p(0), p(4), -1)
        End If

    End Sub

    ''' <summary>
    ''' Takes four or more ';' groups after the label: address, signal, supply, and external supply
    ''' followed by extra data.
    ''' </summary>
    Private Sub RSDC(ByVal line As String)
        Dim p() As String = {}
        Dim nodeAddress As String = ""
        Dim sensorSupplyVoltage As String = ""
        Dim extSupplyVoltage As String = ""

        Dim i = line.IndexOf(":")
        If i > 0 Then
            line = line.Substring(i + 1)
            line = line.Trim
        End If

        'e.g. [RSDC: 3339332,-41; 5,6,1,-1034; OK]
        p = Split(line, ";")

        If UBound(p) >= 3 Then

            Dim unitInfo = Split(p(0), ",")
            Dim rssi = Split(p(1), ",")
            Dim supply = Split(p(2), ",")
            Dim externalSupply = Split(p(3), ",")

            If UBound(unitInfo) >= 0 Then nodeAddress = unitInfo(0)
            If UBound(supply) >= 0 Then sensorSupplyVoltage = supply(0)
            If UBound(externalSupply) >= 0 Then extSupplyVoltage = externalSupply(0)

            RefreshData(DATA_PARAMETER.SUPPLY, nodeAddress, sensorSupplyVoltage, -1)
            RefreshData(DATA_PARAMETER.DATA_EXT_SUPPLY, nodeAddress, extSupplyVoltage, -1)

            ' After a manual sample request it shows one popup. A fourth group of "12.1,0,5,7"
            ' gives "External Voltage: 12.1V" and "Data: 5, 7", with field 1 skipped. The flag is
            ' then cleared, so later RSDC lines update only the grid.
            If ManualSensorSampleRequested Then
                Dim str As String = ""

                If UBound(externalSupply) >= 0 Then
                    str &= "External Voltage: " & externalSupply(0) & "V"
                End If

                If UBound(externalSupply) >= 2 Then
                    str &= vbCrLf & "Data: "

                    For i = 2 To UBound(externalSupply)
                        If i > 2 Then str &= ","
                        str &= externalSupply(i)
                    Next
                End If

                str = Replace(str, ",", ", ")
                MyMsg(str, "Sensor Data Received")
                ManualSensorSampleRequested = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Serial receive handler. New text is appended to the unfinished tail in RxBuffer and split on
    ''' CRLF, and the final piece always goes back to RxBuffer, so a line is handled only once its
    ''' CRLF arrives. Each complete line is logged, then routed by its own label or, failing that,
    ''' by LastATcommand. After all lines, the reply flags are set from the last complete line.
    ''' </summary>
    Public Sub RxData(ByVal s As Object, ByVal e As System.EventArgs)

        Dim timecode As Object

        Dim strs() As String = {}
        Dim p() As String = {}
        Dim lineLabel As String = ""

        Dim str As String = ""
        Dim matchDetected As Boolean

        Dim str_in As String = winMain.SerialPort1.ReadExisting()

        ' While logger recording is on, the received text is read from the port and not parsed.
        If GlobalLoggerRecord Then

        Else
            ' This prevents an error on the first pass...
            If LastATcommand Is Nothing Then LastATcommand = ""

            ' RxBuffer "RM: A" plus new text "B;1", CRLF, "OK", CRLF, "RT" gives the lines "RM:
            ' AB;1" and "OK", with "RT" held back.
            strs = Split(RxBuffer & str_in, vbCrLf, -1, CompareMethod.Text)

            If UBound(strs) > 0 Then
                'line: combine the current reception with anything left of prev reception
                For i As Integer = 0 To UBound(strs)
                    If i = UBound(strs) Then
                        RxBuffer = strs(i)
                    Else
                        If Len(strs(i)) <> 0 Then
                            'stores whole full data in line
                            str = strs(i)

                            strs(i) = ""

                            ' Lines containing ";2111" are logged as a single dot instead of their
                            ' full text.
                            If InStr(str, ";2111", CompareMethod.Text) = 0 Then
                                Log(str & vbCrLf)
                            Else
                                Log(".")
                            End If

                            Console.WriteLine("line => """ & str & """")

                            If Len(ExpectedRemoteResponse) > 0 Then
                                ExpectedRemoteResponse = ExpectedRemoteResponse

                            End If

                            ' Response is not blank
                            If Len(str) > 0 Then
                                ' This str defines a datalogger information response
                                If str.StartsWith("RDL") Or str.StartsWith("BRDL") Then
                                    ' Data-logger lines skip all the remaining routing for this
                                    ' line.
                                    matchDetected = RDL_(str)

                                    Continue For
                                End If

                                ' p(0), the text before the first ": ", is the label; a line
                                ' without ": " becomes its own label.
                                p = Split(str, ": ")

                                lineLabel = p(0)
                                ' RSENSOR and RSDC are checked before any command-based branch, so
                                ' they are parsed even while ATCD? or ATCD= is pending. Labels
                                ' tested later, such as RM, are reached only when no earlier
                                ' command branch applies.
                                If lineLabel.StartsWith("RSENSOR") Then
                                    RSENSOR(p(1))

                                ElseIf lineLabel.StartsWith("RSDC") Then
                                    DetailedHeader(str)
                                    RSDC(str)
                                ElseIf LastATcommand.StartsWith("ATCD?") Then
                                    matchDetected = CD(str)
                                ElseIf LastATcommand.StartsWith("ATCD=") Then
                                    If str.StartsWith("OK") Then
                                        ' Action completed
                                        matchDetected = True
                                    End If
                                ElseIf lineLabel.StartsWith("RRXM") Or (lineLabel.StartsWith("BRRXM")) Then
                                    ' An RRXM line answers a request Cmd registered as "RM:", so
                                    ' the awaited prefix is switched to match it; RTIME, RPL and
                                    ' RRI do the same below.
                                    If ExpectedRemoteResponse = "RM:" Then ExpectedRemoteResponse = "RRXM:"
                                    AddressOnlyHeader(p(1))
                                    matchDetected = RXM(p(1))

                                ElseIf LastATcommand.StartsWith("ATRRXMODE=") Then
                                    If str.StartsWith("OK") Then
                                        matchDetected = RXM(str)
                                    End If

                                ElseIf LastATcommand.StartsWith("ATRADIOBAUD=") Or LastATcommand.StartsWith("ATDR=") Then
                                    If str.StartsWith("OK") Then
                                        matchDetected = True
                                    End If

                                ElseIf lineLabel.StartsWith("RPING") Then
                                    DetailedHeader(str)
                                    matchDetected = RPING(str) ' updates the software version
                                ElseIf lineLabel.StartsWith("RBUTTON") Then
                                    RBUTTON(str)
                                ElseIf lineLabel.StartsWith("RTIME") Then
                                    ' the card will get the RTC time as payload of a RM:...
                                    If ExpectedRemoteResponse = "RM:" Then ExpectedRemoteResponse = "RTIME:"
                                    matchDetected = RTIME(str) ' updates the displayed date and time

                                ElseIf lineLabel.StartsWith("RM") Or (lineLabel.StartsWith("BRM")) Then
                                    matchDetected = RM(str) ' expand to new message format

                                ElseIf lineLabel.StartsWith("RPL") Then
                                    ' the card will signal its power level as payload of a RM:...
                                    If ExpectedRemoteResponse = "RM:" Then ExpectedRemoteResponse = "RPL:"
                                    matchDetected = RPL(str)

                                ElseIf lineLabel.StartsWith("RRI") Then
                                    ' the card will signal its re-transmission interval as payload of a RM:...
                                    If ExpectedRemoteResponse = "RM:" Then ExpectedRemoteResponse = "RRI:"
                                    matchDetected = RRI(str) ' updates the re-transmission interval

                                ElseIf lineLabel.StartsWith("RFRACO") Then
                                    matchDetected = RFRACO(str)

                                ElseIf lineLabel.StartsWith("RPOW") Or lineLabel.StartsWith("POWER CAL ") Then
                                    matchDetected = RPOW(str)

                                ElseIf LastATcommand.StartsWith("ATCD=") Then
                                    If str = "OK" Then
                                        GlobalConfigDestination = LastATcommand.Replace("ATCD=", "")
                                    End If

                                ElseIf LastATcommand.StartsWith("ATRFBP=") Then
                                    If str = "OK" Then
                                        ' Action completed
                                        matchDetected = True
                                    End If
                                ElseIf LastATcommand.StartsWith("ATF=") Then
                                    If str = "OK" Then
                                        ' Action completed
                                        matchDetected = True
                                    End If

                                ElseIf lineLabel.StartsWith("ACK") Or lineLabel.StartsWith("NAK") Then
                                    ' ACK and NAK lines never set matchDetected; ProcessACK
                                    ' signals them through ACK_response_received instead.
                                    ProcessACK(str, LastATcommand)

                                ElseIf LastATcommand.StartsWith("ATATML=") Then
                                    If str = "OK" Then
                                        ' The OK reply carries no value, so the stored setting is
                                        ' taken from the text after '=' in the command just sent.
                                        ATML(ExtractValueFromAtCommandWrite(LastATcommand))
                                        matchDetected = True
                                    End If

                                ElseIf LastATcommand.StartsWith("ATHTTL=") Then
                                    If str = "OK" Then
                                        HTTL(ExtractValueFromAtCommandWrite(LastATcommand))
                                        matchDetected = True
                                    End If

                                ElseIf LastATcommand.StartsWith("ATRXMODE=") Then
                                    If str = "OK" Then
                                        RXMODE(ExtractValueFromAtCommandWrite(LastATcommand))
                                        matchDetected = True
                                    End If

                                ElseIf LastATcommand.StartsWith("ATPKTMODE=") Or LastATcommand.StartsWith("ATPKTMODET=") Then
                                    If str = "OK" Then
                                        PKTMODE(ExtractValueFromAtCommandWrite(LastATcommand))
                                        matchDetected = True
                                    End If

                                Else
                                    ' Plain replies to local queries, lines without exactly one ":
                                    ' " separator, are matched by the exact command text.
                                    If UBound(p) <> 1 Then

                                        Select Case LastATcommand

                                            Case "ATUT?"
                                                matchDetected = True
                                                AttachedDevice.UnitTypeString = str
                                                UpdateAttachedDeviceStatus()
                                            Case "ATHWID?"
                                                matchDetected = True
                                                AttachedDevice.HardwareIdString = str
                                                UpdateAttachedDeviceStatus()
                                            Case "ATID?"
                                                matchDetected = True
                                                AttachedDevice.UID = str
                                                UpdateAttachedDeviceStatus()
                                            Case "ATSERIAL?"
                                                matchDetected = True
                                                AttachedDevice.Serial = str
                                            Case "ATSOFT?"
                                                ' Keeps the text before any ';' and, for a comma
                                                ' list, the first item containing a dot, so
                                                ' "x,1.2.3" yields "1.2.3".
                                                str_in = str.Split(";")(0)

                                                If str_in.Contains(",") Then
                                                    'Can be a list of dates too (We're assuming the valid one will always contain a .)
                                                    Dim strlist() As String = Split(str_in, ",")
                                                    If UBound(strlist) > 0 Then
                                                        For Each itm In strlist
                                                            If itm.Contains(".") Then
                                                                str_in = itm
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If

                                                AttachedDevice.Software = str_in
                                                UpdateAttachedDeviceStatus()
                                                matchDetected = True
                                            Case "ATCD?"
                                                matchDetected = CD(str)
                                            Case "ATF?"
                                                AttachedDevice.Frequency = str
                                                UpdateAttachedDeviceStatus()
                                                matchDetected = F(str)
                                            Case "ATPOW1?"
                                                winAdvancedPanel.txtPOW1.Text = str
                                            Case "ATPOW5?"
                                                winAdvancedPanel.txtPOW5.Text = str
                                            Case "ATPOW25?"
                                                winAdvancedPanel.txtPOW25.Text = str
                                            Case "ATPOW100?"
                                                winAdvancedPanel.txtPOW100.Text = str
                                            Case "ATPOW?"
                                                matchDetected = POW(str)
                                            Case "ATFRACO?"
                                                matchDetected = RFRACO(str)
                                            Case "ATRADIOBAUD?", "ATDR?"
                                                matchDetected = DR(str)
                                            Case "ATATML?"
                                                matchDetected = ATML(str)
                                            Case "ATHTTL?"
                                                matchDetected = HTTL(str)
                                            Case "ATRXMODE?"
                                                matchDetected = RXMODE(str)
                                            Case "ATPKTMODE?", "ATPKTMODET?"
                                                matchDetected = PKTMODE(str)
                                            Case "ATRTC?"
                                                ' The RTC reply is held in timecode and copied to
                                                ' LastATResponse in the final step.
                                                timecode = str
                                                matchDetected = True
                                            Case Else

                                                ' For other AT commands, any reply ends a query or a
                                                ' command without '=' or '?', while a write needs an
                                                ' exact OK.
                                                If LastATcommand.StartsWith("AT") Then
                                                    If LastATcommand.Contains("?") Then
                                                        matchDetected = True
                                                    ElseIf LastATcommand.Contains("=") Then
                                                        If str = "OK" Then
                                                            ' Action completed
                                                            matchDetected = True
                                                            LastATResponse = str
                                                        End If
                                                    Else
                                                        matchDetected = True
                                                    End If
                                                End If
                                        End Select
                                    End If

                                End If

                            End If
                        End If
                    End If
                Next
            Else

                ' With no CRLF yet, the whole text waits in RxBuffer and also stays in str, so the
                ' ERROR and match checks below still see it.
                str = strs(0)
                RxBuffer = str 'add the tail of last incomplete rx data

            End If

            ' ERROR anywhere in the last line counts as a reply, so waiters stop and can inspect
            ' AT_error.
            If str.Contains("ERROR") Then
                matchDetected = True
                AT_error = True
            End If

            ' Final step, run once per call. If any line matched, LastATResponse takes the
            ' timecode or, when still empty, the last line. With a prefix awaited, only a last
            ' line starting with it sets ExpectedRemoteResponse_Received, and BRM: is read as RM:
            ' for this test. With no prefix awaited, any match counts as a plain reply.
            ' LastATcommand is then cleared so later lines are not routed by it.
            If matchDetected Then
                If Len(timecode) > 0 Then
                    LastATResponse = timecode
                    AT_response_received = True  ' Signal that a response has been received
                End If
                If Len(LastATResponse) = 0 Then LastATResponse = str
                If Len(ExpectedRemoteResponse) > 0 Then

                    If ExpectedRemoteResponse.StartsWith("RM") AndAlso str.StartsWith("BRM:") Then str = str.Replace("BRM:", "RM:")

                    If str.StartsWith(ExpectedRemoteResponse) Then
                        ' We got the expected response
                        ExpectedRemoteResponse = ""
                        ExpectedRemoteResponse_Received = True
                        AT_response_received = True
                    Else
                        ExpectedRemoteResponse = ExpectedRemoteResponse
                        ' Did not get the expected response

                    End If
                Else
                    ' We got the expected response
                    AT_response_received = True
                End If

                LastATcommand = ""
                Console.WriteLine("LastATcommand = """ & LastATcommand & """")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Starts an external file-compare program with both paths quoted; any failure, such as the
    ''' program not being found, is ignored.
    ''' </summary>
    Public Sub CompareFiles(ByVal leftpath As String, ByVal rightpath As String)
        Dim arguments As String
        Try
            ' Example: WinMergeU [/e] [/u] [/dl <desc>] [/dr <desc>]
            '	        [/wl] [/wr] [/maximize] [/minimize] <Left> <Right>

            arguments = "/e /u """ & leftpath & """ """ & rightpath & """"
            Process.Start("WinMergeU", arguments)
        Catch ex As Exception

        End Try
    End Sub


    Private Delegate Sub SendCommandDelegate(value As UInteger)

    ''' <summary>
    ''' Marshals to winMain's thread through Invoke when called from another thread, then writes the
    ''' number as text plus CRLF. Unlike Cmd, it neither clears the reply flags nor sets an expected
    ''' prefix, and write errors are ignored.
    ''' </summary>
    Public Sub SendCommand_ThreadSafe(ByVal value As UInteger)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If winMain.InvokeRequired Then
            Dim d As New SendCommandDelegate(AddressOf SendCommand_ThreadSafe)
            winMain.Invoke(d, New Object() {value})
        Else
            Try
                Log(value & vbCrLf)
                winMain.SerialPort1.Write(value & vbCrLf)
                LastATcommand = value
                Console.WriteLine("LastATcommand = """ & LastATcommand & """")
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Local time followed by the UTC offset, such as "+02:00" two hours east of UTC; offsets of
    ''' zero or more get an explicit plus sign.
    ''' </summary>
    Public Function Get_ISO8601_DateString() As String
        Dim offset As TimeSpan = TimeZoneInfo.Local.GetUtcOffset(DateTime.Now)
        Dim offset_str As String = ""
        If offset.TotalHours >= 0 Then offset_str = "+"

        Return Format(Date.Now, ISO8601_DATE_STRING_FORMAT) & offset_str & String.Format("{0:00}", offset.Hours) & ":" & String.Format("{0:00}", Math.Abs(offset.Minutes))
    End Function

    ''' <summary>
    ''' Subtracting a UTC base from local time ignores the DateTime kinds, so the result is local
    ''' wall-clock seconds since 1970: the UTC epoch plus the local offset, which
    ''' Get_local_TimeOffset returns in seconds.
    ''' </summary>
    Public Function Get_local_EpochTime() As UInt32

        Dim BaseTime As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Dim LocalEpoch As UInt32 = (Date.Now - BaseTime).TotalSeconds

        Return LocalEpoch

    End Function
    Public Function Get_local_TimeOffset() As Integer
        Return CInt(TimeZoneInfo.Local.GetUtcOffset(DateTime.Now).TotalSeconds)
    End Function

    ''' <summary>
    ''' Adds the seconds to the 1970 UTC base and formats the result without an offset.
    ''' </summary>
    Public Function Convert_EpochToISO8601_DateString(seconds As UInt32) As String
        Dim BaseTime As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Return Format(BaseTime.AddSeconds(seconds), ISO8601_DATE_STRING_FORMAT)
    End Function

    ''' <summary>
    ''' 3600 gives "+01:00", -3600 gives "-01:00" and 0 gives "+00:00".
    ''' </summary>
    Public Function Convert_EpochTimezoneOffsetToISO8601Offset_String(offset_seconds As Integer) As String

        Dim offset As New TimeSpan(offset_seconds * TimeSpan.TicksPerSecond)

        Dim offset_str As String = ""
        If offset.TotalSeconds >= 0 Then offset_str = "+"

        Convert_EpochTimezoneOffsetToISO8601Offset_String = offset_str & String.Format("{0:00}", offset.Hours) & ":" & String.Format("{0:00}", Math.Abs(offset.Minutes))

    End Function


    ''' <summary>
    ''' Reads digits right to left, multiplying the place value by 16 at each step, so "2C" gives
    ''' 44. Case is ignored, and a non-hex character adds nothing but still takes a place, so "1G"
    ''' gives 16. The Double total is turned into text and back to Integer on return.
    ''' </summary>
    Public Function Hex2Dec(ByVal BaseNum As String) As Integer
        Dim i As Integer
        Dim s As String
        Dim Num As Double = 0.0
        Dim Power As Double = 1.0

        For i = Len(BaseNum) To 1 Step -1
            s = UCase(Mid(BaseNum, i, 1))

            Select Case s

                Case "0"
                    Num = Num + Power * 0.0

                Case "1"
                    Num = Num + Power * 1.0

                Case "2"
                    Num = Num + Power * 2.0

                Case "3"
                    Num = Num + Power * 3.0

                Case "4"
                    Num = Num + Power * 4.0

                Case "5"
                    Num = Num + Power * 5.0

                Case "6"
                    Num = Num + Power * 6.0

                Case "7"
                    Num = Num + Power * 7.0

                Case "8"
                    Num = Num + Power * 8.0

                Case "9"
                    Num = Num + Power * 9.0

                Case "A"
                    Num = Num + Power * 10.0

                Case "B"
                    Num = Num + Power * 11.0

                Case "C"
                    Num = Num + Power * 12.0

                Case "D"
                    Num = Num + Power * 13.0

                Case "E"
                    Num = Num + Power * 14.0

                Case "F"
                    Num = Num + Power * 15.0

            End Select


            Power = Power * 16.0
        Next


        Hex2Dec = Trim(CStr(Num))
    End Function

    ''' <summary>
    ''' Any one of three tests is enough: the hardware ID is in the config-tool part list, it begins
    ''' with one of three part-number prefixes, or the unit-type text contains one of several part
    ''' numbers or "USB CONFIG".
    ''' </summary>
    Public Function AttachedDeviceIsConfigToolHarware() As Boolean
        If PART_NUMBER_ARRAY_CONFIG_TOOL.Contains(AttachedDevice.HardwareIdString) Then
            Return True
        ElseIf Len(AttachedDevice.HardwareIdString) > 0 AndAlso (AttachedDevice.HardwareIdString.StartsWith("05-1004") Or AttachedDevice.HardwareIdString.StartsWith("05-1003") Or AttachedDevice.HardwareIdString.StartsWith("04-1008")) Then
            Return True
        ElseIf Len(AttachedDevice.UnitTypeString) > 0 AndAlso (AttachedDevice.UnitTypeString.Contains("05-1003-001") Or AttachedDevice.UnitTypeString.Contains("05-1004-001") Or AttachedDevice.UnitTypeString.Contains("05-1004-002") Or AttachedDevice.UnitTypeString.Contains("05-1004-003") Or AttachedDevice.UnitTypeString.Contains("05-1004-004") Or AttachedDevice.UnitTypeString.Contains("USB CONFIG")) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AttachedDeviceIsDataGatewayHarware() As Boolean
        If PART_NUMBER_ARRAY_DATAGATEWAY.Contains(AttachedDevice.HardwareIdString) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Version floors are compared through VersionAsInteger: 1.2.1 (10201) for config tools and
    ''' 1.1.5 (10105) for data gateways; unrecognised hardware always fails.
    ''' </summary>
    Public Function AttachedDeviceHasCorrectSoftware() As Boolean
        If AttachedDeviceIsConfigToolHarware() AndAlso VersionAsInteger(AttachedDevice.Software) >= VersionAsInteger("1.2.1") Then
            Return True
        ElseIf AttachedDeviceIsDataGatewayHarware() AndAlso VersionAsInteger(AttachedDevice.Software) >= VersionAsInteger("1.1.5") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' On failure the serial status label is shown and the connection text is cleared.
    ''' </summary>
    Public Sub UpdateAttachedDeviceStatus()

        Dim txt As String = ""

        If AttachedDeviceHasCorrectSoftware() Then
            winMain.lblSerialStatus.Visible = False
            txt = device_type_description_string(AttachedDevice.HardwareIdString) & " Connected"

        Else
            winMain.lblSerialStatus.Visible = True
            txt = ""

        End If

        winMain.lblConfigToolStatus.Text = txt

    End Sub

    Public Function device_type_description_string(HardwareID As String) As String
        Dim str As String = "Unknown"

        If PART_NUMBER_ARRAY_DATAGATEWAY.Contains(HardwareID) Then
            str = "Data-Gateway"
        ElseIf PART_NUMBER_ARRAY_CONFIG_TOOL.Contains(HardwareID) Then
            str = "Config Tool"
        End If

        Return str
    End Function

    ''' <summary>
    ''' For gateways the latest and minimum versions are the same; for config tools the minimum is
    ''' the floor AttachedDeviceHasCorrectSoftware uses.
    ''' </summary>
    Public Function device_type_latest_software_string(HardwareID As String) As String
        Dim str As String = ""

        If PART_NUMBER_ARRAY_DATAGATEWAY.Contains(HardwareID) Then
            str = "1.1.5"
        ElseIf PART_NUMBER_ARRAY_CONFIG_TOOL.Contains(HardwareID) Then
            str = "2.1.3"
        End If

        Return str
    End Function
    Public Function device_type_minimum_software_string(HardwareID As String) As String
        Dim str As String = ""

        If PART_NUMBER_ARRAY_DATAGATEWAY.Contains(HardwareID) Then
            str = "1.1.5"
        ElseIf PART_NUMBER_ARRAY_CONFIG_TOOL.Contains(HardwareID) Then
            str = "1.2.1"
        End If

        Return str
    End Function

    ''' <summary>
    ''' Only the listed standard rates pass; 57600, for example, is rejected.
    ''' </summary>
    Public Function IS_VALID_MODBUS_BAUD(baud As UInt32) As Boolean
        Dim valid_baud As Boolean = False

        If baud = 1200 Or baud = 2400 Or baud = 4800 Or baud = 9600 Or baud = 14400 Or baud = 19200 Or baud = 38400 Or baud = 115200 Then valid_baud = True

        Return valid_baud
    End Function
    Public Function IS_VALID_SDI12_BAUD(baud As UInt32) As Boolean
        Dim valid_baud As Boolean = False

        If baud = 1200 Then valid_baud = True

        Return valid_baud
    End Function


    ''' <summary>
    ''' A 0x or 0X prefix is read as hex and plain digits as decimal, so "0x1F" gives 31 and "42"
    ''' gives 42; -1 means nothing was converted or an exception was caught.
    ''' </summary>
    Public Function convert_number(str As String) As Integer
        Dim result As Integer = -1

        Try
            If str.StartsWith("0x") Or str.StartsWith("0X") Then
                str = str.Substring(2)
                result = Hex2Dec(str)
            ElseIf isInteger(str) Then
                result = CUInt(str)
            Else
                Dim ishex As Boolean = True
                Dim isdecimal As Boolean = True
                str = UCase(str)
                Dim l As Integer = Len(str)
                Dim c As Char
                For i = 0 To l - 1
                    c = str.Substring(i, 1)
                    If ishex AndAlso Not isHexChar(c) Then ishex = False
                    If isdecimal AndAlso Not isDecimalChar(c) Then isdecimal = False
                    If Not ishex And Not isdecimal Then Exit For
                Next
                ' Empty text is neither, and falls to the failed CUInt below.
                If ishex AndAlso l > 0 Then
                    result = Hex2Dec(str)
                ElseIf isdecimal Then
                    result = CUInt(str)
                End If

            End If
        Catch
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Only uppercase A to F count, which is why convert_number upper-cases its text before testing
    ''' characters.
    ''' </summary>
    Public Function isHexChar(c As Char) As Boolean
        If (c >= "0"c And c <= "9"c) Or (c >= "A" And c <= "F") Then Return True

        Return False
    End Function

    Public Function isDecimalChar(c As Char) As Boolean
        If (c >= "0"c And c <= "9"c) Then Return True

        Return False
    End Function


    Public Sub Msgbox_NoReponseFromRemoteUnit()
        MyMsgBox("No Reponse from remote unit. Please check it is awake.", MsgBoxStyle.Information)
    End Sub

    Public Sub Msgbox_SomethingWentWrong()
        MyMsgBox("Something went wrong. Please try again.", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' Strips '*' and cuts at the first comma, then needs exactly three dot-separated integers,
    ''' packed in base 100. "2.1.3" gives 20103 and "1.2.3,x" gives 10203, while "2.1" or any
    ''' non-integer part gives 0.
    ''' </summary>
    Public Function VersionAsInteger(ByVal str As String) As UInt32
        VersionAsInteger = 0

        Dim p() As String

        str = Replace(str, "*", "")
        Dim q = InStr(str, ",")
        If q > 0 Then str = str.Substring(0, q - 1)
        p = Split(str, ".")

        If UBound(p) = 2 Then
            For q = 0 To 2
                If isInteger(p(q)) Then
                    VersionAsInteger *= 100
                    VersionAsInteger += CInt(p(q))

                Else
                    VersionAsInteger = 0
                    Exit Function
                End If
            Next q
        End If
    End Function


    Public Sub ConfigureUnit(ByVal uid As String)


    End Sub


    ''' <summary>
    ''' Sets the destination, sends ATRLM=0521 and shows a progress window at 50% with a 5 s
    ''' timeout; the reply is handled through RxData.
    ''' </summary>
    Public Sub IdentifyUnit_LongPreamble(ByVal uid As String)
        ' ConfigDestinationSet => "ATCD=02-000012" 
        ConfigDestinationSet(uid)

        Cmd("ATRLM=0521")

        winProgress.Show()
        winProgress.TopMost = True
        CenterOnForm(winMain, winProgress)
        winProgress.Text = "Identifying unit..."
        winProgress.Percentage = 50
        winProgress.SetTimeout(5000)

    End Sub

    ''' <summary>
    ''' Same steps with payload 03 05, the same bytes Remote_Ping sends.
    ''' </summary>
    Public Sub PingUnit_LongPreamble(ByVal uid As String)

        ConfigDestinationSet(uid)
        Cmd("ATRLM=0305")

        winProgress.Show()
        winProgress.TopMost = True
        CenterOnForm(winMain, winProgress)
        winProgress.Text = "Pinging unit..."
        winProgress.Percentage = 50
        winProgress.SetTimeout(5000)

    End Sub


    ''' <summary>
    ''' A valid code is 6 or 24 characters of hex digits in either case, such as "1a2B3c"; anything
    ''' else returns False.
    ''' </summary>
    Public Function AccessCodeFormatCheck(ByVal str As String) As Boolean
        Dim ascii As Integer
        AccessCodeFormatCheck = True
        If Len(str) <> 6 And Len(str) <> 24 Then AccessCodeFormatCheck = False

        If AccessCodeFormatCheck Then
            str = str.ToUpper
            For i As Integer = 0 To Len(str) - 1
                ascii = Asc(str.Substring(i, 1))
                If (ascii < 65 Or ascii > 70) And (ascii < 48 Or ascii > 57) Then
                    Return False
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' Allows printable ASCII from 32 to 126 only; a length of 0 or less means no limit, and empty
    ''' text passes.
    ''' </summary>
    Public Function UnitNameFormatCheck(ByVal str As String, Optional length As Integer = -1) As Boolean

        Dim ascii As Integer
        UnitNameFormatCheck = True

        If length > 0 And Len(str) > length Then UnitNameFormatCheck = False

        If UnitNameFormatCheck Then
            For Each c As Char In str
                ascii = Asc(c)
                If ascii < 32 Or ascii > 126 Then
                    Return False
                End If
            Next

        End If

    End Function

    ''' <summary>
    ''' Records ACK as 1, NAK as -1 and 0 otherwise. When the last command was ATRM with whole hex
    ''' bytes, those bytes are decoded to identify the request: "ATRM=2104" gives {33,4}, and a NAK
    ''' to it re-enables the logger configuration group. The flag is set last, so waiters see it
    ''' only after that handling.
    ''' </summary>
    Public Sub ProcessACK(ByVal line As String, ByVal LastCommand As String)
        Dim ack As Integer

        If line.StartsWith("ACK") Then
            ack = 1
        ElseIf line.StartsWith("NAK") Then
            ack = -1
        End If

        If LastCommand.StartsWith("ATRM=") Then
            Dim s As String = LastCommand.Replace("ATRM=", "")
            If Len(s) Mod 2 = 0 Then

                Dim m As String
                Dim z() As Byte = {}

                For i As Integer = 0 To CInt((Len(s) / 2) - 1)
                    m = s.Substring(i * 2, 2)
                    ReDim Preserve z(UBound(z) + 1)
                    z(i) = CByte(Hex2Dec(m))
                Next

                Select Case z(0)
                    Case FLECK_MAC_MESSAGE_TYPE.MSG_TYPE_LOGGER
                        Select Case z(1)
                            Case FLECK_MAC_SUBTYPE_LOGGER.LOGGER_GET_CONFIG
                                If ack = -1 Then RDLCONFIG_NAK()
                        End Select

                End Select
            End If
        End If

        ACK_response_received = ack  ' Signal that an ACk has been received
    End Sub
    Public Sub RDLCONFIG_NAK()
        ' Does nothing when the advanced panel has never been created.
        If isFormLoaded(winAdvancedPanel) Then
            winAdvancedPanel.RDLCONFIG_Group.Enabled = True
            winAdvancedPanel.lblDataLoggerConfigNakMsg.Visible = True
        End If
    End Sub


    Public Function IsFormOpen(frm As Form) As Boolean

        ' Compares by form instance against the open-forms list, not by name.
        If Application.OpenForms.OfType(Of Form).Contains(frm) Then Return True

        Return False

    End Function

    Public Function AdminPasswordCheck(ByVal str As String) As Boolean
        Return False
    End Function
    Public Function DevPasswordCheck(ByVal str As String) As Boolean

        Const p As String = "dev524"

        DevPasswordCheck = False

        If Len(p) > 0 Then
            If str = "dev524" Then
                DevPasswordCheck = True
            End If
        Else
            MyMsgBox("Dev password not checked")
        End If

    End Function

    ''' <summary>
    ''' "ATATML=5" gives "5"; a command with no '=' or with more than one gives an empty string.
    ''' </summary>
    Private Function ExtractValueFromAtCommandWrite(Command As String) As String
        Dim chunks() As String = Split(Command, "=")
        If UBound(chunks) = 1 Then
            Return chunks(1)
        Else
            Return ""
        End If
    End Function


    Public Function Convert_DecimalToHexString(value As UInteger, Optional BitWidth As Integer = 8) As String
        ' Pads to two hex digits per byte of BitWidth, so 255 with 16 gives "0x00FF".
        Return "0x" & Hex(value).PadLeft((BitWidth / 8) * 2, "0")
    End Function

    ''' <summary>
    ''' Small IDs are looked up directly; anything unmatched shows as hex. IDs whose top byte is
    ''' 0x04 or 0x05 are matched again with the low byte ignored, so 0x04100801 gives "ConfigTool".
    ''' </summary>
    Public Function GetUnitTypeDescription(TypeId As UInteger) As String
        Dim str As String = "0x" & Hex(TypeId)

        Select Case TypeId
            Case TYPES.TYPE_DATA_SLAVE : str = "DataSlave"
            Case TYPES.TYPE_DATAHUB : str = "DataHub"
            Case TYPES.TYPE_CONFIG_TOOL : str = "ConfigTool"
            Case TYPES.TYPE_PT100 : str = "PT100"
            Case TYPES.TYPE_UART : str = "UART"
            Case TYPES.TYPE_TEMPERATURE_HUMIDITY : str = "Xe Two"
            Case TYPES.TYPE_HIGH_CAPACITY_FLECK : str = "HCF"
            Case TYPES.TYPE_Q1001 : str = "Q1001"
            Case TYPES.TYPE_Q1002 : str = "Q1002"
            Case TYPES.TYPE_Q1003 : str = "Q1003"
            Case TYPES.TYPE_RS232_TRANSCEIVER : str = "RS232"
            Case TYPES.TYPE_ETHERNET_GATEWAY : str = "Gateway"
            Case TYPES.TYPE_MODULE_TEST : str = "MODULE"
            Case TYPES.TYPE_3G_GATEWAY : str = "3G Gateway"
            Case TYPES.TYPE_GSM_GATEWAY : str = "GSM Gateway"
            Case TYPES.TYPE_GSM_GATEWAY_FLECK : str = "GSM Gateway Fleck"
            Case TYPES.TYPE_DATARELAY : str = "DataRelay"
            Case TYPES.TYPE_MINI_DATA_SLAVE : str = "MiniDataSlave"
            Case TYPES.TYPE_DATA_GATEWAY : str = "DataGateway"
            Case TYPES.TYPE_DATA_GATEWAY_FLECK : str = "DataGateway"
        End Select


        If (TypeId And &HFFFFFFFFFF000000UL) = &H4000000 Or (TypeId And &HFFFFFFFFFF000000UL) = &H5000000 Then
            ' It is a 04-10xx
            Select Case TypeId And &HFFFFFFFFFFFFFF00UL
                ' Interim 04-1008 IDs
                Case PCB_ASSEMBLY_CONFIG_TOOL, UNIT_ASSEMBLY_CONFIG_TOOL : str = "ConfigTool"
                Case PCB_ASSEMBLY_DATASLAVE, UNIT_ASSEMBLY_DATASLAVE : str = "DataSlave"

                Case PCB_ASSEMBLY_MINIDATASLAVE, UNIT_ASSEMBLY_MINIDATASLAVE : str = "MiniDataSlave"
                Case PCB_ASSEMBLY_DATARELAY, UNIT_ASSEMBLY_DATARELAY : str = "DataRelay"
                Case PCB_ASSEMBLY_DATAGATEWAY, UNIT_ASSEMBLY_DATAGATEWAY : str = "DataGateway"
                Case PCB_ASSEMBLY_GSM_GATEWAY, UNIT_ASSEMBLY_GSM_GATEWAY : str = "GSM Gateway"
            End Select
        End If
        Return str
    End Function

    ''' <summary>
    ''' 0x05100401 gives "05-1004-001"; a zero low byte drops the suffix, so 0x05100400 gives
    ''' "05-1004".
    ''' </summary>
    Public Function PartNumber_CodeToStr(value As UInt32) As String
        Dim str As String = ""

        str &= Hex((value And &HFF000000) >> 24).PadLeft(2, "0") & "-"
        str &= Hex((value And &HFF0000) >> 16).PadLeft(2, "0")
        str &= Hex((value And &HFF00) >> 8).PadLeft(2, "0")
        If (value And &HFF) > 0 Then str &= "-" & Hex((value And &HFF) >> 0).PadLeft(3, "0")

        Return str
    End Function
    ''' <summary>
    ''' Bytes are shown in decimal and the top byte is dropped: 0x00020103 gives "2.1.3".
    ''' </summary>
    Public Function SoftwareVersion_CodeToStr(value As UInt32) As String
        Dim str As String = ""

        str += CStr((value And &HFF0000) >> 16) & "."
        str += CStr((value And &HFF00) >> 8) & "."
        str += CStr((value And &HFF) >> 0)

        Return str
    End Function


    ''' <summary>
    ''' Index 0 to 3 maps to 1, 5, 25 and 100 mW; any other index gives 0.
    ''' </summary>
    Public Function Power_Index_To_mW(index As UInteger) As UInteger
        Dim value As UInteger = 0

        If index = &H0 Then
            value = 1
        ElseIf index = &H1 Then
            value = 5
        ElseIf index = &H2 Then
            value = 25
        ElseIf index = &H3 Then
            value = 100
        End If

        Return value
    End Function

    ''' <summary>
    ''' Rounds up to the next power step: 10 mW gives index 2, and anything above 100 falls back to
    ''' 0.
    ''' </summary>
    Public Function Power_mW_To_Index(mw As UInteger) As UInteger
        Dim value As UInteger = 0

        If mw >= 0 And mw <= 1 Then
            value = 0
        ElseIf mw >= 2 And mw <= 5 Then
            value = 1
        ElseIf mw >= 6 And mw <= 25 Then
            value = 2
        ElseIf mw >= 26 And mw <= 100 Then
            value = 3
        End If

        Return value
    End Function

    ''' <summary>
    ''' Values outside 0 to 3 give an empty string.
    ''' </summary>
    Public Function RxModeToStr(RxMode As UInteger) As String
        If RxMode = FleckRxMode.FLECK_RXMODE_OFF Then
            Return "FLECK_RXMODE_OFF"
        ElseIf RxMode = FleckRxMode.FLECK_RXMODE_NORMAL Then
            Return "FLECK_RXMODE_NORMAL"
        ElseIf RxMode = FleckRxMode.FLECK_RXMODE_CYCLING Then
            Return "FLECK_RXMODE_CYCLING"
        ElseIf RxMode = FleckRxMode.FLECK_RXMODE_LONG_CYCLE Then
            Return "FLECK_RXMODE_LONG_CYCLE"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Always produces four groups, so 0x05100401 gives "05-10-04-001".
    ''' </summary>
    Public Function hardware_id_to_string(TypeId As UInt32, ByRef str As String) As String
        Dim result As String = ""
        result &= Hex((TypeId And &HFF000000) >> 24).PadLeft(2, "0") & "-"
        result &= Hex((TypeId And &HFF0000) >> 16).PadLeft(2, "0") & "-"
        result &= Hex((TypeId And &HFF00) >> 8).PadLeft(2, "0") & "-"
        result &= Hex((TypeId And &HFF) >> 0).PadLeft(3, "0")

        Return result
    End Function


End Module
End Namespace
