Imports GardeVel

Public Class SpeechTests
    ''' <summary>
    ''' Runs act and returns what the speech stand-in wrote meanwhile.
    ''' </summary>
    Private Shared Function Spoken(ByVal act As Action) As String
        ' Console.Out is shared by the whole process. The Finally restores the previous writer
        ' even when act throws; otherwise later output would keep landing in this StringWriter.
        Dim previous As TextWriter = Console.Out
        Dim output As New StringWriter
        Console.SetOut(output)
        Try
            act()
        Finally
            Console.SetOut(previous)
        End Try
        ' Read after restoring, so the text holds only what act wrote.
        Return output.ToString()
    End Function

    <Fact>
    Public Sub HoverAndClickSpeakTheirTextsInTheChosenVoice()
        Using f As New Demo.Form1
            f.Show()
            Dim voices As ComboBox = f.Controls("cboVoice")
            ' The expected lines begin with the second voice's description, so this selection must
            ' have reached the voice before the events are raised.
            voices.SelectedIndex = 1
            Dim talking As CoolButton = f.Controls("CoolButton2")
            Dim said As String = Spoken(Sub()
                                            CoolButtonTests.Raise(talking, "OnMouseEnter", EventArgs.Empty)
                                            CoolButtonTests.Raise(talking, "OnClick", EventArgs.Empty)
                                        End Sub)
            ' Order is checked as well: the hover text comes before the click text, each ended by
            ' the newline WriteLine adds.
            Assert.Equal("Stand-in voice 2: Hello!" & Environment.NewLine & "Stand-in voice 2: Thanks for clicking me!" & Environment.NewLine, said)
        End Using
    End Sub

    <Fact>
    Public Sub ButtonWithoutTextsSpeaksNothing()
        Using f As New Demo.Form1
            f.Show()
            ' CoolButton1 has only sound files, which are not installed here.
            Dim quiet As CoolButton = f.Controls("CoolButton1")
            ' The empty string means nothing was written at all, not even a blank line.
            Assert.Equal("", Spoken(Sub()
                                        CoolButtonTests.Raise(quiet, "OnMouseEnter", EventArgs.Empty)
                                        CoolButtonTests.Raise(quiet, "OnClick", EventArgs.Empty)
                                    End Sub))
        End Using
    End Sub
End Class
