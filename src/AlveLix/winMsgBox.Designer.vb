Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winMsgBox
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
        Me.cmdButtonLeft = New System.Windows.Forms.Button()
        Me.cmdButtonRight = New System.Windows.Forms.Button()
        Me.panelButtons = New System.Windows.Forms.Panel()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdButtonLeft
        '
        Me.cmdButtonLeft.Location = New System.Drawing.Point(3, 3)
        Me.cmdButtonLeft.Name = "cmdButtonLeft"
        Me.cmdButtonLeft.Size = New System.Drawing.Size(75, 23)
        Me.cmdButtonLeft.TabIndex = 2
        Me.cmdButtonLeft.Text = "OK"
        Me.cmdButtonLeft.UseVisualStyleBackColor = True
        '
        'cmdButtonRight
        '
        Me.cmdButtonRight.Location = New System.Drawing.Point(84, 3)
        Me.cmdButtonRight.Name = "cmdButtonRight"
        Me.cmdButtonRight.Size = New System.Drawing.Size(75, 23)
        Me.cmdButtonRight.TabIndex = 3
        Me.cmdButtonRight.Text = "Cancel"
        Me.cmdButtonRight.UseVisualStyleBackColor = True
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.cmdButtonRight)
        Me.panelButtons.Controls.Add(Me.cmdButtonLeft)
        Me.panelButtons.Location = New System.Drawing.Point(146, 101)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(162, 29)
        Me.panelButtons.TabIndex = 4
        '
        'txtText
        '
        Me.txtText.BackColor = System.Drawing.SystemColors.Control
        Me.txtText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtText.Location = New System.Drawing.Point(12, 12)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.Size = New System.Drawing.Size(447, 86)
        Me.txtText.TabIndex = 96
        Me.txtText.Text = "123456"
        '
        'winMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 133)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.panelButtons)
        Me.Name = "winMsgBox"
        Me.Text = "winMsgBox"
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdButtonLeft As System.Windows.Forms.Button
    Friend WithEvents cmdButtonRight As System.Windows.Forms.Button
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents txtText As TextBox
End Class
End Namespace
