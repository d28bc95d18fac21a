Imports ContinuumLogReader.Modules.Module1

Public Class ReadingTests
    Inherits ProgramTest

    <Fact>
    Public Sub ReadsANewLineWithThePhoneticNameAndTheDictionary()
        Dim cSpoken As String = ReadAloud(Say("T", "SamplePilot", "hello u"))
        Assert.Contains(">Sample Pilot, hello you</pitch>", cSpoken)
    End Sub
End Class
