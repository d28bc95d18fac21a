<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptionsSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptionsPlayerList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptionsDictionary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuActions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuActionsShowStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuActions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(384, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptionsSettings, Me.mnuOptionsPlayerList, Me.mnuOptionsDictionary})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Text = "&Options"
        '
        'mnuOptionsSettings
        '
        Me.mnuOptionsSettings.Name = "mnuOptionsSettings"
        Me.mnuOptionsSettings.Text = "&Settings"
        '
        'mnuOptionsPlayerList
        '
        Me.mnuOptionsPlayerList.Name = "mnuOptionsPlayerList"
        Me.mnuOptionsPlayerList.Text = "&Player List"
        '
        'mnuOptionsDictionary
        '
        Me.mnuOptionsDictionary.Name = "mnuOptionsDictionary"
        Me.mnuOptionsDictionary.Text = "&Dictionary"
        '
        'mnuActions
        '
        Me.mnuActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActionsShowStatus})
        Me.mnuActions.Name = "mnuActions"
        Me.mnuActions.Text = "&Actions"
        '
        'mnuActionsShowStatus
        '
        Me.mnuActionsShowStatus.Name = "mnuActionsShowStatus"
        Me.mnuActionsShowStatus.Text = "Show S&tatus"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 120)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "FormMain"
        Me.Text = "Log Reader"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptionsSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptionsPlayerList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptionsDictionary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActionsShowStatus As System.Windows.Forms.ToolStripMenuItem
End Class
