Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.timFinish = New System.Windows.Forms.Timer(Me.components)
        Me.timTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.timKeepWindowOnTop = New System.Windows.Forms.Timer(Me.components)
        Me.timTick = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(338, 23)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 0
        '
        'timFinish
        '
        Me.timFinish.Interval = 2500
        '
        'timTimeout
        '
        Me.timTimeout.Interval = 2500
        '
        'timKeepWindowOnTop
        '
        Me.timKeepWindowOnTop.Interval = 3000
        '
        'timTick
        '
        Me.timTick.Interval = 500
        '
        'winProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 46)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(380, 85)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(380, 85)
        Me.Name = "winProgress"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Progress"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents timFinish As System.Windows.Forms.Timer
    Friend WithEvents timTimeout As System.Windows.Forms.Timer
    Friend WithEvents timKeepWindowOnTop As System.Windows.Forms.Timer
    Friend WithEvents timTick As System.Windows.Forms.Timer
End Class
End Namespace
