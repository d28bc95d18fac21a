Imports System.Reflection
Imports ContinuumLogReader.Forms
Imports ContinuumLogReader.Modules.Module1

Public Class HotkeyTests
    Inherits ProgramTest

    ''' <summary>
    ''' OnKeyDown is protected, so reflection calls it to run the key box's KeyDown handling as a
    ''' pressed key would, with no focus or real input.
    ''' </summary>
    Private Shared Sub PressKey(ByVal oBox As Control, ByVal nKey As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oBox, New Object() {New KeyEventArgs(nKey)})
    End Sub

    Private Sub SaveHotkeysAndRestart(ByVal ParamArray aActions() As String)
        For Each cAction As String In aActions
            ' 13 is 1 + 4 + 8: the Alt, Shift and Win bits of the Windows hotkey modifiers, with
            ' Ctrl (2) clear, as the saved row checked in the next test shows. F5 is the key.
            oData.Tables("Hotkey").Rows.Add(cAction, 13, Keys.F5)
        Next
        SaveDataToXML()
        ' Closing FormMain and starting a new one sends the saved hotkeys through the AddHotkey
        ' call in its load handler.
        Main.Close()
        Start()
    End Sub

    <Fact>
    Public Sub SettingsAddsAndDeletesHotkeysSaveRegistersThemAndAPressRunsTheAction()
        OpenFromMenu(Of FormSetting)(Main.mnuOptionsSettings, _
            Sub(oForm)
                oForm.tabcSetting.SelectedTab = oForm.tabHotkey
                ' Add before any key press takes no key.
                oForm.btnAdd.PerformClick()
                Assert.Equal("None", oForm.grdHotkey.Rows(0).Cells("KeyDesc").Value)
                oForm.grdHotkey.CurrentCell = oForm.grdHotkey.Rows(0).Cells(0)
                ' The keyless row is deleted, so only the two real hotkeys follow.
                oForm.btnDel.PerformClick()
                oForm.cmbAction.SelectedValue = "Exit"
                oForm.chkAlt.Checked = True
                PressKey(oForm.txbKey, Keys.F6)
                oForm.btnAdd.PerformClick()
                oForm.cmbAction.SelectedValue = "Listen To : Public"
                oForm.chkAlt.Checked = False
                oForm.chkCtrl.Checked = True
                PressKey(oForm.txbKey, Keys.F5)
                oForm.btnAdd.PerformClick()
                ' Row 0 is the Alt+F6 Exit hotkey. Deleting it leaves the Ctrl+F5 Listen To :
                ' Public hotkey, which is saved with modifier 2 and pressed below as index 0.
                oForm.grdHotkey.CurrentCell = oForm.grdHotkey.Rows(0).Cells(0)
                oForm.btnDel.PerformClick()
                oForm.btnSave.PerformClick()
            End Sub)
        Dim oHotkey As DataTable = Saved().Tables("Hotkey")
        Assert.Equal(1, oHotkey.Rows.Count)
        Assert.Equal(New Object() {"Listen To : Public", 2, CInt(Keys.F5)}, oHotkey.Rows(0).ItemArray)

        PressHotkey(0)
        ' The toggle is written to Data.xml at once, with no dialog save.
        Assert.True(Saved().Tables("Setting").Rows(0)("ListenPub"))
        Assert.Contains(">Listen to Public, on<", Spoken.ToString)
    End Sub

    <Fact>
    Public Sub SavedHotkeysShowTheirModifiersAndKey()
        SaveHotkeysAndRestart("Action : Stop")
        OpenFromMenu(Of FormSetting)(Main.mnuOptionsSettings, _
            Sub(oForm)
                Dim oRow As DataGridViewRow = oForm.grdHotkey.Rows(0)
                Assert.Equal(New Object() {"Action : Stop", False, True, True, True, "F5"}, _
                             New Object() {oRow.Cells("Action").Value, oRow.Cells("Ctrl").Value, oRow.Cells("Shift").Value, _
                                           oRow.Cells("Alt").Value, oRow.Cells("Win").Value, oRow.Cells("KeyDesc").Value})
                oForm.btnCancel.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SkipStopStartAndExitHotkeysRunTheirActions()
        Setting("NameLength") = 12
        Setting("LogFile") = LogFile
        SaveHotkeysAndRestart("Action : Skip", "Action : Stop", "Action : Start", "Exit")
        ' An empty Status leaves this line unspoken, so there is something for Skip to act on.
        oSpeechTable.Rows.Add(0, "Team", "SamplePilot", "", "Sample Pilot, never heard", 4)

        PressHotkey(0)
        Assert.True(RunningThread)
        ' Skip marks the pending line Skip, and its text is never spoken, as the last assert
        ' checks.
        Assert.Equal("Skip", oSpeechTable.Rows(0)("Status"))
        Assert.Contains(">Skip<", Spoken.ToString)

        PressHotkey(1)
        Assert.False(RunningThread)
        Assert.Contains(">Stop<", Spoken.ToString)

        PressHotkey(2)
        Assert.True(RunningThread)
        Assert.Contains(">Start<", Spoken.ToString)
        ' The reader has opened the log before the test ends and deletes it.
        Pause(500)

        PressHotkey(3)
        Assert.False(RunningThread)
        ' Exit stops the reader, hides the main form and says Exiting.
        Assert.False(Main.Visible)
        Assert.Contains(">Exiting<", Spoken.ToString)
        Assert.DoesNotContain("never heard", Spoken.ToString)
    End Sub
End Class
