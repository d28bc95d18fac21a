' Edits working copies of the shared Setting and Hotkey tables from oData, so nothing reaches the
' shared data until Save. Load copies both tables, binds the controls to the Setting copy, and
' turns each stored hotkey into a grid row whose modifier number is split into four check columns
' for display. Add and Delete change only that grid table. Save writes the grid rows back into
' Hotkey, copies the one Setting row, then calls SaveDataToXML and AddHotkey before disposing.
' Cancel disposes and discards the copies, and Test speaks sample text through a SpVoice owned by
' the form.
Imports ContinuumLogReader.Modules.Module1
Imports SpeechLib
Public Class FormSetting
    ''' <summary>
    ''' Working copy of the Setting table; the form reads and writes only its row 0.
    ''' </summary>
    Private oSetting As DataTable
    Private oVoiceName As DataTable
    Private oHotkeyGrid As DataTable
    Private oHotkey As DataTable
    ''' <summary>
    ''' Used only by the Test button to preview the chosen voice settings.
    ''' </summary>
    Private oVoice As New SpVoice

    Private Sub FormSetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oVoice = Nothing
    End Sub

    Private Sub FormSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = Application.StartupPath & "\" & "ContinuumLogReader.chm"
        ' Copies keep the bindings and edits away from the shared tables, so Cancel needs no undo.
        oSetting = oData.Tables("Setting").Copy
        oHotkey = oData.Tables("Hotkey").Copy
        AddBindings()
        ' Row 0 is the only settings row the rest of the form reads or saves.
        BindingContext(oSetting).Position = 0
        ' Run once so the PM name box's enabled state matches the loaded value without waiting for
        ' the user to toggle the check box.
        chkListenPrivMsg_CheckedChanged(sender, e)


        oHotkeyGrid = New DataTable
        AddColumn(oHotkeyGrid, "Action", "System.String", String.Empty)
        AddColumn(oHotkeyGrid, "Ctrl", "System.Boolean", False)
        AddColumn(oHotkeyGrid, "Shift", "System.Boolean", False)
        AddColumn(oHotkeyGrid, "Alt", "System.Boolean", False)
        AddColumn(oHotkeyGrid, "Win", "System.Boolean", False)
        AddColumn(oHotkeyGrid, "KeyDesc", "System.String", String.Empty)
        ' Mod and Key hold the raw numbers that Save writes back; the check and KeyDesc columns
        ' are for display only.
        AddColumn(oHotkeyGrid, "Mod", "System.Int32", 0)
        AddColumn(oHotkeyGrid, "Key", "System.Int32", 0)
        grdHotkey.DataSource = oHotkeyGrid

        ' These indexes follow the AddColumn order above, so reordering those columns changes
        ' which ones get these widths or are hidden.
        grdHotkey.Columns(0).Width = 150
        grdHotkey.Columns(1).Width = 45
        grdHotkey.Columns(2).Width = 45
        grdHotkey.Columns(3).Width = 45
        grdHotkey.Columns(4).Width = 45
        grdHotkey.Columns(5).Width = 80
        grdHotkey.Columns(5).HeaderText = "Key"
        grdHotkey.Columns(6).Visible = False
        grdHotkey.Columns(7).Visible = False

        Dim oRow As DataRow
        Dim oRowTemp As DataRow
        For Each oRowTemp In oHotkey.Rows
            oRow = oHotkeyGrid.NewRow
            oRow.Item("Action") = oRowTemp.Item("Action")
            oRow.Item("Mod") = oRowTemp.Item("Mod")
            oRow.Item("Key") = oRowTemp.Item("Key")
            Dim k As Keys
            ' The stored integer is cast to the Keys enumeration so its name can be shown, for
            ' example 65 becomes "A".
            k = CInt(oRowTemp.Item("Key"))
            oRow.Item("KeyDesc") = k.ToString
            ' Passing the row items ByRef makes Visual Basic copy the values SplitKeys sets back
            ' into the Alt, Ctrl, Shift and Win columns.
            SplitKeys(CInt(oRowTemp.Item("Mod")), oRow.Item("Alt"), oRow.Item("Ctrl"), oRow.Item("Shift"), oRow.Item("Win"))
            oHotkeyGrid.Rows.Add(oRow)
        Next

    End Sub

    Private Sub AddBindings()
        oVoiceName = ContinuumLogReader.Modules.Module1.oVoiceName.Copy
        txbLogFile.DataBindings.Add("Text", oSetting, "LogFile")
        nudNameLength.DataBindings.Add("Value", oSetting, "NameLength")

        chkLogReaderMode.DataBindings.Add("Checked", oSetting, "LogReaderMode")

        chkListenPrivMsg.DataBindings.Add("Checked", oSetting, "ListenPrivMsg")
        chkListenTeam.DataBindings.Add("Checked", oSetting, "ListenTeam")
        chkListenPub.DataBindings.Add("Checked", oSetting, "ListenPub")
        chkListenFreq.DataBindings.Add("Checked", oSetting, "ListenFreq")
        txbListenPMName.DataBindings.Add("Text", oSetting, "ListenPMName")
        chkListenC1.DataBindings.Add("Checked", oSetting, "ListenC1")
        chkListenC2.DataBindings.Add("Checked", oSetting, "ListenC2")
        chkListenC3.DataBindings.Add("Checked", oSetting, "ListenC3")
        chkListenC4.DataBindings.Add("Checked", oSetting, "ListenC4")
        chkListenC5.DataBindings.Add("Checked", oSetting, "ListenC5")
        chkListenC6.DataBindings.Add("Checked", oSetting, "ListenC6")
        chkListenC7.DataBindings.Add("Checked", oSetting, "ListenC7")
        chkListenC8.DataBindings.Add("Checked", oSetting, "ListenC8")
        chkListenC9.DataBindings.Add("Checked", oSetting, "ListenC9")

        chkListenPlayerMarked.DataBindings.Add("Checked", oSetting, "ListenPlayerMarked")
        txbListenMagicWord.DataBindings.Add("Text", oSetting, "ListenMagicWord")

        ' An empty voice name defaults to the first listed voice, so the combo starts on a real
        ' entry; this reads row 0 and so needs at least one voice row.
        If oSetting.Rows(0).Item("VoiceName") = String.Empty Then
            oSetting.Rows(0).Item("VoiceName") = oVoiceName.Rows(0).Item("Name")
        End If

        cmbVoiceName.DataSource = oVoiceName
        cmbVoiceName.DisplayMember = "Name"
        cmbVoiceName.ValueMember = "Name"
        cmbVoiceName.DataBindings.Add("SelectedValue", oSetting, "VoiceName")
        nudVoiceVolume.DataBindings.Add("Value", oSetting, "VoiceVolume")
        nudVoiceRate.DataBindings.Add("Value", oSetting, "VoiceRate")
        nudVoicePitch.DataBindings.Add("Value", oSetting, "VoicePitch")
        nudVoiceSkipToEnd.DataBindings.Add("Value", oSetting, "VoiceSkipToEnd")

        ' The selected Action text is what btnAdd_Click stores in each new hotkey row.
        cmbAction.DataSource = oActionList
        cmbAction.DisplayMember = "Action"
        cmbAction.ValueMember = "Action"
    End Sub

    Private Sub btnLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogFile.Click
        Dim odialog As New OpenFileDialog
        If odialog.ShowDialog() = DialogResult.OK Then
            txbLogFile.Text = odialog.FileName
            ' The box never had focus, so its binding is written here rather than on validation.
            txbLogFile.DataBindings("Text").WriteValue()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Pushes any pending control edit into the oSetting row before that row is copied below.
        BindingContext(oSetting).EndCurrentEdit()

        'Update Hotkey
        oData.Tables("Hotkey").Rows.Clear()
        Dim oRow As DataRow
        Dim oRowTemp As DataRow

        ' The shared Hotkey table was cleared just above and is refilled from the grid, keeping
        ' only Action, Mod and Key.
        For Each oRowTemp In oHotkeyGrid.Rows
            oRow = oData.Tables("Hotkey").NewRow
            oRow("Action") = oRowTemp.Item("Action")
            oRow("Mod") = oRowTemp.Item("Mod")
            oRow("Key") = oRowTemp.Item("Key")
            oData.Tables("Hotkey").Rows.Add(oRow)
        Next

        ' ItemArray copies every column value into the existing row at once; the column order
        ' matches because oSetting is a Copy of this table.
        oData.Tables("Setting").Rows(0).ItemArray = oSetting.Rows(0).ItemArray
        SaveDataToXML()
        ' Runs after the Hotkey table has been refilled, so it sees the edited list.
        AddHotkey()
        Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything back, so all edits in the copies are lost.
        Dispose()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim oRow As DataRow
        ' Find searches by the table's primary key, so this expects that key to match the Name
        ' value the combo uses as ValueMember.
        oRow = oVoiceName.Rows.Find(cmbVoiceName.SelectedValue)
        Dim iId As Integer

        iId = oRow.Item("Id")
        ' The row's Id is used as an index into the full voice list, since empty filters return
        ' every voice.
        oVoice.Voice = oVoice.GetVoices(String.Empty, String.Empty).Item(iId)
        ' With no output stream set, SAPI speaks to the default audio output.
        oVoice.AudioOutputStream = Nothing
        oVoice.Volume = Convert.ToInt32(nudVoiceVolume.Value)
        oVoice.Rate = Convert.ToInt32(nudVoiceRate.Value)
        ' The pitch goes in a SAPI XML tag, for example pitch 5 and text "hi" give <pitch
        ' absmiddle="5">hi</pitch>.
        Dim sText As String = "<pitch absmiddle=""" & nudVoicePitch.Value & """>" & _
        txbTest.Text & "</pitch>"
        Try
            ' Async lets Speak return at once so the form stays responsive, and IsXML makes SAPI
            ' parse the pitch tag rather than read it aloud.
            oVoice.Speak(sText, SpeechVoiceSpeakFlags.SVSFlagsAsync + SpeechVoiceSpeakFlags.SVSFIsXML)
        Catch oException As Exception
            MessageBox.Show(oException.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkListenPrivMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkListenPrivMsg.CheckedChanged
        If chkListenPrivMsg.Checked Then
            txbListenPMName.Enabled = True
        Else
            txbListenPMName.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Packs the modifiers as bit weights Alt 1, Ctrl 2, Shift 4 and Win 8, so Ctrl+Shift gives
    ''' 2+4=6.
    ''' </summary>
    Private Function SumKeys(ByVal lAlt As Boolean, ByVal lCtrl As Boolean, ByVal lShift As Boolean, ByVal lWin As Boolean) As Integer
        Dim nKeySum As Integer = 0
        If lAlt Then
            nKeySum = nKeySum + 1
        End If
        If lCtrl Then
            nKeySum = nKeySum + 2
        End If
        If lShift Then
            nKeySum = nKeySum + 4
        End If
        If lWin Then
            nKeySum = nKeySum + 8
        End If
        Return nKeySum
    End Function

    ''' <summary>
    ''' Reverses SumKeys case by case; 6 sets Ctrl and Shift, while 0 or any value outside 1 to 15
    ''' leaves all four False.
    ''' </summary>
    Private Sub SplitKeys(ByVal nKeySum As Integer, ByRef lAlt As Boolean, ByRef lCtrl As Boolean, ByRef lShift As Boolean, ByRef lWin As Boolean)
        lAlt = False
        lCtrl = False
        lShift = False
        lWin = False
        Select Case nKeySum
            Case 1
                lAlt = True
            Case 2
                lCtrl = True
            Case 3
                lAlt = True
                lCtrl = True
            Case 4
                lShift = True
            Case 5
                lAlt = True
                lShift = True
            Case 6
                lCtrl = True
                lShift = True
            Case 7
                lAlt = True
                lCtrl = True
                lShift = True
            Case 8
                lWin = True
            Case 9
                lAlt = True
                lWin = True
            Case 10
                lCtrl = True
                lWin = True
            Case 11
                lAlt = True
                lCtrl = True
                lWin = True
            Case 12
                lShift = True
                lWin = True
            Case 13
                lAlt = True
                lShift = True
                lWin = True
            Case 14
                lCtrl = True
                lShift = True
                lWin = True
            Case 15
                lAlt = True
                lCtrl = True
                lShift = True
                lWin = True
        End Select
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim oRow As DataRow
        oRow = oHotkeyGrid.NewRow
        oRow.Item("Action") = cmbAction.SelectedValue
        ' The modifier number comes from the four check boxes, using the same weights SplitKeys
        ' decodes.
        oRow.Item("Mod") = SumKeys(chkAlt.Checked, chkCtrl.Checked, chkShift.Checked, chkWin.Checked)
        ' The Tag holds the Keys code set in txbKey_KeyDown; before any key press it is empty, taken as 0.
        oRow.Item("Key") = CInt(txbKey.Tag)
        Dim k As Keys
        k = CInt(oRow.Item("Key"))
        oRow.Item("KeyDesc") = k.ToString

        ' Fills the display check columns from the Mod just computed, through the same ByRef
        ' write-back used in Load.
        SplitKeys(CInt(oRow.Item("Mod")), oRow.Item("Alt"), oRow.Item("Ctrl"), oRow.Item("Shift"), oRow.Item("Win"))
        oHotkeyGrid.Rows.Add(oRow)

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' With no current row there is nothing to delete, so the click does nothing.
        If grdHotkey.CurrentRow IsNot Nothing Then
            ' Deleting the bound row removes it from oHotkeyGrid, which Save reads, and so from the grid.
            CType(grdHotkey.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub txbKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txbKey.KeyDown
        ' A modifier key pressed alone (Shift, Ctrl, Alt, which is Keys.Menu, or either Win key)
        ' is not taken as the main key, so the box clears and Tag becomes 0.
        If e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.ControlKey And e.KeyCode <> Keys.Menu And e.KeyCode <> Keys.LWin And e.KeyCode <> Keys.RWin Then
            txbKey.Text = e.KeyCode.ToString
            txbKey.Tag = e.KeyCode
        Else
            txbKey.Text = ""
            txbKey.Tag = 0
        End If
    End Sub

    Private Sub txbKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txbKey.KeyPress
        ' Marking every character handled stops typed text from appearing, so the box shows only
        ' the key name set in KeyDown.
        e.Handled = True
    End Sub
End Class
