<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStatus
    Inherits ContinuumLogReader.Forms.Template.FormBase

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
        Me.components = New System.ComponentModel.Container
        Me.grdStatus = New System.Windows.Forms.DataGridView
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.chkMoveCurTop = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.timMoveCurTop = New System.Windows.Forms.Timer(Me.components)
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdStatus
        '
        Me.grdStatus.AllowUserToAddRows = False
        Me.grdStatus.AllowUserToDeleteRows = False
        Me.grdStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatus.Location = New System.Drawing.Point(12, 39)
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.Size = New System.Drawing.Size(687, 257)
        Me.grdStatus.TabIndex = 3
        '
        'timRefresh
        '
        Me.timRefresh.Interval = 1000
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(12, 10)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "&Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(93, 10)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "S&top"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'chkMoveCurTop
        '
        Me.chkMoveCurTop.AutoSize = True
        Me.chkMoveCurTop.Checked = True
        Me.chkMoveCurTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMoveCurTop.Location = New System.Drawing.Point(174, 14)
        Me.chkMoveCurTop.Name = "chkMoveCurTop"
        Me.chkMoveCurTop.Size = New System.Drawing.Size(108, 17)
        Me.chkMoveCurTop.TabIndex = 2
        Me.chkMoveCurTop.Text = "Move Cursor Top"
        Me.chkMoveCurTop.UseVisualStyleBackColor = True
        '
        'timMoveCurTop
        '
        Me.timMoveCurTop.Interval = 2000
        '
        'FormStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(711, 308)
        Me.Controls.Add(Me.chkMoveCurTop)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.grdStatus)
        Me.HelpProvider1.SetHelpKeyword(Me, "Menu_Actions_Show_Status.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FormStatus"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Status"
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdStatus As System.Windows.Forms.DataGridView
    Friend WithEvents timRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents chkMoveCurTop As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents timMoveCurTop As System.Windows.Forms.Timer
End Class
