Imports System.Threading.Tasks
Imports ContinuumLogReader.Forms
Imports ContinuumLogReader.Modules.Module1

Public Class DialogTests
    Inherits ProgramTest

    <Fact>
    Public Sub SettingsShowsTheSettingsAndSaveWritesThem()
        ' Setting is the live row of oData, so the dialog must show this value when it opens.
        Setting("NameLength") = 7
        OpenFromMenu(Of FormSetting)(Main.mnuOptionsSettings, _
            Sub(oForm)
                ' NumericUpDown.Value is a Decimal, hence 7D.
                Assert.Equal(7D, oForm.nudNameLength.Value)
                oForm.txbLogFile.Text = LogFile
                oForm.nudNameLength.Value = 12
                oForm.chkLogReaderMode.Checked = True
                ' Each tab is validated, as focus leaving its controls would.
                oForm.ValidateChildren()
                oForm.tabcSetting.SelectedTab = oForm.tabpListenTo
                oForm.chkListenPub.Checked = True
                oForm.chkListenC9.Checked = True
                oForm.txbListenMagicWord.Text = "!!"
                oForm.ValidateChildren()
                oForm.tabcSetting.SelectedTab = oForm.tabpSpeech
                ' The voice list uses, as each item's value, the description that the speech
                ' library gives for that voice.
                oForm.cmbVoiceName.SelectedValue = "Stand-in Voice 2"
                oForm.nudVoiceVolume.Value = 30
                oForm.nudVoiceSkipToEnd.Value = 20
                oForm.ValidateChildren()
                ' The menu click in OpenFromMenu stays inside ShowDialog until the dialog closes,
                ' so each check must end with Save or Cancel.
                oForm.btnSave.PerformClick()
            End Sub)
        ' The owner is enabled again once the modal dialog has closed.
        Assert.True(Main.Enabled)
        Dim oSetting As DataRow = Saved().Tables("Setting").Rows(0)
        ' Saved reads the file into a clone of oData's schema, so each value keeps its column
        ' type: NameLength comes back as the string "12", and volume and skip-to-end come back as
        ' Short.
        Assert.Equal(New Object() {LogFile, "12", True, True, True, "!!", "Stand-in Voice 2", 30S, 20S}, _
                     New Object() {oSetting("LogFile"), oSetting("NameLength"), oSetting("LogReaderMode"), oSetting("ListenPub"), _
                                   oSetting("ListenC9"), oSetting("ListenMagicWord"), oSetting("VoiceName"), oSetting("VoiceVolume"), oSetting("VoiceSkipToEnd")})
    End Sub

    <Fact>
    Public Sub SettingsTestSpeaksTheTestTextWithTheChosenVoice()
        OpenFromMenu(Of FormSetting)(Main.mnuOptionsSettings, _
            Sub(oForm)
                oForm.tabcSetting.SelectedTab = oForm.tabpSpeech
                oForm.cmbVoiceName.SelectedValue = "Stand-in Voice 2"
                oForm.nudVoiceVolume.Value = 30
                oForm.nudVoiceRate.Value = 3
                oForm.nudVoicePitch.Value = 5
                oForm.txbTest.Text = "testing one"
                oForm.btnTest.PerformClick()
                oForm.btnCancel.PerformClick()
            End Sub)
        ' Test speaks through the chosen voice with the chosen volume and rate. The pitch is sent
        ' as markup around the text, and Spoken holds what the voice wrote.
        Assert.Contains("Stand-in Voice 2, volume 30, rate 3: <pitch absmiddle=""5"">testing one</pitch>", Spoken.ToString)
    End Sub

    <Fact>
    Public Sub CancelLeavesSettingsPlayersAndDictionaryAsTheyWere()
        ' The file is read before any dialog opens, so the last assert proves that none of the
        ' three Cancels wrote to it.
        Dim cBefore As String = File.ReadAllText(DataFile)
        OpenFromMenu(Of FormSetting)(Main.mnuOptionsSettings, _
            Sub(oForm)
                oForm.nudNameLength.Value = 12
                oForm.chkListenPrivMsg.Checked = False
                ' Clearing private messages disables the private-message name box at once, before
                ' any save.
                Assert.False(oForm.txbListenPMName.Enabled)
                oForm.btnCancel.PerformClick()
            End Sub)
        OpenFromMenu(Of FormPlayer)(Main.mnuOptionsPlayerList, _
            Sub(oForm)
                oForm.grdPlayer.Rows(0).Cells("Phonetic").Value = "Sam"
                oForm.btnCancel.PerformClick()
            End Sub)
        OpenFromMenu(Of FormDictionary)(Main.mnuOptionsDictionary, _
            Sub(oForm)
                oForm.grdDictionary.Rows(0).Cells("Replacement").Value = "changed"
                oForm.btnCancel.PerformClick()
            End Sub)
        ' The in-memory values are checked as well as the file, so Cancel must also drop the edits
        ' from oData. "0" and True are the values the test started from.
        Assert.Equal("0", Setting("NameLength"))
        Assert.True(Setting("ListenPrivMsg"))
        Assert.Equal("Sample Pilot", oData.Tables("Player").Rows(0)("Phonetic"))
        Assert.Empty(oData.Tables("Dictionary").Select("Replacement='changed'"))
        Assert.Equal(cBefore, File.ReadAllText(DataFile))
    End Sub

    <Fact>
    Public Sub PlayerListShowsThePlayersAndSaveWritesTheEdits()
        OpenFromMenu(Of FormPlayer)(Main.mnuOptionsPlayerList, _
            Sub(oForm)
                ' A new data set lists one player, SamplePilot, in the first row.
                Assert.Equal("SamplePilot", oForm.grdPlayer.Rows(0).Cells("Player").Value)
                oForm.grdPlayer.Rows(0).Cells("Phonetic").Value = "Sam"
                oForm.grdPlayer.Rows(0).Cells("Mute").Value = True
                oForm.btnSave.PerformClick()
            End Sub)
        ' The columns are player, phonetic, listen and mute, so the edit changed the phonetic and
        ' the mute value.
        Assert.Equal(New Object() {"SamplePilot", "Sam", True, True}, Saved().Tables("Player").Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub DictionaryShowsTheWordsAndSaveWritesTheEdits()
        OpenFromMenu(Of FormDictionary)(Main.mnuOptionsDictionary, _
            Sub(oForm)
                ' The row is found by its word, not by its position in the grid.
                Dim oRow As DataGridViewRow = oForm.grdDictionary.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Word").Value = "lol")
                Assert.Equal("laughing out loud", oRow.Cells("Replacement").Value)
                oRow.Cells("Replacement").Value = "ha ha"
                oForm.btnSave.PerformClick()
            End Sub)
        Assert.Equal("ha ha", Saved().Tables("Dictionary").Select("Word='lol'")(0)("Replacement"))
    End Sub

    ''' <summary>Types the text into the cell and commits it, as a user would.</summary>
    Private Shared Sub TypeInto(ByVal oCell As DataGridViewCell, ByVal cText As String)
        ' Unlike setting Cell.Value, as the other tests do, this goes through the grid's editing
        ' control. BeginEdit(True) selects the cell's text, NotifyCurrentCellDirty marks it
        ' changed and EndEdit commits it, so the grid's validation runs as it would for typing.
        oCell.DataGridView.CurrentCell = oCell
        oCell.DataGridView.BeginEdit(True)
        oCell.DataGridView.EditingControl.Text = cText
        oCell.DataGridView.NotifyCurrentCellDirty(True)
        oCell.DataGridView.EndEdit()
    End Sub

    <Fact>
    Public Sub ADuplicatePlayerOrWordIsRefusedWithAMessage()
        ' A second player makes a duplicate possible in the player grid.
        oData.Tables("Player").Rows.Add("Other", "Other One", True, False)
        Dim cPlayerMessage As String = Nothing
        Dim cWordMessage As String = Nothing
        OpenFromMenu(Of FormPlayer)(Main.mnuOptionsPlayerList, _
            Sub(oForm)
                ' The message box is modal on this thread, so TypeInto does not return until the
                ' box is closed. The closer therefore starts first, on a pool thread, and Result
                ' then only collects its text.
                Dim oCloser As Task(Of String) = Task.Run(AddressOf CloseMessageBox)
                TypeInto(oForm.grdPlayer.Rows(0).Cells("Player"), "SamplePilot")
                cPlayerMessage = oCloser.Result
                oForm.btnSave.PerformClick()
            End Sub)
        OpenFromMenu(Of FormDictionary)(Main.mnuOptionsDictionary, _
            Sub(oForm)
                Dim oCloser As Task(Of String) = Task.Run(AddressOf CloseMessageBox)
                TypeInto(oForm.grdDictionary.Rows(0).Cells("Word"), "brb")
                cWordMessage = oCloser.Result
                oForm.btnSave.PerformClick()
            End Sub)
        ' After the refusals, Save writes both players and a single afk word, so the refused edits
        ' were not kept.
        Assert.Equal("The player 'Other' is already in the list.", cPlayerMessage)
        Assert.Equal("The word 'afk' is already in the list.", cWordMessage)
        Assert.Equal(2, Saved().Tables("Player").Select("Player in ('Other', 'SamplePilot')").Length)
        Assert.Equal(1, Saved().Tables("Dictionary").Select("Word='afk'").Length)
    End Sub

    <Fact>
    Public Sub StatusStartsAndStopsReadingAndListsTheSpokenLinesNewestFirst()
        Setting("NameLength") = 12
        Setting("LogFile") = LogFile
        Main.mnuActionsShowStatus.PerformClick()
        ' Show is modeless, so the click returns and the form is found among the open forms.
        Dim oForm As FormStatus = Application.OpenForms.OfType(Of FormStatus).Single
        oForm.btnStart.PerformClick()
        Assert.True(RunningThread)
        ' Lines already in the log when reading starts are not read unless LogReaderMode is on, as
        ' ReadingTests shows, so the reader gets time to start before the two lines are appended.
        Pause(600)
        File.AppendAllText(LogFile, Say("T", "SamplePilot", "first") & vbCrLf & Say("T", "SamplePilot", "second") & vbCrLf)
        ' WaitFor pumps messages, which lets the status form update its grid on this thread.
        Assert.True(WaitFor(Function() oForm.grdStatus.Rows.Count = 2))
        ' The newest line is on top, and it shows the spoken text with the phonetic name first.
        Assert.Equal("Sample Pilot, second", oForm.grdStatus.Rows(0).Cells("Text").Value)

        ' A row other than the top one is made current before Stop, and the test expects the
        ' move-to-top box to be unchecked afterwards.
        oForm.grdStatus.CurrentCell = oForm.grdStatus.Rows(1).Cells(0)
        oForm.btnStop.PerformClick()
        Assert.False(RunningThread)
        Assert.False(oForm.chkMoveCurTop.Checked)
    End Sub

    <Fact>
    Public Sub StatusListsEachLineOnceWhenAnEarlierOneIsNotSpokenYet()
        ' These rows go straight into the speech table. An empty Status marks a line not yet
        ' spoken, so the middle line waits while the lines on either side are read.
        oSpeechTable.Rows.Add(0, "Team", "SamplePilot", "Read", "one", 1)
        oSpeechTable.Rows.Add(1, "Team", "SamplePilot", "", "two", 1)
        oSpeechTable.Rows.Add(2, "Team", "SamplePilot", "Read", "three", 1)
        Main.mnuActionsShowStatus.PerformClick()
        Dim oForm As FormStatus = Application.OpenForms.OfType(Of FormStatus).Single
        ' The pauses let the status form update first with the middle line pending and then after
        ' it is marked Read. The expected list still holds each text only once, newest first.
        Pause(1500)
        oSpeechTable.Rows(1)("Status") = "Read"
        Pause(1500)
        Dim aShown() As Object = oForm.grdStatus.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Text").Value).ToArray
        oForm.Close()
        Assert.Equal(New Object() {"three", "two", "one"}, aShown)
    End Sub
End Class
