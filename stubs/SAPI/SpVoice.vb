' Stand-in for the speech engine's automation object (SAPI.SpVoice), which this machine lacks. It
' holds only what CoolButton calls: its voices, each with a description, the voice it is set to,
' and Speak, which writes each text with the description of the voice set to standard output
' instead of speaking it.
<ProgId("SAPI.SpVoice")>
Public Class SpVoice
    Private ReadOnly Voices As New List(Of SpObjectToken) From {New SpObjectToken("Stand-in voice 1"), New SpObjectToken("Stand-in voice 2")}

    Public Property Voice As SpObjectToken = Voices(0)

    Public Function GetVoices() As List(Of SpObjectToken)
        Return Voices
    End Function

    Public Sub Speak(ByVal Text As String, ByVal Flags As Integer)
        Console.WriteLine(Voice.GetDescription() & ": " & Text)
    End Sub
End Class

Public Class SpObjectToken
    Private ReadOnly Description As String

    Public Sub New(ByVal description As String)
        Me.Description = description
    End Sub

    Public Function GetDescription() As String
        Return Description
    End Function
End Class
