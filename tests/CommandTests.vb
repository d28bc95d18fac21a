Imports ContinuumLogReader.Modules.Module1

Public Class CommandTests
    Inherits ProgramTest

    ''' <summary>
    ''' Each command goes out as a team line from SamplePilot, prefixed with a question mark. Say
    ''' pads the 11-letter name to 12, so "player mute" becomes "T SamplePilot &gt; ?player mute".
    ''' The spoken text of the whole run is returned, confirmations included.
    ''' </summary>
    Private Function Command(ByVal ParamArray aCommands() As String) As String
        Return ReadAloud(Array.ConvertAll(aCommands, Function(c) Say("T", "SamplePilot", "?" & c)))
    End Function

    <Fact>
    Public Sub ATeamCommandChangesTheDataSavesAndConfirms()
        ' The text before the colon is the player, and the rest, spaces included, is the phonetic
        ' name that the confirmation speaks.
        Dim cSpoken As String = Command("player add Foo:Foo Bar")
        Assert.Contains(">Added player, Foo Bar<", cSpoken)
        ' Saved reads Data.xml back, so this checks that the command was written to disk and not
        ' only changed in memory.
        Assert.Equal("Foo Bar", Saved().Tables("Player").Select("Player='Foo'")(0)("Phonetic"))
    End Sub

    <Fact>
    Public Sub PlayerCommandsToggleReplaceAndDelete()
        ' Adding a player who is already listed replaces the phonetic, as the single row below
        ' shows. "player add NoColon" and a bare "player mute" lack their argument and leave the
        ' row as it is.
        Dim cSpoken As String = Command("player mute SamplePilot", "player listen SamplePilot", "player add SamplePilot:Sam", "player add NoColon", "player mute")
        Assert.Contains(">Sample Pilot, muted.<", cSpoken)
        Assert.Contains(">Sample Pilot, not listening.<", cSpoken)
        Assert.Contains(">Replaced player phonetic for, Sam<", cSpoken)
        Dim oPlayers As DataTable = Saved().Tables("Player")
        Assert.Equal(1, oPlayers.Rows.Count)
        ' The last two columns read as listen, then mute: the first mute and listen commands
        ' turned mute on and listen off.
        Assert.Equal(New Object() {"SamplePilot", "Sam", False, True}, oPlayers.Rows(0).ItemArray)

        ' The same toggles turn both back, and the confirmations now speak the player by the new
        ' phonetic, Sam.
        cSpoken = Command("player mute SamplePilot", "player listen SamplePilot", "player del SamplePilot")
        Assert.Contains(">Sam, not muted.<", cSpoken)
        Assert.Contains(">Sam, listening.<", cSpoken)
        Assert.Contains(">Deleted player Sam<", cSpoken)
        Assert.Equal(0, Saved().Tables("Player").Rows.Count)
    End Sub

    <Fact>
    Public Sub ListenCommandsToggleTheirSetting()
        ' Each listen command flips its setting, so the confirmations reveal the defaults: public
        ' and chat9 were off, and team and checked were on. An unknown name such as nothing gets
        ' no reply.
        Dim cSpoken As String = Command("listen public", "listen team", "listen chat9", "listen checked", "listen nothing")
        Assert.Contains(">Listen to public, on<", cSpoken)
        Assert.Contains(">Listen to team, off<", cSpoken)
        Assert.Contains(">Listen to chat9, on<", cSpoken)
        Assert.Contains(">Listen to checked, off<", cSpoken)
        Assert.DoesNotContain("nothing", cSpoken)
        Dim oSetting As DataRow = Saved().Tables("Setting").Rows(0)
        ' checked is the ListenPlayerMarked setting, and chat9 is ListenC9.
        Assert.Equal(New Object() {True, False, True, False}, _
                     New Object() {oSetting("ListenPub"), oSetting("ListenTeam"), oSetting("ListenC9"), oSetting("ListenPlayerMarked")})
    End Sub

    <Fact>
    Public Sub DictCommandsAddReplaceAndDelete()
        ' The word comes before the # and its replacement after it. u and lol are already in the
        ' dictionary, so u is replaced and lol deleted, while nohash, which lacks the #, is not
        ' added.
        Dim cSpoken As String = Command("dict add wb#welcome back", "dict add u#you there", "dict del lol", "dict add nohash", "dict del")
        Assert.Contains(">Added word, welcome back<", cSpoken)
        Assert.Contains(">Replaced word by, you there<", cSpoken)
        Assert.Contains(">Deleted word, laughing out loud<", cSpoken)
        Dim oDictionary As DataTable = Saved().Tables("Dictionary")
        Assert.Equal("welcome back", oDictionary.Select("Word='wb'")(0)("Replacement"))
        Assert.Equal("you there", oDictionary.Select("Word='u'")(0)("Replacement"))
        Assert.Empty(oDictionary.Select("Word='lol' or Word='nohash'"))
    End Sub

    <Fact>
    Public Sub SpeechCommandsTakeOnlyNumbersInRange()
        ' Each setting gets one accepted value and one just past a limit: volume 80 and 101, rate
        ' -10 and 11, pitch 24 and -25. A word such as loud is no number and is refused too.
        Dim cSpoken As String = Command("speech volume 80", "speech rate -10", "speech pitch 24", _
                                        "speech volume 101", "speech rate 11", "speech pitch -25", "speech volume loud")
        Assert.Contains(">Voice volume, 80<", cSpoken)
        Assert.Contains(">Voice rate, -10<", cSpoken)
        Assert.Contains(">Voice pitch, 24<", cSpoken)
        Dim oSetting As DataRow = Saved().Tables("Setting").Rows(0)
        ' The values are saved as Short, hence 80S, and the refused commands left the accepted
        ' values in place.
        Assert.Equal(New Object() {80S, -10S, 24S}, New Object() {oSetting("VoiceVolume"), oSetting("VoiceRate"), oSetting("VoicePitch")})
        Assert.DoesNotContain("101", cSpoken)
        Assert.DoesNotContain("11<", cSpoken)
        Assert.DoesNotContain("-25", cSpoken)
    End Sub
End Class
