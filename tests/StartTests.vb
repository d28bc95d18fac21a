Imports ContinuumLogReader.Modules.Module1

Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub FirstStartWritesTheDefaultsAndALaterStartLoadsThem()
        ' Saved() gives the data as stored by the first start, which must hold the defaults.
        Dim oSaved As DataSet = Saved()
        Assert.Equal(1, oSaved.Tables("Setting").Rows.Count)
        Assert.Equal("Sample Pilot", oSaved.Tables("Player").Rows(0)("Phonetic"))
        Assert.Contains(oSaved.Tables("Dictionary").Rows.Cast(Of DataRow), Function(r) r("Word") = "lol" AndAlso r("Replacement") = "laughing out loud")

        Main.Close()
        ' Changing the stored name between starts shows that the second start loads the file
        ' rather than writing the defaults again.
        File.WriteAllText(DataFile, File.ReadAllText(DataFile).Replace("Sample Pilot", "Someone Else"))
        Start()
        Assert.Equal("Someone Else", oData.Tables("Player").Rows(0)("Phonetic"))
        ' An equal count shows that loading adds no second copy of the dictionary.
        Assert.Equal(oSaved.Tables("Dictionary").Rows.Count, oData.Tables("Dictionary").Rows.Count)
    End Sub
End Class
