Namespace ValsaZo_Data_View
''' <summary>
''' Window that checks an access code, sets the modem's target and data rate, sends the request and
''' times the wait for a reply.
''' </summary>
Public Class winUnitSearch
    ''' <summary>
    ''' Set when the request is sent; the search timer measures elapsed time from it.
    ''' </summary>
    Private SearchStart As DateTime

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click

        Dim sAccessCode As String = txtCode.Text

        If Not AccessCodeFormatCheck(sAccessCode) Then
            TopMost = False
            MyMsgBox("The code is not formatted correctly", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Inputs stay disabled while the modem is set and the search runs; each failure path below
        ' and the timeout in the tick handler enable them again.
        txtSerial.Enabled = False
        txtCode.Enabled = False
        cmdSearch.Enabled = False

        ConfigDestinationSet(txtSerial.Text)

        ' AT_timed_out and AT_error are read straight after each modem call, so a failed step ends
        ' the sequence before the request is sent.
        If AT_timed_out Or AT_error Then
            MsgBox("There has been an issue trying to set the target address", vbExclamation, "Error")
            cmdSearch.Enabled = True
            txtCode.Enabled = True
            txtSerial.Enabled = True
            Exit Sub
        End If

        AttachedDevice_SetBaud(2400)

        If AT_timed_out Or AT_error Then
            MsgBox("There has been an issue trying to set the radio data rate", vbExclamation, "Error")
            cmdSearch.Enabled = True
            txtCode.Enabled = True
            txtSerial.Enabled = True
            Exit Sub
        End If

        ' Stored before the request goes out; the serial is uppercased, and the code entry is
        ' cleared again when the form closes.
        GlobalUnitSearch = txtSerial.Text.ToUpper
        GlobalCodeEntry = sAccessCode

        Cmd("ATRLM=0520" & sAccessCode & vbCrLf, "NoThInG", True)


        winProgress.Show()
        winProgress.TopMost = True

        CenterOnForm(Me, winProgress)

        winProgress.Text = "Searching for unit..."
        winProgress.Percentage = 0
        SearchStart = Now

        timUnitSearch.Interval = 1000
        timUnitSearch.Enabled = True
    End Sub

    Private Sub timUnitSearch_Tick(sender As Object, e As EventArgs) Handles timUnitSearch.Tick
        winProgress.Text = "Searching for unit..."
        winProgress.Percentage += 20

        ' If the responses timer has elapsed then stop the timer
        Dim span As TimeSpan = Now - SearchStart

        ' The timeout uses clock time since SearchStart rather than a tick count, so late ticks
        ' still end the search once 9 seconds have passed.
        If span.TotalSeconds >= 9 Then
            timUnitSearch.Enabled = False
            winProgress.FinishNow()
            cmdSearch.Enabled = True
            txtSerial.Enabled = True
            txtCode.Enabled = True

            MyMsgBox("The remote unit did not respond", MsgBoxStyle.Information)

            Select_txtCode_Text()
        End If
    End Sub

    Private Sub lblAdvanced_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblAdvanced.LinkClicked
        ' The serial box sits at y 104 with height 26, below the initial 109-pixel client area, so
        ' the window grows to show it.
        Me.Height = 194
        lblAdvanced.Visible = False
        lblSerial.Visible = True
        txtSerial.Visible = True
    End Sub

    Private Sub winUnitSearch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GlobalCodeEntry = ""
    End Sub

    Private Sub winUnitSearch_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Select_txtCode_Text()
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) Handles txtCode.TextChanged
        ' Enter starts a search only when the code is 6 or 24 characters long, 24 being the box's
        ' MaxLength.
        If Len(txtCode.Text) = 6 Or Len(txtCode.Text) = 24 Then
            Me.AcceptButton = cmdSearch
        Else
            Me.AcceptButton = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole code so the next typing replaces it.
    ''' </summary>
    Private Sub Select_txtCode_Text()
        BringToFront()
        txtCode.Focus()
        txtCode.SelectionStart = 0
        txtCode.SelectionLength = Len(txtCode.Text)
    End Sub

    Private Sub timKeepWindowOnTop_Tick(sender As Object, e As EventArgs) Handles timKeepWindowOnTop.Tick
        BringToFront()
    End Sub

    Private Sub winUnitSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub winUnitSearch_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' Toggling Enabled restarts the five-second interval, so the next bring-to-front comes a
        ' full interval after focus is lost.
        timKeepWindowOnTop.Enabled = False
        timKeepWindowOnTop.Enabled = True
    End Sub
End Class
End Namespace
