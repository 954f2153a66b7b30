Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winSDI12Add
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.chkMask1 = New System.Windows.Forms.CheckBox()
        Me.chkMask2 = New System.Windows.Forms.CheckBox()
        Me.chkMask3 = New System.Windows.Forms.CheckBox()
        Me.chkMask4 = New System.Windows.Forms.CheckBox()
        Me.chkMask5 = New System.Windows.Forms.CheckBox()
        Me.chkMask6 = New System.Windows.Forms.CheckBox()
        Me.chkMask7 = New System.Windows.Forms.CheckBox()
        Me.chkMask8 = New System.Windows.Forms.CheckBox()
        Me.lblMask1 = New System.Windows.Forms.Label()
        Me.lblMask2 = New System.Windows.Forms.Label()
        Me.lblMask3 = New System.Windows.Forms.Label()
        Me.lblMask4 = New System.Windows.Forms.Label()
        Me.lblMask5 = New System.Windows.Forms.Label()
        Me.lblMask6 = New System.Windows.Forms.Label()
        Me.lblMask7 = New System.Windows.Forms.Label()
        Me.lblMask8 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSignalLevel = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(170, 161)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(54, 23)
        Me.cmdCancel.TabIndex = 124
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(230, 161)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(54, 23)
        Me.cmdDone.TabIndex = 115
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = True
        '
        'chkMask1
        '
        Me.chkMask1.AutoSize = True
        Me.chkMask1.Location = New System.Drawing.Point(49, 98)
        Me.chkMask1.Name = "chkMask1"
        Me.chkMask1.Size = New System.Drawing.Size(15, 14)
        Me.chkMask1.TabIndex = 128
        Me.chkMask1.UseVisualStyleBackColor = True
        '
        'chkMask2
        '
        Me.chkMask2.AutoSize = True
        Me.chkMask2.Location = New System.Drawing.Point(70, 98)
        Me.chkMask2.Name = "chkMask2"
        Me.chkMask2.Size = New System.Drawing.Size(15, 14)
        Me.chkMask2.TabIndex = 129
        Me.chkMask2.UseVisualStyleBackColor = True
        '
        'chkMask3
        '
        Me.chkMask3.AutoSize = True
        Me.chkMask3.Location = New System.Drawing.Point(91, 98)
        Me.chkMask3.Name = "chkMask3"
        Me.chkMask3.Size = New System.Drawing.Size(15, 14)
        Me.chkMask3.TabIndex = 130
        Me.chkMask3.UseVisualStyleBackColor = True
        '
        'chkMask4
        '
        Me.chkMask4.AutoSize = True
        Me.chkMask4.Location = New System.Drawing.Point(112, 98)
        Me.chkMask4.Name = "chkMask4"
        Me.chkMask4.Size = New System.Drawing.Size(15, 14)
        Me.chkMask4.TabIndex = 131
        Me.chkMask4.UseVisualStyleBackColor = True
        '
        'chkMask5
        '
        Me.chkMask5.AutoSize = True
        Me.chkMask5.Location = New System.Drawing.Point(133, 98)
        Me.chkMask5.Name = "chkMask5"
        Me.chkMask5.Size = New System.Drawing.Size(15, 14)
        Me.chkMask5.TabIndex = 132
        Me.chkMask5.UseVisualStyleBackColor = True
        '
        'chkMask6
        '
        Me.chkMask6.AutoSize = True
        Me.chkMask6.Location = New System.Drawing.Point(154, 98)
        Me.chkMask6.Name = "chkMask6"
        Me.chkMask6.Size = New System.Drawing.Size(15, 14)
        Me.chkMask6.TabIndex = 133
        Me.chkMask6.UseVisualStyleBackColor = True
        '
        'chkMask7
        '
        Me.chkMask7.AutoSize = True
        Me.chkMask7.Location = New System.Drawing.Point(175, 98)
        Me.chkMask7.Name = "chkMask7"
        Me.chkMask7.Size = New System.Drawing.Size(15, 14)
        Me.chkMask7.TabIndex = 134
        Me.chkMask7.UseVisualStyleBackColor = True
        '
        'chkMask8
        '
        Me.chkMask8.AutoSize = True
        Me.chkMask8.Location = New System.Drawing.Point(196, 98)
        Me.chkMask8.Name = "chkMask8"
        Me.chkMask8.Size = New System.Drawing.Size(15, 14)
        Me.chkMask8.TabIndex = 135
        Me.chkMask8.UseVisualStyleBackColor = True
        '
        'lblMask1
        '
        Me.lblMask1.AutoSize = True
        Me.lblMask1.Location = New System.Drawing.Point(46, 115)
        Me.lblMask1.Name = "lblMask1"
        Me.lblMask1.Size = New System.Drawing.Size(21, 13)
        Me.lblMask1.TabIndex = 137
        Me.lblMask1.Text = "1st"
        '
        'lblMask2
        '
        Me.lblMask2.AutoSize = True
        Me.lblMask2.Location = New System.Drawing.Point(67, 115)
        Me.lblMask2.Name = "lblMask2"
        Me.lblMask2.Size = New System.Drawing.Size(25, 13)
        Me.lblMask2.TabIndex = 138
        Me.lblMask2.Text = "2nd"
        '
        'lblMask3
        '
        Me.lblMask3.AutoSize = True
        Me.lblMask3.Location = New System.Drawing.Point(88, 115)
        Me.lblMask3.Name = "lblMask3"
        Me.lblMask3.Size = New System.Drawing.Size(22, 13)
        Me.lblMask3.TabIndex = 139
        Me.lblMask3.Text = "3rd"
        '
        'lblMask4
        '
        Me.lblMask4.AutoSize = True
        Me.lblMask4.Location = New System.Drawing.Point(109, 115)
        Me.lblMask4.Name = "lblMask4"
        Me.lblMask4.Size = New System.Drawing.Size(22, 13)
        Me.lblMask4.TabIndex = 140
        Me.lblMask4.Text = "4th"
        '
        'lblMask5
        '
        Me.lblMask5.AutoSize = True
        Me.lblMask5.Location = New System.Drawing.Point(130, 115)
        Me.lblMask5.Name = "lblMask5"
        Me.lblMask5.Size = New System.Drawing.Size(22, 13)
        Me.lblMask5.TabIndex = 141
        Me.lblMask5.Text = "5th"
        '
        'lblMask6
        '
        Me.lblMask6.AutoSize = True
        Me.lblMask6.Location = New System.Drawing.Point(151, 115)
        Me.lblMask6.Name = "lblMask6"
        Me.lblMask6.Size = New System.Drawing.Size(22, 13)
        Me.lblMask6.TabIndex = 142
        Me.lblMask6.Text = "6th"
        '
        'lblMask7
        '
        Me.lblMask7.AutoSize = True
        Me.lblMask7.Location = New System.Drawing.Point(172, 115)
        Me.lblMask7.Name = "lblMask7"
        Me.lblMask7.Size = New System.Drawing.Size(22, 13)
        Me.lblMask7.TabIndex = 143
        Me.lblMask7.Text = "7th"
        '
        'lblMask8
        '
        Me.lblMask8.AutoSize = True
        Me.lblMask8.Location = New System.Drawing.Point(193, 115)
        Me.lblMask8.Name = "lblMask8"
        Me.lblMask8.Size = New System.Drawing.Size(22, 13)
        Me.lblMask8.TabIndex = 144
        Me.lblMask8.Text = "8th"
        '
        'txtSignalLevel
        '
        Me.txtSignalLevel.BackColor = System.Drawing.SystemColors.Control
        Me.txtSignalLevel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSignalLevel.Font = New System.Drawing.Font("Atlanta", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSignalLevel.Location = New System.Drawing.Point(22, 12)
        Me.txtSignalLevel.Multiline = True
        Me.txtSignalLevel.Name = "txtSignalLevel"
        Me.txtSignalLevel.ReadOnly = True
        Me.txtSignalLevel.Size = New System.Drawing.Size(240, 59)
        Me.txtSignalLevel.TabIndex = 145
        Me.txtSignalLevel.TabStop = False
        Me.txtSignalLevel.Text = "Select which parameters you would like to extract from the sensor SDI12 reponse"
        '
        'winSDI12Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 208)
        Me.Controls.Add(Me.txtSignalLevel)
        Me.Controls.Add(Me.lblMask8)
        Me.Controls.Add(Me.lblMask7)
        Me.Controls.Add(Me.lblMask6)
        Me.Controls.Add(Me.lblMask5)
        Me.Controls.Add(Me.lblMask4)
        Me.Controls.Add(Me.lblMask3)
        Me.Controls.Add(Me.lblMask2)
        Me.Controls.Add(Me.lblMask1)
        Me.Controls.Add(Me.chkMask8)
        Me.Controls.Add(Me.chkMask7)
        Me.Controls.Add(Me.chkMask6)
        Me.Controls.Add(Me.chkMask5)
        Me.Controls.Add(Me.chkMask4)
        Me.Controls.Add(Me.chkMask3)
        Me.Controls.Add(Me.chkMask2)
        Me.Controls.Add(Me.chkMask1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "winSDI12Add"
        Me.ShowIcon = False
        Me.Text = "Add to SDI12 Table"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents chkMask1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMask8 As System.Windows.Forms.CheckBox
    Friend WithEvents lblMask1 As System.Windows.Forms.Label
    Friend WithEvents lblMask2 As System.Windows.Forms.Label
    Friend WithEvents lblMask3 As System.Windows.Forms.Label
    Friend WithEvents lblMask4 As System.Windows.Forms.Label
    Friend WithEvents lblMask5 As System.Windows.Forms.Label
    Friend WithEvents lblMask6 As System.Windows.Forms.Label
    Friend WithEvents lblMask7 As System.Windows.Forms.Label
    Friend WithEvents lblMask8 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtSignalLevel As System.Windows.Forms.TextBox
End Class
End Namespace
