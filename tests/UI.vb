
''' <summary>
''' Runs test bodies on one long-lived UI thread: the program's default form instances belong to
''' the thread that made them, as in the program itself.
''' </summary>
Public Module UI
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Thread

    Public Sub Run(body As Action)
        SyncLock Work
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each a In Work.GetConsumingEnumerable()
                                              a()
                                          Next
                                      End Sub)
                UiThread.IsBackground = True
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Processes window messages for a while.</summary>
    Public Sub Pump(ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Date.Now < until
    End Sub

    ''' <summary>
    ''' Starts the main window as the program does, with no serial port, and returns it.
    ''' </summary>
    Public Function MainWindow() As winMain
        Dim w = My.MyProject.Forms.winMain
        If Not w.Visible Then w.Show() : Pump(300)
        Return w
    End Function

    ''' <summary>Pumps messages until the condition holds or the time is up.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional ms As Integer = 5000) As Boolean
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do Until condition()
            If Date.Now > until Then Return False
            Pump(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Starts the main window anew with its saved serial port set to a stand-in's line (named by
    ''' the environment variable line), as the program starts, and lets the probe of the attached
    ''' device run; the message boxes it shows are returned.
    ''' </summary>
    Public Function Attach(line As String, ByRef w As winMain) As List(Of String)
        My.MyProject.Forms.winMain.SerialPort1.Close()
        My.MyProject.Forms.winMain = Nothing
        My.MySettings.Default.LastSerialPortName = Environment.GetEnvironmentVariable(line)
        Dim started As winMain = Nothing
        Dim said = AnswerDialogs(Sub()
                                     started = MainWindow()
                                     WaitFor(Function() Not started.timSerialTask.Enabled AndAlso started.lblConfigToolStatus.Text <> "", 4000)
                                     Pump(1500)
                                 End Sub, Nothing)
        w = started
        Return said
    End Function

    ''' <summary>
    ''' While action runs, each message box is answered Yes or OK and its text kept, and each other
    ''' modal window is handed to answer, which closes it and may note it; when count is given, the
    ''' wait goes on until that many were seen. What was seen is returned.
    ''' </summary>
    Public Function AnswerDialogs(action As Action, answer As Action(Of Form, List(Of String)), Optional count As Integer = 0) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each frm In Application.OpenForms.Cast(Of Form).ToList()
                                   If frm.Modal AndAlso frm.Visible Then
                                       Dim field = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If field IsNot Nothing Then
                                           seen.Add(CStr(field.GetValue(frm)))
                                           Dim yes = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
                                           If yes IsNot Nothing Then yes.PerformClick() Else frm.Close()
                                       Else
                                           If answer IsNot Nothing Then answer(frm, seen)
                                       End If
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
            If count > 0 AndAlso WaitFor(Function() seen.Count >= count, 15000) Then Pump(200)
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    ''' <summary>Answers a winPassword with the given entry and OK.</summary>
    Public Function Enter(entry As String) As Action(Of Form, List(Of String))
        Return Sub(frm, seen)
                   Dim p = TryCast(frm, winPassword)
                   If p Is Nothing Then Return
                   p.txtPassword.Text = entry
                   p.cmdOK.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Hands the box the message a right click makes (WM_CONTEXTMENU) and says whether its
    ''' ContextMenuStrip opened.
    ''' </summary>
    Public Function RightClickOpensItsMenu(box As TextBox) As Boolean
        ' Under Mono the box's own Cut/Copy/Paste menu would open (and wait) instead: it must be gone.
        Dim own = GetType(Control).GetField("context_menu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If own IsNot Nothing AndAlso own.GetValue(box) IsNot Nothing Then Return False
        Dim m = Message.Create(box.Handle, &H7B, box.Handle, New IntPtr(-1))
        GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {m})
        Pump(100)
        Dim opened = box.ContextMenuStrip.Visible
        box.ContextMenuStrip.Close()
        Pump(50)
        Return opened
    End Function
End Module
