Imports ContinuumLogReader.Modules.Module1

Public Class ReadingTests
    Inherits ProgramTest

    ''' <summary>
    ''' Private, team, chat, frequency and public lines follow, including two other private formats,
    ''' and then four lines with no message text.
    ''' </summary>
    Private ReadOnly aEveryKind() As String = { _
        Say("P", "SamplePilot", "private one"), _
        "P (SamplePilot)>private two", _
        "P :Someone:private three", _
        Say("T", "SamplePilot", "team four"), _
        "C 1:SamplePilot> chat five", _
        "C 3:SamplePilot> chat six", _
        Say("E", "SamplePilot", "freq seven"), _
        Say(" ", "SamplePilot", "public eight"), _
        "P Sam", "T Sam", "E Sam", Say(" ", "SamplePilot", "").TrimEnd}

    <Fact>
    Public Sub ReadsANewLineWithThePhoneticNameAndTheDictionary()
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "hello u"))
        ' SamplePilot is spoken by its phonetic, Sample Pilot, and u by its dictionary
        ' replacement, you. The closing </pitch> shows that the text goes to the voice wrapped in
        ' pitch markup.
        Assert.Contains(">Sample Pilot, hello you</pitch>", cSpoken)
    End Sub

    <Fact>
    Public Sub ReadsEachLineKindOnlyWhereItsListenSettingIsOn()
        ' Team, private messages and chat 1 are on by default and chat 3 is off, as chat six
        ' shows. Public and frequency are turned on here.
        Setting("ListenPub") = True
        Setting("ListenFreq") = True
        Setting("ListenPMName") = "SamplePilot"
        Dim cSpoken As String = ReadAloud(aEveryKind)
        For Each cText As String In New String() {"private one", "private two", "private three", "team four", "chat five", "freq seven", "public eight"}
            Assert.Contains(">Sample Pilot, " & cText & "</pitch>", cSpoken)
        Next
        Assert.DoesNotContain("chat six", cSpoken)

        ' Everything but chat 3 is turned off next, so of the whole list only chat six may be
        ' spoken.
        For Each cName As String In New String() {"ListenPrivMsg", "ListenTeam", "ListenPub", "ListenFreq", "ListenC1"}
            Setting(cName) = False
        Next
        Setting("ListenC3") = True
        cSpoken = ReadAloud(aEveryKind)
        Assert.Contains(">Sample Pilot, chat six</pitch>", cSpoken)
        ' Splitting on the closing tag gives one piece more than there are spoken lines: one line
        ' gives two pieces.
        Assert.Equal(1, cSpoken.Split(New String() {"</pitch>"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub MarkedPlayerListenAndMuteFilterThePlayers()
        ' The last two columns are listen and mute. Quiet is not marked to listen, and Muted is
        ' marked but muted.
        oData.Tables("Player").Rows.Add("Quiet", "Quiet One", False, False)
        oData.Tables("Player").Rows.Add("Muted", "Muted One", True, True)
        Dim aLines() As String = {Say("T", "Stranger", "one"), Say("T", "Quiet", "two"), Say("T", "Muted", "three"), Say("T", "SamplePilot", "four")}

        ' Stranger is in no player list. With only marked players read, Stranger and Quiet are
        ' left out, and Muted is left out in both runs.
        Dim cSpoken As String = ReadAloud(aLines)
        Assert.Contains(">Sample Pilot, four<", cSpoken)
        Assert.DoesNotContain("one<", cSpoken)
        Assert.DoesNotContain("two<", cSpoken)
        Assert.DoesNotContain("three<", cSpoken)

        ' With ListenPlayerMarked off, an unlisted player is read by the log name and Quiet by its
        ' phonetic.
        Setting("ListenPlayerMarked") = False
        cSpoken = ReadAloud(aLines)
        Assert.Contains(">Stranger, one<", cSpoken)
        Assert.Contains(">Quiet One, two<", cSpoken)
        Assert.DoesNotContain("three<", cSpoken)
    End Sub

    <Fact>
    Public Sub TheMagicWordLetsALineThroughWithoutTheWord()
        ' With a magic word set, only the line carrying it is read, and the word itself is not
        ' spoken.
        Setting("ListenMagicWord") = "!!"
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "first line"), Say("T", "SamplePilot", "!!second line"))
        Assert.DoesNotContain("first line", cSpoken)
        Assert.Contains(">Sample Pilot, second line<", cSpoken)
    End Sub

    <Fact>
    Public Sub TheDictionaryKeepsPunctuationAndFoldsRepeatedLetters()
        ' "LOL, u r soooo gggg!" should become "laughing out loud, you are soo good game!":
        ' upper-case words are matched, the comma and ! are kept, soooo is cut to soo, and gggg is
        ' read as good game.
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "LOL, u r soooo gggg!"))
        Assert.Contains(">Sample Pilot, laughing out loud, you are soo good game!<", cSpoken)
    End Sub

    <Fact>
    Public Sub UnreadLinesOverSkipToEndAreSkipped()
        ' With skip-to-end at 5, this line is not read: the voice says Skip instead and the line's
        ' row is marked Skip.
        Setting("VoiceSkipToEnd") = 5
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "one two three four five six"))
        Assert.Contains(">Skip<", cSpoken)
        Assert.DoesNotContain("six", cSpoken)
        Assert.Equal("Skip", oSpeechTable.Rows(0)("Status"))
    End Sub

    <Fact>
    Public Sub LogReaderModeReadsFromTheBeginningWithoutSkipping()
        ' This line is in the log before reading starts, so with LogReaderMode off it is not read
        ' and the limit of 5 never touches it.
        File.WriteAllText(LogFile, Say("T", "SamplePilot", "one two three four five six") & vbCrLf)
        Setting("VoiceSkipToEnd") = 5
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "seven"))
        Assert.DoesNotContain("six", cSpoken)
        Assert.Contains(">Sample Pilot, seven<", cSpoken)

        Setting("LogReaderMode") = True
        ' No new lines are added. With LogReaderMode on, the reader starts at the top of the file,
        ' reads both old lines in full and skips neither despite the limit.
        cSpoken = ReadAloud()
        Assert.Contains(">Sample Pilot, one two three four five six<", cSpoken)
        Assert.Contains(">Sample Pilot, seven<", cSpoken)
        Assert.DoesNotContain("Skip", cSpoken)
    End Sub

    <Fact>
    Public Sub RefusesToReadWithAMessage()
        Setting("LogFile") = LogFile
        StartReading()
        ' A new data set has NameLength 0, which is the first thing refused. Each refusal shows a
        ' message box and leaves no reader running.
        Assert.Equal("Name length cannot egual to zero.", CloseMessageBox())
        Assert.True(WaitFor(Function() Not RunningThread))

        Setting("NameLength") = 12
        Setting("LogFile") = String.Empty
        ' An empty log file name is refused next, and then a path with no file behind it.
        StartReading()
        Assert.Equal("You must select a log file.", CloseMessageBox())
        Assert.True(WaitFor(Function() Not RunningThread))

        Setting("LogFile") = LogFile & ".missing"
        StartReading()
        Assert.Equal("Log file not found.", CloseMessageBox())
        Assert.True(WaitFor(Function() Not RunningThread))
    End Sub
End Class
