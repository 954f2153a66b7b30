''' <summary>
''' Drives the main window through its menus and checks the process-wide state they change:
''' GlobalDevMode, GlobalAdminMode, My.Settings values and menu availability. Six of the seven tests
''' run inside UI.Run, getting the window from UI.MainWindow or My.MyProject.Forms and capturing
''' dialog texts with UI.AnswerDialogs. The modes and settings outlive each test, so tests that
''' change them set them back or check against the value they found. CheckNewerVersion is called
''' directly, with no window.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartsWithTheSavedBaudForcedAndNoPort()
        UI.Run(Sub()
                   ' The port is closed and the default instance dropped so UI.MainWindow builds a
                   ' new window whose startup reads these settings.
                   My.MyProject.Forms.winMain.SerialPort1.Close()
                   My.MyProject.Forms.winMain = Nothing
                   My.MySettings.Default.LastSerialPortName = ""
                   ' A non-default baud that startup replaces with 230400 and saves.
                   My.MySettings.Default.LastSerialBaudRate = 9600
                   Dim w = UI.MainWindow()
                   Assert.Equal("Data Logger Config", w.Text)
                   Assert.Equal(230400, My.MySettings.Default.LastSerialBaudRate)
                   Assert.Equal("Serial Port Closed", w.lblSerialStatus.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnterCodeTurnsDevModeOnOnlyForTheDevCode()
        UI.Run(Sub()
                   Dim w = UI.MainWindow()
                   ' A wrong code changes no mode and leaves the debug menu hidden.
                   UI.AnswerDialogs(Sub() w.EnterCodeToolStripMenuItem.PerformClick(), UI.Enter("wrong"))
                   Assert.False(GlobalDevMode)
                   Assert.False(w.DebugToolStripMenuItem.Visible)

                   ' dev524 turns on dev and admin mode together and makes the debug, log and
                   ' frequency items usable.
                   UI.AnswerDialogs(Sub() w.EnterCodeToolStripMenuItem.PerformClick(), UI.Enter("dev524"))
                   Assert.True(GlobalDevMode)
                   Assert.True(GlobalAdminMode)
                   Assert.True(w.DebugToolStripMenuItem.Visible)
                   Assert.True(w.ViewLogToolStripMenuItem.Available)
                   Assert.True(w.AttachedDeviceFrequencyToolStripMenuItem.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub AdminModeRefusesEveryEntry()
        UI.Run(Sub()
                   Dim w = UI.MainWindow()
                   ' Each entry, the empty one and dev524 included, gets the same refusal and
                   ' leaves admin mode off.
                   For Each entry In {"", "admin", "dev524"}
                       Dim said = UI.AnswerDialogs(Sub() w.AdminModeToolStripMenuItem.PerformClick(), UI.Enter(entry))
                       Assert.Equal({"Incorrect Password"}, said)
                       Assert.False(GlobalAdminMode)
                       Assert.False(w.AdminModeToolStripMenuItem.Checked)
                       Assert.False(w.ViewLogToolStripMenuItem.Available)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        UI.Run(Sub()
                   Dim w = UI.MainWindow()
                   Dim said = UI.AnswerDialogs(Sub() w.AboutToolStripMenuItem.PerformClick(), Nothing)
                   Assert.Equal({"Version " & Application.ProductVersion}, said)
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckOrdersVersionsPartByPart()
        ' Parts compare as numbers, so 10 is newer than 9 even though "1.10.0" sorts before
        ' "1.9.5" as text.
        Assert.True(CheckNewerVersion("1.9.5", "1.10.0"))
        Assert.False(CheckNewerVersion("1.10.0", "1.9.5"))
    End Sub

    <Fact>
    Public Sub ClearTableEmptiesTheGrid()
        UI.Run(Sub()
                   Dim w = UI.MainWindow()
                   w.dataGridView.Rows.Add("1234")
                   w.ClearTableToolStripMenuItem.PerformClick()
                   Assert.Equal(0, w.dataGridView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub LogMenuItemsAreSavedInTheSettings()
        UI.Run(Sub()
                   Dim log = My.MyProject.Forms.winLog
                   log.Show()
                   Assert.True(UI.RightClickOpensItsMenu(log.txt))
                   ' Each item is checked against the value found at the start, since saved
                   ' settings carry over and the starting state is unknown.
                   Dim wrap = My.MySettings.Default.Log_WordWrap
                   log.WordWrapToolStripMenuItem.PerformClick()
                   Assert.Equal(Not wrap, My.MySettings.Default.Log_WordWrap)
                   Assert.Equal(Not wrap, log.txt.WordWrap)
                   log.DarkModeToolStripMenuItem.PerformClick()
                   Assert.Equal(log.DarkModeToolStripMenuItem.Checked, My.MySettings.Default.Log_DarkMode)
                   ' The back colour follows whatever the click left the item's Checked at.
                   Assert.Equal(If(log.DarkModeToolStripMenuItem.Checked, DARK_MODE_CONTENT_BACKCOLOR, Color.FromKnownColor(KnownColor.Window)), log.txt.BackColor)
                   log.AutoScrollToolStripMenuItem.PerformClick()
                   Assert.Equal(log.AutoScrollToolStripMenuItem.Checked, My.MySettings.Default.Log_AutoScroll)
                   log.Close()
               End Sub)
    End Sub
End Class
