Namespace AlveLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(winLog))
        Me.txt = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip_Log = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WordWrapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DarkModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoScrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Log.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt
        '
        Me.txt.ContextMenuStrip = Me.ContextMenuStrip_Log
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt.Location = New System.Drawing.Point(0, 0)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(897, 489)
        Me.txt.TabIndex = 0
        '
        'ContextMenuStrip_Log
        '
        Me.ContextMenuStrip_Log.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearToolStripMenuItem, Me.WordWrapToolStripMenuItem, Me.DarkModeToolStripMenuItem, Me.AutoScrollToolStripMenuItem, Me.SaveToFileToolStripMenuItem})
        Me.ContextMenuStrip_Log.Name = "ContextMenuStrip_Log"
        Me.ContextMenuStrip_Log.Size = New System.Drawing.Size(153, 136)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'WordWrapToolStripMenuItem
        '
        Me.WordWrapToolStripMenuItem.Checked = True
        Me.WordWrapToolStripMenuItem.CheckOnClick = True
        Me.WordWrapToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WordWrapToolStripMenuItem.Name = "WordWrapToolStripMenuItem"
        Me.WordWrapToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.WordWrapToolStripMenuItem.Text = "Word Wrap"
        '
        'DarkModeToolStripMenuItem
        '
        Me.DarkModeToolStripMenuItem.CheckOnClick = True
        Me.DarkModeToolStripMenuItem.Name = "DarkModeToolStripMenuItem"
        Me.DarkModeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DarkModeToolStripMenuItem.Text = "Dark Mode"
        '
        'AutoScrollToolStripMenuItem
        '
        Me.AutoScrollToolStripMenuItem.Checked = True
        Me.AutoScrollToolStripMenuItem.CheckOnClick = True
        Me.AutoScrollToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoScrollToolStripMenuItem.Name = "AutoScrollToolStripMenuItem"
        Me.AutoScrollToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AutoScrollToolStripMenuItem.Text = "Auto Scroll"
        '
        'SaveToFileToolStripMenuItem
        '
        Me.SaveToFileToolStripMenuItem.Name = "SaveToFileToolStripMenuItem"
        Me.SaveToFileToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveToFileToolStripMenuItem.Text = "Save to File..."
        '
        'winLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 489)
        Me.Controls.Add(Me.txt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "winLog"
        Me.ShowIcon = False
        Me.Text = "Communication Log"
        Me.ContextMenuStrip_Log.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txt As TextBox
    Friend WithEvents ContextMenuStrip_Log As ContextMenuStrip
    Friend WithEvents ClearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WordWrapToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DarkModeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutoScrollToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveToFileToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
