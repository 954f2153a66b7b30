Namespace AlveLix
''' <summary>
''' Shows a small progress window that can close itself in three ways: a timeout that restarts on
''' every Percentage update, a one-shot delayed finish, or an immediate close. From load, the
''' timeout timer and a three-second bring-to-front timer run. StartProgressBar instead fills the
''' bar over a set time. It disables the timeout and keeps the duration, then awaits a
''' TaskCompletionSource that the tick handler completes when the bar is full; each tick sets the
''' bar to the share of the duration that has passed.
''' </summary>
Public Class winProgress
    Private _percentage As Integer = 0
    Private _totalScrollperiod As UInteger = 0
    Private interval As Integer = 500 ' Timer interval in milliseconds
    Private elapsedTime As Integer = 0 'Tracks the elapsed time
    Private tcs As TaskCompletionSource(Of Boolean) 'TaskCompletionSource for signaling when progress is complete

    Public Property Percentage As Integer
        Get
            Return _percentage
        End Get
        Set(value As Integer)
            _percentage = value
            ' Values above Maximum are still stored and returned by the getter, but the bar keeps
            ' showing its previous value.
            If value <= ProgressBar.Maximum Then ProgressBar.Value = value
            ' Toggling Enabled restarts the countdown, so each update acts as a keep-alive and the
            ' window only times out after a full Interval with no update.
            timTimeout.Enabled = False ' Disable timeout
            timTimeout.Enabled = True  ' Restart timeout
        End Set
    End Property

    Private Sub winProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With the designer interval of 2500 ms, the window closes about 2.5 s after loading
        ' unless Percentage is set or the timeout is changed or disabled.
        timTimeout.Enabled = True ' Start timeout timer
        timKeepWindowOnTop.Enabled = True ' Start timer to keep window on top
    End Sub

    ''' <summary>
    ''' The timeout timer keeps running, so whichever of the two timers fires first closes the
    ''' window.
    ''' </summary>
    Public Sub FinishDelayed(Optional ByVal DelayPeriod As UInteger = 2500)
        timFinish.Interval = DelayPeriod ' Set delay period
        timFinish.Enabled = True         ' Start the delayed finish timer
    End Sub

    Public Sub FinishNow()
        timTimeout.Enabled = False ' Disable timeout timer
        Me.Close()                 ' Close the window immediately
    End Sub

    Private Sub timFinish_Tick(sender As Object, e As EventArgs) Handles timFinish.Tick
        timFinish.Enabled = False ' Disable timer
        Me.Close()                ' Close the window
    End Sub

    Private Sub timTimeout_Tick(sender As Object, e As EventArgs) Handles timTimeout.Tick
        Me.Close() ' Close the window when timeout occurs
    End Sub

    Public Sub DisableTimeout()
        timTimeout.Enabled = False ' Disable timeout
    End Sub

    Public Sub SetTimeout(Period As UInteger)
        timTimeout.Enabled = False ' Disable timeout
        timTimeout.Interval = Period ' Set new timeout period
        timTimeout.Enabled = True  ' Enable timeout with new interval
    End Sub

    Public Sub SetScrollPeriod(Period As UInteger)
        _totalScrollperiod = Period
        elapsedTime = 0
        timTick.Enabled = True
    End Sub

    Private Sub timKeepWindowOnTop_Tick(sender As Object, e As EventArgs) Handles timKeepWindowOnTop.Tick
        Me.BringToFront() ' Keep the window on top
    End Sub

    Private Sub timTick_Tick(sender As Object, e As EventArgs) Handles timTick.Tick
        'Increment the elapsed time
        elapsedTime += interval

        ' The bar shows the share of the scroll period that has passed
        Dim newValue As Integer = Math.Min(CInt(ProgressBar.Maximum * elapsedTime / _totalScrollperiod), ProgressBar.Maximum)
        ' The clamp above makes a final step that would pass Maximum land exactly on it, so the
        ' completion check below fires.
        ProgressBar.Value = newValue

        ' Check if the progress bar reached the maximum
        If ProgressBar.Value >= ProgressBar.Maximum Then
            ' Stop the timer
            timTick.Stop()

            ' Set the result of the TaskCompletionSource to true
            tcs?.TrySetResult(True)

            ' Close the form
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' For example, a duration of 3000 ms shows 17, 33, 50, 67, 83 and 100 on the 500 ms ticks, so
    ''' the bar fills after six ticks, about 3 s; a duration of minutes fills the same way.
    ''' </summary>
    Public Async Function StartProgressBar(duration As Integer, title As String) As Task
        ' Set the form title
        Me.Text = title

        ' Ensure no timers should stop the progress bar until 100% is reached
        Me.DisableTimeout()

        ' Initialize the progress bar
        ProgressBar.Minimum = 0
        ProgressBar.Maximum = 100
        ProgressBar.Value = 0

        ' Initialize the TaskCompletionSource
        tcs = New TaskCompletionSource(Of Boolean)()

        'Reset the elapsed time
        elapsedTime = 0

        ' The ticks fill the bar over the duration
        _totalScrollperiod = duration

        ' Configure and start the timer
        timTick.Interval = interval
        timTick.Start()

        ' Wait for the task to complete
        Await tcs.Task

        ' Close the form
        Me.Close()
    End Function
End Class
End Namespace
