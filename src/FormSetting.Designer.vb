<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetting
    Inherits Template.FormBase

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
        Me.tabcSetting = New System.Windows.Forms.TabControl
        Me.tabpLogFile = New System.Windows.Forms.TabPage
        Me.chkLogReaderMode = New System.Windows.Forms.CheckBox
        Me.nudNameLength = New System.Windows.Forms.NumericUpDown
        Me.lblNameLength = New System.Windows.Forms.Label
        Me.btnLogFile = New System.Windows.Forms.Button
        Me.txbLogFile = New System.Windows.Forms.TextBox
        Me.lblLogFile = New System.Windows.Forms.Label
        Me.tabpListenTo = New System.Windows.Forms.TabPage
        Me.grbMessageType = New System.Windows.Forms.GroupBox
        Me.txbListenPMName = New System.Windows.Forms.TextBox
        Me.chkListenFreq = New System.Windows.Forms.CheckBox
        Me.chkListenPrivMsg = New System.Windows.Forms.CheckBox
        Me.chkListenPub = New System.Windows.Forms.CheckBox
        Me.chkListenTeam = New System.Windows.Forms.CheckBox
        Me.txbListenMagicWord = New System.Windows.Forms.TextBox
        Me.chkListenPlayerMarked = New System.Windows.Forms.CheckBox
        Me.lblListenMagicWord = New System.Windows.Forms.Label
        Me.grbChat = New System.Windows.Forms.GroupBox
        Me.chkListenC9 = New System.Windows.Forms.CheckBox
        Me.chkListenC8 = New System.Windows.Forms.CheckBox
        Me.chkListenC7 = New System.Windows.Forms.CheckBox
        Me.chkListenC6 = New System.Windows.Forms.CheckBox
        Me.chkListenC5 = New System.Windows.Forms.CheckBox
        Me.chkListenC4 = New System.Windows.Forms.CheckBox
        Me.chkListenC3 = New System.Windows.Forms.CheckBox
        Me.chkListenC2 = New System.Windows.Forms.CheckBox
        Me.chkListenC1 = New System.Windows.Forms.CheckBox
        Me.tabpSpeech = New System.Windows.Forms.TabPage
        Me.nudVoicePitch = New System.Windows.Forms.NumericUpDown
        Me.lblVoicePitch = New System.Windows.Forms.Label
        Me.txbTest = New System.Windows.Forms.TextBox
        Me.btnTest = New System.Windows.Forms.Button
        Me.lblWords = New System.Windows.Forms.Label
        Me.nudVoiceSkipToEnd = New System.Windows.Forms.NumericUpDown
        Me.lblVoiceSkipToEnd = New System.Windows.Forms.Label
        Me.nudVoiceRate = New System.Windows.Forms.NumericUpDown
        Me.nudVoiceVolume = New System.Windows.Forms.NumericUpDown
        Me.cmbVoiceName = New System.Windows.Forms.ComboBox
        Me.lblVoiceRate = New System.Windows.Forms.Label
        Me.lblVoiceVolume = New System.Windows.Forms.Label
        Me.lblVoiceName = New System.Windows.Forms.Label
        Me.tabHotkey = New System.Windows.Forms.TabPage
        Me.cmbAction = New System.Windows.Forms.ComboBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.grdHotkey = New System.Windows.Forms.DataGridView
        Me.txbKey = New System.Windows.Forms.TextBox
        Me.chkWin = New System.Windows.Forms.CheckBox
        Me.chkAlt = New System.Windows.Forms.CheckBox
        Me.chkShift = New System.Windows.Forms.CheckBox
        Me.chkCtrl = New System.Windows.Forms.CheckBox
        Me.lblKey = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tabcSetting.SuspendLayout()
        Me.tabpLogFile.SuspendLayout()
        CType(Me.nudNameLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpListenTo.SuspendLayout()
        Me.grbMessageType.SuspendLayout()
        Me.grbChat.SuspendLayout()
        Me.tabpSpeech.SuspendLayout()
        CType(Me.nudVoicePitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoiceSkipToEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoiceRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoiceVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHotkey.SuspendLayout()
        CType(Me.grdHotkey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabcSetting
        '
        Me.tabcSetting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabcSetting.Controls.Add(Me.tabpLogFile)
        Me.tabcSetting.Controls.Add(Me.tabpListenTo)
        Me.tabcSetting.Controls.Add(Me.tabpSpeech)
        Me.tabcSetting.Controls.Add(Me.tabHotkey)
        Me.tabcSetting.Location = New System.Drawing.Point(12, 12)
        Me.tabcSetting.Name = "tabcSetting"
        Me.tabcSetting.SelectedIndex = 0
        Me.tabcSetting.Size = New System.Drawing.Size(498, 262)
        Me.tabcSetting.TabIndex = 0
        '
        'tabpLogFile
        '
        Me.tabpLogFile.Controls.Add(Me.chkLogReaderMode)
        Me.tabpLogFile.Controls.Add(Me.nudNameLength)
        Me.tabpLogFile.Controls.Add(Me.lblNameLength)
        Me.tabpLogFile.Controls.Add(Me.btnLogFile)
        Me.tabpLogFile.Controls.Add(Me.txbLogFile)
        Me.tabpLogFile.Controls.Add(Me.lblLogFile)
        Me.tabpLogFile.Location = New System.Drawing.Point(4, 22)
        Me.tabpLogFile.Name = "tabpLogFile"
        Me.tabpLogFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpLogFile.Size = New System.Drawing.Size(490, 236)
        Me.tabpLogFile.TabIndex = 0
        Me.tabpLogFile.Text = "Log File"
        Me.tabpLogFile.UseVisualStyleBackColor = True
        '
        'chkLogReaderMode
        '
        Me.chkLogReaderMode.AutoSize = True
        Me.chkLogReaderMode.Location = New System.Drawing.Point(9, 87)
        Me.chkLogReaderMode.Name = "chkLogReaderMode"
        Me.chkLogReaderMode.Size = New System.Drawing.Size(112, 17)
        Me.chkLogReaderMode.TabIndex = 5
        Me.chkLogReaderMode.Text = "Log Reader Mode"
        Me.chkLogReaderMode.UseVisualStyleBackColor = True
        '
        'nudNameLength
        '
        Me.nudNameLength.Location = New System.Drawing.Point(96, 51)
        Me.nudNameLength.Name = "nudNameLength"
        Me.nudNameLength.Size = New System.Drawing.Size(48, 20)
        Me.nudNameLength.TabIndex = 4
        '
        'lblNameLength
        '
        Me.lblNameLength.AutoSize = True
        Me.lblNameLength.Location = New System.Drawing.Point(6, 53)
        Me.lblNameLength.Name = "lblNameLength"
        Me.lblNameLength.Size = New System.Drawing.Size(71, 13)
        Me.lblNameLength.TabIndex = 3
        Me.lblNameLength.Text = "Name Length"
        '
        'btnLogFile
        '
        Me.btnLogFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogFile.Location = New System.Drawing.Point(462, 19)
        Me.btnLogFile.Name = "btnLogFile"
        Me.btnLogFile.Size = New System.Drawing.Size(22, 20)
        Me.btnLogFile.TabIndex = 2
        Me.btnLogFile.UseVisualStyleBackColor = True
        '
        'txbLogFile
        '
        Me.txbLogFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txbLogFile.Location = New System.Drawing.Point(52, 19)
        Me.txbLogFile.Name = "txbLogFile"
        Me.txbLogFile.ReadOnly = True
        Me.txbLogFile.Size = New System.Drawing.Size(404, 20)
        Me.txbLogFile.TabIndex = 1
        '
        'lblLogFile
        '
        Me.lblLogFile.AutoSize = True
        Me.lblLogFile.Location = New System.Drawing.Point(6, 22)
        Me.lblLogFile.Name = "lblLogFile"
        Me.lblLogFile.Size = New System.Drawing.Size(23, 13)
        Me.lblLogFile.TabIndex = 0
        Me.lblLogFile.Text = "File"
        '
        'tabpListenTo
        '
        Me.tabpListenTo.Controls.Add(Me.grbMessageType)
        Me.tabpListenTo.Controls.Add(Me.txbListenMagicWord)
        Me.tabpListenTo.Controls.Add(Me.chkListenPlayerMarked)
        Me.tabpListenTo.Controls.Add(Me.lblListenMagicWord)
        Me.tabpListenTo.Controls.Add(Me.grbChat)
        Me.tabpListenTo.Location = New System.Drawing.Point(4, 22)
        Me.tabpListenTo.Name = "tabpListenTo"
        Me.tabpListenTo.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.tabpListenTo, True)
        Me.tabpListenTo.Size = New System.Drawing.Size(490, 236)
        Me.tabpListenTo.TabIndex = 1
        Me.tabpListenTo.Text = "Listen To"
        Me.tabpListenTo.UseVisualStyleBackColor = True
        '
        'grbMessageType
        '
        Me.grbMessageType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbMessageType.Controls.Add(Me.txbListenPMName)
        Me.grbMessageType.Controls.Add(Me.chkListenFreq)
        Me.grbMessageType.Controls.Add(Me.chkListenPrivMsg)
        Me.grbMessageType.Controls.Add(Me.chkListenPub)
        Me.grbMessageType.Controls.Add(Me.chkListenTeam)
        Me.grbMessageType.Location = New System.Drawing.Point(6, 67)
        Me.grbMessageType.Name = "grbMessageType"
        Me.grbMessageType.Size = New System.Drawing.Size(478, 46)
        Me.grbMessageType.TabIndex = 1
        Me.grbMessageType.TabStop = False
        Me.grbMessageType.Text = "Message Types"
        '
        'txbListenPMName
        '
        Me.txbListenPMName.Location = New System.Drawing.Point(311, 16)
        Me.txbListenPMName.Name = "txbListenPMName"
        Me.txbListenPMName.Size = New System.Drawing.Size(100, 20)
        Me.txbListenPMName.TabIndex = 4
        '
        'chkListenFreq
        '
        Me.chkListenFreq.AutoSize = True
        Me.chkListenFreq.Location = New System.Drawing.Point(170, 19)
        Me.chkListenFreq.Name = "chkListenFreq"
        Me.chkListenFreq.Size = New System.Drawing.Size(47, 17)
        Me.chkListenFreq.TabIndex = 2
        Me.chkListenFreq.Text = "Freq"
        Me.chkListenFreq.UseVisualStyleBackColor = True
        '
        'chkListenPrivMsg
        '
        Me.chkListenPrivMsg.AutoSize = True
        Me.chkListenPrivMsg.Location = New System.Drawing.Point(246, 19)
        Me.chkListenPrivMsg.Name = "chkListenPrivMsg"
        Me.chkListenPrivMsg.Size = New System.Drawing.Size(59, 17)
        Me.chkListenPrivMsg.TabIndex = 3
        Me.chkListenPrivMsg.Text = "Private"
        Me.chkListenPrivMsg.UseVisualStyleBackColor = True
        '
        'chkListenPub
        '
        Me.chkListenPub.AutoSize = True
        Me.chkListenPub.Location = New System.Drawing.Point(18, 19)
        Me.chkListenPub.Name = "chkListenPub"
        Me.chkListenPub.Size = New System.Drawing.Size(55, 17)
        Me.chkListenPub.TabIndex = 0
        Me.chkListenPub.Text = "Public"
        Me.chkListenPub.UseVisualStyleBackColor = True
        '
        'chkListenTeam
        '
        Me.chkListenTeam.AutoSize = True
        Me.chkListenTeam.Location = New System.Drawing.Point(94, 19)
        Me.chkListenTeam.Name = "chkListenTeam"
        Me.chkListenTeam.Size = New System.Drawing.Size(53, 17)
        Me.chkListenTeam.TabIndex = 1
        Me.chkListenTeam.Text = "Team"
        Me.chkListenTeam.UseVisualStyleBackColor = True
        '
        'txbListenMagicWord
        '
        Me.txbListenMagicWord.Location = New System.Drawing.Point(74, 151)
        Me.txbListenMagicWord.Name = "txbListenMagicWord"
        Me.txbListenMagicWord.Size = New System.Drawing.Size(100, 20)
        Me.txbListenMagicWord.TabIndex = 4
        '
        'chkListenPlayerMarked
        '
        Me.chkListenPlayerMarked.AutoSize = True
        Me.chkListenPlayerMarked.Location = New System.Drawing.Point(6, 128)
        Me.chkListenPlayerMarked.Name = "chkListenPlayerMarked"
        Me.chkListenPlayerMarked.Size = New System.Drawing.Size(157, 17)
        Me.chkListenPlayerMarked.TabIndex = 2
        Me.chkListenPlayerMarked.Text = "Listen only to marked player"
        Me.chkListenPlayerMarked.UseVisualStyleBackColor = True
        '
        'lblListenMagicWord
        '
        Me.lblListenMagicWord.AutoSize = True
        Me.lblListenMagicWord.Location = New System.Drawing.Point(3, 154)
        Me.lblListenMagicWord.Name = "lblListenMagicWord"
        Me.lblListenMagicWord.Size = New System.Drawing.Size(65, 13)
        Me.lblListenMagicWord.TabIndex = 3
        Me.lblListenMagicWord.Text = "Magic Word"
        '
        'grbChat
        '
        Me.grbChat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbChat.Controls.Add(Me.chkListenC9)
        Me.grbChat.Controls.Add(Me.chkListenC8)
        Me.grbChat.Controls.Add(Me.chkListenC7)
        Me.grbChat.Controls.Add(Me.chkListenC6)
        Me.grbChat.Controls.Add(Me.chkListenC5)
        Me.grbChat.Controls.Add(Me.chkListenC4)
        Me.grbChat.Controls.Add(Me.chkListenC3)
        Me.grbChat.Controls.Add(Me.chkListenC2)
        Me.grbChat.Controls.Add(Me.chkListenC1)
        Me.grbChat.Location = New System.Drawing.Point(6, 15)
        Me.grbChat.Name = "grbChat"
        Me.grbChat.Size = New System.Drawing.Size(478, 46)
        Me.grbChat.TabIndex = 0
        Me.grbChat.TabStop = False
        Me.grbChat.Text = "Chats"
        '
        'chkListenC9
        '
        Me.chkListenC9.AutoSize = True
        Me.chkListenC9.Location = New System.Drawing.Point(322, 19)
        Me.chkListenC9.Name = "chkListenC9"
        Me.chkListenC9.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC9.TabIndex = 8
        Me.chkListenC9.Text = "9"
        Me.chkListenC9.UseVisualStyleBackColor = True
        '
        'chkListenC8
        '
        Me.chkListenC8.AutoSize = True
        Me.chkListenC8.Location = New System.Drawing.Point(284, 19)
        Me.chkListenC8.Name = "chkListenC8"
        Me.chkListenC8.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC8.TabIndex = 7
        Me.chkListenC8.Text = "8"
        Me.chkListenC8.UseVisualStyleBackColor = True
        '
        'chkListenC7
        '
        Me.chkListenC7.AutoSize = True
        Me.chkListenC7.Location = New System.Drawing.Point(246, 19)
        Me.chkListenC7.Name = "chkListenC7"
        Me.chkListenC7.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC7.TabIndex = 6
        Me.chkListenC7.Text = "7"
        Me.chkListenC7.UseVisualStyleBackColor = True
        '
        'chkListenC6
        '
        Me.chkListenC6.AutoSize = True
        Me.chkListenC6.Location = New System.Drawing.Point(208, 19)
        Me.chkListenC6.Name = "chkListenC6"
        Me.chkListenC6.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC6.TabIndex = 5
        Me.chkListenC6.Text = "6"
        Me.chkListenC6.UseVisualStyleBackColor = True
        '
        'chkListenC5
        '
        Me.chkListenC5.AutoSize = True
        Me.chkListenC5.Location = New System.Drawing.Point(170, 19)
        Me.chkListenC5.Name = "chkListenC5"
        Me.chkListenC5.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC5.TabIndex = 4
        Me.chkListenC5.Text = "5"
        Me.chkListenC5.UseVisualStyleBackColor = True
        '
        'chkListenC4
        '
        Me.chkListenC4.AutoSize = True
        Me.chkListenC4.Location = New System.Drawing.Point(132, 19)
        Me.chkListenC4.Name = "chkListenC4"
        Me.chkListenC4.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC4.TabIndex = 3
        Me.chkListenC4.Text = "4"
        Me.chkListenC4.UseVisualStyleBackColor = True
        '
        'chkListenC3
        '
        Me.chkListenC3.AutoSize = True
        Me.chkListenC3.Location = New System.Drawing.Point(94, 19)
        Me.chkListenC3.Name = "chkListenC3"
        Me.chkListenC3.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC3.TabIndex = 2
        Me.chkListenC3.Text = "3"
        Me.chkListenC3.UseVisualStyleBackColor = True
        '
        'chkListenC2
        '
        Me.chkListenC2.AutoSize = True
        Me.chkListenC2.Location = New System.Drawing.Point(56, 19)
        Me.chkListenC2.Name = "chkListenC2"
        Me.chkListenC2.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC2.TabIndex = 1
        Me.chkListenC2.Text = "2"
        Me.chkListenC2.UseVisualStyleBackColor = True
        '
        'chkListenC1
        '
        Me.chkListenC1.AutoSize = True
        Me.chkListenC1.Location = New System.Drawing.Point(18, 19)
        Me.chkListenC1.Name = "chkListenC1"
        Me.chkListenC1.Size = New System.Drawing.Size(32, 17)
        Me.chkListenC1.TabIndex = 0
        Me.chkListenC1.Text = "1"
        Me.chkListenC1.UseVisualStyleBackColor = True
        '
        'tabpSpeech
        '
        Me.tabpSpeech.Controls.Add(Me.nudVoicePitch)
        Me.tabpSpeech.Controls.Add(Me.lblVoicePitch)
        Me.tabpSpeech.Controls.Add(Me.txbTest)
        Me.tabpSpeech.Controls.Add(Me.btnTest)
        Me.tabpSpeech.Controls.Add(Me.lblWords)
        Me.tabpSpeech.Controls.Add(Me.nudVoiceSkipToEnd)
        Me.tabpSpeech.Controls.Add(Me.lblVoiceSkipToEnd)
        Me.tabpSpeech.Controls.Add(Me.nudVoiceRate)
        Me.tabpSpeech.Controls.Add(Me.nudVoiceVolume)
        Me.tabpSpeech.Controls.Add(Me.cmbVoiceName)
        Me.tabpSpeech.Controls.Add(Me.lblVoiceRate)
        Me.tabpSpeech.Controls.Add(Me.lblVoiceVolume)
        Me.tabpSpeech.Controls.Add(Me.lblVoiceName)
        Me.tabpSpeech.Location = New System.Drawing.Point(4, 22)
        Me.tabpSpeech.Name = "tabpSpeech"
        Me.tabpSpeech.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSpeech.Size = New System.Drawing.Size(490, 236)
        Me.tabpSpeech.TabIndex = 2
        Me.tabpSpeech.Text = "Speech"
        Me.tabpSpeech.UseVisualStyleBackColor = True
        '
        'nudVoicePitch
        '
        Me.nudVoicePitch.Location = New System.Drawing.Point(74, 99)
        Me.nudVoicePitch.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.nudVoicePitch.Minimum = New Decimal(New Integer() {24, 0, 0, -2147483648})
        Me.nudVoicePitch.Name = "nudVoicePitch"
        Me.nudVoicePitch.Size = New System.Drawing.Size(48, 20)
        Me.nudVoicePitch.TabIndex = 7
        '
        'lblVoicePitch
        '
        Me.lblVoicePitch.AutoSize = True
        Me.lblVoicePitch.Location = New System.Drawing.Point(6, 101)
        Me.lblVoicePitch.Name = "lblVoicePitch"
        Me.lblVoicePitch.Size = New System.Drawing.Size(31, 13)
        Me.lblVoicePitch.TabIndex = 6
        Me.lblVoicePitch.Text = "Pitch"
        '
        'txbTest
        '
        Me.txbTest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txbTest.Location = New System.Drawing.Point(9, 150)
        Me.txbTest.Multiline = True
        Me.txbTest.Name = "txbTest"
        Me.txbTest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txbTest.Size = New System.Drawing.Size(466, 51)
        Me.txbTest.TabIndex = 11
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(400, 207)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 12
        Me.btnTest.Text = "&Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'lblWords
        '
        Me.lblWords.AutoSize = True
        Me.lblWords.Location = New System.Drawing.Point(128, 127)
        Me.lblWords.Name = "lblWords"
        Me.lblWords.Size = New System.Drawing.Size(38, 13)
        Me.lblWords.TabIndex = 10
        Me.lblWords.Text = "Words"
        '
        'nudVoiceSkipToEnd
        '
        Me.nudVoiceSkipToEnd.Location = New System.Drawing.Point(74, 125)
        Me.nudVoiceSkipToEnd.Name = "nudVoiceSkipToEnd"
        Me.nudVoiceSkipToEnd.Size = New System.Drawing.Size(48, 20)
        Me.nudVoiceSkipToEnd.TabIndex = 9
        '
        'lblVoiceSkipToEnd
        '
        Me.lblVoiceSkipToEnd.AutoSize = True
        Me.lblVoiceSkipToEnd.Location = New System.Drawing.Point(6, 127)
        Me.lblVoiceSkipToEnd.Name = "lblVoiceSkipToEnd"
        Me.lblVoiceSkipToEnd.Size = New System.Drawing.Size(62, 13)
        Me.lblVoiceSkipToEnd.TabIndex = 8
        Me.lblVoiceSkipToEnd.Text = "Skip to End"
        '
        'nudVoiceRate
        '
        Me.nudVoiceRate.Location = New System.Drawing.Point(74, 73)
        Me.nudVoiceRate.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudVoiceRate.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nudVoiceRate.Name = "nudVoiceRate"
        Me.nudVoiceRate.Size = New System.Drawing.Size(48, 20)
        Me.nudVoiceRate.TabIndex = 5
        '
        'nudVoiceVolume
        '
        Me.nudVoiceVolume.Location = New System.Drawing.Point(74, 46)
        Me.nudVoiceVolume.Name = "nudVoiceVolume"
        Me.nudVoiceVolume.Size = New System.Drawing.Size(48, 20)
        Me.nudVoiceVolume.TabIndex = 3
        '
        'cmbVoiceName
        '
        Me.cmbVoiceName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVoiceName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVoiceName.FormattingEnabled = True
        Me.cmbVoiceName.Location = New System.Drawing.Point(74, 19)
        Me.cmbVoiceName.Name = "cmbVoiceName"
        Me.cmbVoiceName.Size = New System.Drawing.Size(401, 21)
        Me.cmbVoiceName.TabIndex = 1
        '
        'lblVoiceRate
        '
        Me.lblVoiceRate.AutoSize = True
        Me.lblVoiceRate.Location = New System.Drawing.Point(6, 75)
        Me.lblVoiceRate.Name = "lblVoiceRate"
        Me.lblVoiceRate.Size = New System.Drawing.Size(30, 13)
        Me.lblVoiceRate.TabIndex = 4
        Me.lblVoiceRate.Text = "Rate"
        '
        'lblVoiceVolume
        '
        Me.lblVoiceVolume.AutoSize = True
        Me.lblVoiceVolume.Location = New System.Drawing.Point(6, 48)
        Me.lblVoiceVolume.Name = "lblVoiceVolume"
        Me.lblVoiceVolume.Size = New System.Drawing.Size(42, 13)
        Me.lblVoiceVolume.TabIndex = 2
        Me.lblVoiceVolume.Text = "Volume"
        '
        'lblVoiceName
        '
        Me.lblVoiceName.AutoSize = True
        Me.lblVoiceName.Location = New System.Drawing.Point(6, 22)
        Me.lblVoiceName.Name = "lblVoiceName"
        Me.lblVoiceName.Size = New System.Drawing.Size(34, 13)
        Me.lblVoiceName.TabIndex = 0
        Me.lblVoiceName.Text = "Voice"
        '
        'tabHotkey
        '
        Me.tabHotkey.Controls.Add(Me.cmbAction)
        Me.tabHotkey.Controls.Add(Me.lblAction)
        Me.tabHotkey.Controls.Add(Me.btnDel)
        Me.tabHotkey.Controls.Add(Me.btnAdd)
        Me.tabHotkey.Controls.Add(Me.grdHotkey)
        Me.tabHotkey.Controls.Add(Me.txbKey)
        Me.tabHotkey.Controls.Add(Me.chkWin)
        Me.tabHotkey.Controls.Add(Me.chkAlt)
        Me.tabHotkey.Controls.Add(Me.chkShift)
        Me.tabHotkey.Controls.Add(Me.chkCtrl)
        Me.tabHotkey.Controls.Add(Me.lblKey)
        Me.tabHotkey.Location = New System.Drawing.Point(4, 22)
        Me.tabHotkey.Name = "tabHotkey"
        Me.tabHotkey.Size = New System.Drawing.Size(490, 236)
        Me.tabHotkey.TabIndex = 3
        Me.tabHotkey.Text = "Hotkeys"
        Me.tabHotkey.UseVisualStyleBackColor = True
        '
        'cmbAction
        '
        Me.cmbAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAction.FormattingEnabled = True
        Me.cmbAction.Location = New System.Drawing.Point(64, 179)
        Me.cmbAction.Name = "cmbAction"
        Me.cmbAction.Size = New System.Drawing.Size(322, 21)
        Me.cmbAction.TabIndex = 2
        '
        'lblAction
        '
        Me.lblAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAction.AutoSize = True
        Me.lblAction.Location = New System.Drawing.Point(3, 182)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(37, 13)
        Me.lblAction.TabIndex = 1
        Me.lblAction.Text = "Action"
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.Location = New System.Drawing.Point(441, 205)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(46, 23)
        Me.btnDel.TabIndex = 11
        Me.btnDel.Text = "&Del"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(441, 179)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(46, 23)
        Me.btnAdd.TabIndex = 9
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'grdHotkey
        '
        Me.grdHotkey.AllowUserToAddRows = False
        Me.grdHotkey.AllowUserToDeleteRows = False
        Me.grdHotkey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHotkey.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHotkey.Location = New System.Drawing.Point(3, 3)
        Me.grdHotkey.Name = "grdHotkey"
        Me.grdHotkey.ReadOnly = True
        Me.grdHotkey.Size = New System.Drawing.Size(484, 170)
        Me.grdHotkey.TabIndex = 0
        '
        'txbKey
        '
        Me.txbKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txbKey.Location = New System.Drawing.Point(316, 208)
        Me.txbKey.Name = "txbKey"
        Me.txbKey.Size = New System.Drawing.Size(70, 20)
        Me.txbKey.TabIndex = 8
        '
        'chkWin
        '
        Me.chkWin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkWin.AutoSize = True
        Me.chkWin.Location = New System.Drawing.Point(250, 211)
        Me.chkWin.Name = "chkWin"
        Me.chkWin.Size = New System.Drawing.Size(45, 17)
        Me.chkWin.TabIndex = 7
        Me.chkWin.Text = "Win"
        Me.chkWin.UseVisualStyleBackColor = True
        '
        'chkAlt
        '
        Me.chkAlt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAlt.AutoSize = True
        Me.chkAlt.Location = New System.Drawing.Point(192, 211)
        Me.chkAlt.Name = "chkAlt"
        Me.chkAlt.Size = New System.Drawing.Size(38, 17)
        Me.chkAlt.TabIndex = 6
        Me.chkAlt.Text = "Alt"
        Me.chkAlt.UseVisualStyleBackColor = True
        '
        'chkShift
        '
        Me.chkShift.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShift.AutoSize = True
        Me.chkShift.Location = New System.Drawing.Point(122, 211)
        Me.chkShift.Name = "chkShift"
        Me.chkShift.Size = New System.Drawing.Size(47, 17)
        Me.chkShift.TabIndex = 5
        Me.chkShift.Text = "Shift"
        Me.chkShift.UseVisualStyleBackColor = True
        '
        'chkCtrl
        '
        Me.chkCtrl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCtrl.AutoSize = True
        Me.chkCtrl.Location = New System.Drawing.Point(64, 211)
        Me.chkCtrl.Name = "chkCtrl"
        Me.chkCtrl.Size = New System.Drawing.Size(41, 17)
        Me.chkCtrl.TabIndex = 4
        Me.chkCtrl.Text = "Ctrl"
        Me.chkCtrl.UseVisualStyleBackColor = True
        '
        'lblKey
        '
        Me.lblKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKey.AutoSize = True
        Me.lblKey.Location = New System.Drawing.Point(3, 211)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(30, 13)
        Me.lblKey.TabIndex = 3
        Me.lblKey.Text = "Keys"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSave.Location = New System.Drawing.Point(350, 281)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(431, 281)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'FormSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(522, 314)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabcSetting)
        Me.HelpProvider1.SetHelpKeyword(Me, "Menu_Options_Settings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Name = "FormSetting"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Setting"
        Me.tabcSetting.ResumeLayout(False)
        Me.tabpLogFile.ResumeLayout(False)
        Me.tabpLogFile.PerformLayout()
        CType(Me.nudNameLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpListenTo.ResumeLayout(False)
        Me.tabpListenTo.PerformLayout()
        Me.grbMessageType.ResumeLayout(False)
        Me.grbMessageType.PerformLayout()
        Me.grbChat.ResumeLayout(False)
        Me.grbChat.PerformLayout()
        Me.tabpSpeech.ResumeLayout(False)
        Me.tabpSpeech.PerformLayout()
        CType(Me.nudVoicePitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoiceSkipToEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoiceRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoiceVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHotkey.ResumeLayout(False)
        Me.tabHotkey.PerformLayout()
        CType(Me.grdHotkey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabcSetting As System.Windows.Forms.TabControl
    Friend WithEvents tabpLogFile As System.Windows.Forms.TabPage
    Friend WithEvents btnLogFile As System.Windows.Forms.Button
    Friend WithEvents txbLogFile As System.Windows.Forms.TextBox
    Friend WithEvents lblLogFile As System.Windows.Forms.Label
    Friend WithEvents tabpListenTo As System.Windows.Forms.TabPage
    Friend WithEvents tabpSpeech As System.Windows.Forms.TabPage
    Friend WithEvents grbChat As System.Windows.Forms.GroupBox
    Friend WithEvents chkListenPrivMsg As System.Windows.Forms.CheckBox
    Friend WithEvents txbListenMagicWord As System.Windows.Forms.TextBox
    Friend WithEvents chkListenPlayerMarked As System.Windows.Forms.CheckBox
    Friend WithEvents lblListenMagicWord As System.Windows.Forms.Label
    Friend WithEvents chkListenTeam As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenPub As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC9 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkListenC1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblVoiceRate As System.Windows.Forms.Label
    Friend WithEvents lblVoiceVolume As System.Windows.Forms.Label
    Friend WithEvents lblVoiceName As System.Windows.Forms.Label
    Friend WithEvents nudVoiceRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVoiceVolume As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbVoiceName As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents nudVoiceSkipToEnd As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVoiceSkipToEnd As System.Windows.Forms.Label
    Friend WithEvents lblWords As System.Windows.Forms.Label
    Friend WithEvents txbTest As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents grbMessageType As System.Windows.Forms.GroupBox
    Friend WithEvents chkListenFreq As System.Windows.Forms.CheckBox
    Friend WithEvents nudNameLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNameLength As System.Windows.Forms.Label
    Friend WithEvents chkLogReaderMode As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents txbListenPMName As System.Windows.Forms.TextBox
    Friend WithEvents tabHotkey As System.Windows.Forms.TabPage
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents chkWin As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlt As System.Windows.Forms.CheckBox
    Friend WithEvents chkShift As System.Windows.Forms.CheckBox
    Friend WithEvents chkCtrl As System.Windows.Forms.CheckBox
    Friend WithEvents txbKey As System.Windows.Forms.TextBox
    Friend WithEvents grdHotkey As System.Windows.Forms.DataGridView
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cmbAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents nudVoicePitch As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVoicePitch As System.Windows.Forms.Label
End Class
