Namespace ValsaZo_Data_View
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winConfigToolFrequency
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.txtCurrent = New System.Windows.Forms.TextBox()
        Me.lblFrequency = New System.Windows.Forms.Label()
        Me.cmbFrequency = New System.Windows.Forms.ComboBox()
        Me.cmdSet = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCurrent
        '
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Location = New System.Drawing.Point(12, 15)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Text = "Current:"
        '
        'txtCurrent
        '
        Me.txtCurrent.Location = New System.Drawing.Point(90, 12)
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.ReadOnly = True
        Me.txtCurrent.Size = New System.Drawing.Size(150, 20)
        Me.txtCurrent.TabIndex = 0
        '
        'lblFrequency
        '
        Me.lblFrequency.AutoSize = True
        Me.lblFrequency.Location = New System.Drawing.Point(12, 44)
        Me.lblFrequency.Name = "lblFrequency"
        Me.lblFrequency.Text = "New:"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.Location = New System.Drawing.Point(90, 41)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(150, 21)
        Me.cmbFrequency.TabIndex = 1
        '
        'cmdSet
        '
        Me.cmdSet.Location = New System.Drawing.Point(165, 72)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(75, 23)
        Me.cmdSet.TabIndex = 2
        Me.cmdSet.Text = "Set"
        '
        'winConfigToolFrequency
        '
        Me.ClientSize = New System.Drawing.Size(254, 107)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.txtCurrent)
        Me.Controls.Add(Me.lblFrequency)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.cmdSet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "winConfigToolFrequency"
        Me.Text = "Attached Device Frequency"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents txtCurrent As System.Windows.Forms.TextBox
    Friend WithEvents lblFrequency As System.Windows.Forms.Label
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSet As System.Windows.Forms.Button
End Class
End Namespace
