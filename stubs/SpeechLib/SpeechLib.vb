' Stand-in for SpeechLib, the interop of the Windows speech API, which has no speech engine and no
' sound device here. It offers only the members that the program calls, and writes to standard
' output what the voice would speak.

Public Enum SpeechVoiceSpeakFlags
    SVSFDefault = 0
    SVSFlagsAsync = 1
    SVSFPurgeBeforeSpeak = 2
    SVSFIsXML = 8
End Enum

Public Interface ISpeechObjectToken
    ReadOnly Property Id() As String
    Function GetDescription(Optional ByVal Locale As Integer = 0) As String
End Interface

Public Class SpObjectToken
    Implements ISpeechObjectToken

    Private ReadOnly mId As String
    Private ReadOnly mDescription As String

    Public Sub New(ByVal cId As String, ByVal cDescription As String)
        mId = cId
        mDescription = cDescription
    End Sub

    Public ReadOnly Property Id() As String Implements ISpeechObjectToken.Id
        Get
            Return mId
        End Get
    End Property

    Public Function GetDescription(Optional ByVal Locale As Integer = 0) As String Implements ISpeechObjectToken.GetDescription
        Return mDescription
    End Function
End Class

Public Class SpVoice
    Private Shared ReadOnly oVoices As New List(Of ISpeechObjectToken)(New ISpeechObjectToken() { _
        New SpObjectToken("StandIn\Voice1", "Stand-in Voice 1"), _
        New SpObjectToken("StandIn\Voice2", "Stand-in Voice 2")})

    Public Property Voice() As ISpeechObjectToken = oVoices(0)
    Public Property Volume() As Integer = 100
    Public Property Rate() As Integer = 0
    Public Property AudioOutputStream() As Object

    Public Function GetVoices(Optional ByVal RequiredAttributes As String = "", Optional ByVal OptionalAttributes As String = "") As List(Of ISpeechObjectToken)
        Return New List(Of ISpeechObjectToken)(oVoices)
    End Function

    ''' <summary>
    ''' Of the flags only purge is read: the Windows voice would parse text sent with SVSFIsXML as
    ''' markup and return at once for SVSFlagsAsync, while this stub prints any tags as written.
    ''' </summary>
    Public Function Speak(ByVal Text As String, Optional ByVal Flags As SpeechVoiceSpeakFlags = SpeechVoiceSpeakFlags.SVSFDefault) As Integer
        If (Flags And SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak) <> 0 Then
            Console.WriteLine("[speech] queue purged")
        End If
        If Not String.IsNullOrEmpty(Text) Then
            Console.WriteLine("[speech] " & Voice.GetDescription() & ", volume " & Volume & ", rate " & Rate & ": " & Text)
        End If
        Return 0
    End Function
End Class

Public Class SpVoiceClass
    Inherits SpVoice
End Class
