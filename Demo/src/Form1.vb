' On load, the form asks the first button for its installed voices. If none come back, it offers
' to open a download page. Otherwise it fills the voice list and selects the first entry, which
' fires the selection handler so the second button speaks with that voice. It then gives the
' buttons sound files from a fixed folder and speech text.
Imports GardeVel.CoolButton

Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Set in Form1_Load and prefixed to each sound file name, so it must end with a backslash.
    ''' </summary>
    Dim AppPath As String

	Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

	End Sub

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim TheVoices As Array

		AppPath = "C:\Program Files\GardeVel Software Inc\Cool .NET Buttons\"

		TheVoices = CoolButton1.GetVoices

		' Nothing here is taken to mean speech is unavailable; the voice list then stays empty and
		' no voice is chosen.
		If TheVoices Is Nothing Then

			If MsgBox("The Microsoft Speech Object Library (SAPI.DLL) is not installed on your machine. If you want talking tooltips then you should install this free software from Microsoft's web site. Do you want to download it now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Download Microsoft Speech Object Library") = MsgBoxResult.Yes Then
                Dim webAddress As String = "http://www.microsoft.com/downloads/details.aspx?FamilyId=5E86EC97-40A7-453F-B0EE-6583171B4530&displaylang=en"
                Process.Start(webAddress)
            End If

		Else

			Dim TheItem As Short
			For TheItem = 0 To TheVoices.Length - 1
				cboVoice.Items.Add(TheVoices.GetValue(TheItem))
			Next
			' Setting the index raises cboVoice_SelectedIndexChanged, which applies voice 0 to
			' CoolButton2.
			cboVoice.SelectedIndex = 0

		End If

		CoolButton1.ClickSoundFile = AppPath & "clique.wav"
		CoolButton1.HoverSoundFile = AppPath & "hover.wav"

		CoolButton2.HoverSpeechText = "Hello!"
		CoolButton2.ClickSpeechText = "Thanks for clicking me!"

        CoolButton10.ClickSoundFile = AppPath & "ouch.wav"
        CoolButton10.HoverSoundFile = AppPath & "face.wav"

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

    ''' <summary>
    ''' Opens the purchase page in the system's default handler for the address.
    ''' </summary>
    Private Sub CoolButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoolButton13.Click
        Dim webAddress As String = "https://store.example/buy?item=1001"
        Process.Start(webAddress)
    End Sub

	Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

	End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

	End Sub

	Private Sub cboVoice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVoice.SelectedIndexChanged
		' The list position serves as the voice number, since items were added in the order
		' GetVoices returned them.
		CoolButton2.Voice = cboVoice.SelectedIndex
	End Sub
End Class
