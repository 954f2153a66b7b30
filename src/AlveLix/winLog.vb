Namespace AlveLix
''' <summary>
''' Shows the communication log in the text box and applies the context menu options to it. Load
''' reads word wrap, auto-scroll and dark mode from My.Settings and sets both the text box and the
''' menu check marks. Each menu click writes its new check state back to the same setting, so the
''' menu and the settings stay in step. Auto-scroll is applied on every text change rather than when
''' its menu item is clicked.
''' </summary>
Public Class winLog

    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txt.TextChanged
        ' Both the global flag and the menu check must be true; if either is off, the view stays
        ' where the user left it.
        If GlobalLogAutoScroll And AutoScrollToolStripMenuItem.Checked Then
            txt.SelectionLength = 0
            ' For a 5000-character log the caret goes to 5000, after the last character, so
            ' ScrollToCaret brings the newest line into view.
            txt.SelectionStart = Len(txt.Text)
            txt.ScrollToCaret()
        End If
    End Sub

    Private Sub winLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txt.WordWrap = My.Settings.Log_WordWrap
        WordWrapToolStripMenuItem.Checked = My.Settings.Log_WordWrap
        ' Wrapped text never needs a horizontal bar, but long unwrapped lines do.
        txt.ScrollBars = If(My.Settings.Log_WordWrap, ScrollBars.Vertical, ScrollBars.Both)
        AutoScrollToolStripMenuItem.Checked = My.Settings.Log_AutoScroll
        ' Setting Checked from code raises no Click, so Load must apply the colours itself.
        DarkMode(My.Settings.Log_DarkMode)
        DarkModeToolStripMenuItem.Checked = My.Settings.Log_DarkMode
    End Sub

    Public Sub DarkMode(ByVal DarkMode As Boolean)

        If DarkMode Then
            BackColor = DARK_MODE_WINDOW_BACKCOLOR
            txt.ForeColor = DARK_MODE_CONTENT_FORECOLOR
            txt.BackColor = DARK_MODE_CONTENT_BACKCOLOR
        Else
            ' The light scheme uses system colours, so it follows the Windows theme.
            BackColor = Color.FromKnownColor(KnownColor.Control)
            txt.BackColor = Color.FromKnownColor(KnownColor.Window)
            txt.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        End If

    End Sub

    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        txt.Clear()
    End Sub

    ''' <summary>
    ''' CheckOnClick has already flipped Checked before this handler runs, so it holds the new
    ''' state.
    ''' </summary>
    Private Sub WordWrapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WordWrapToolStripMenuItem.Click
        txt.WordWrap = WordWrapToolStripMenuItem.Checked
        txt.ScrollBars = If(WordWrapToolStripMenuItem.Checked, ScrollBars.Vertical, ScrollBars.Both)
        My.Settings.Log_WordWrap = WordWrapToolStripMenuItem.Checked
    End Sub

    Private Sub DarkModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DarkModeToolStripMenuItem.Click
        DarkMode(DarkModeToolStripMenuItem.Checked)
        My.Settings.Log_DarkMode = DarkModeToolStripMenuItem.Checked
    End Sub

    Private Sub AutoScrollToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoScrollToolStripMenuItem.Click
        My.Settings.Log_AutoScroll = AutoScrollToolStripMenuItem.Checked
    End Sub

    Private Sub SaveToFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToFileToolStripMenuItem.Click
        Using sfile As New SaveFileDialog

            sfile.Filter = "txt files (*.txt)|*.txt"
            sfile.RestoreDirectory = True
            sfile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            sfile.FileName = "log.txt"

            ' If the dialog is cancelled, nothing is written.
            If sfile.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveTextFile(txt.Text, sfile.FileName, "")
            End If
        End Using
    End Sub
End Class
End Namespace
