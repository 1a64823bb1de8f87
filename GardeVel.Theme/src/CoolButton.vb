Namespace Global.GardeVel
    ''' <summary>
    ''' A button painted by one of the theme painters, which can play a wave file and speak a text
    ''' when the pointer enters it and when it is clicked.
    ''' </summary>
    Public Class CoolButton
        Inherits Control

        Public Enum Themes
            LiquidChrome_XP_w_Sound
            SoftGlass_XP_w_Speech
            Windows_XP
            MSN_Login_Button
            Aqua_Button
            Hover_3D_Button
            Office_XP_Button
            Office_2003
            Macintosh
        End Enum

        ' The painter of each theme, in the order of Themes.
        Private Shared ReadOnly Painters As Type() = {GetType(Theme.LiquidChromeXP), GetType(Theme.SoftGlassXP), GetType(Theme.WindowsXP), GetType(Theme.MSNLoginButton), GetType(Theme.Aqua), GetType(Theme.Hover3D), GetType(Theme.OfficeXP), GetType(Theme.Office2003), GetType(Theme.Macintosh)}

        Public Property ButtonTheme As Themes = Themes.Macintosh
        Public Property ThemeColor As Color = Color.SteelBlue
        Public Property ShowTextEffects As Boolean = True
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property HoverSoundFile As String
        Public Property ClickSoundFile As String
        Public Property HoverSpeechText As String
        Public Property ClickSpeechText As String
        ''' <summary>
        ''' The speech voice, as a position in the list that GetVoices gives.
        ''' </summary>
        Public Property Voice As Integer

        Private MouseIsOver, MouseIsDown As Boolean
        Private Speaker As Object

        Public Sub New()
            ' Each painter keeps the rectangle it was made with, so a resize repaints it all.
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Private Function State() As Theme.States
            If Not Enabled Then Return Theme.States.Disabled
            If MouseIsDown Then Return Theme.States.MouseDown
            If MouseIsOver Then Return Theme.States.MouseOver
            If Focused Then Return Theme.States.Focused
            Return Theme.States.Normal
        End Function

        ''' <summary>
        ''' BackColor lies beneath every theme. A background image replaces the theme; the image
        ''' and the caption are drawn over either.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim s As Theme.States = State()
            Dim painter As Object = Activator.CreateInstance(Painters(ButtonTheme), ClientRectangle)
            If BackgroundImage Is Nothing Then
                Select Case ButtonTheme
                    Case Themes.LiquidChrome_XP_w_Sound, Themes.Windows_XP : painter.DrawTheme(e, s, ShowTextEffects)
                    Case Themes.SoftGlass_XP_w_Speech : painter.DrawTheme(e, s, ThemeColor, ShowTextEffects)
                    Case Themes.MSN_Login_Button : painter.DrawTheme(e, s, ShowTextEffects, BackColor)
                    Case Themes.Aqua_Button, Themes.Macintosh : painter.DrawTheme(e, s, ShowTextEffects, ThemeColor)
                    Case Themes.Hover_3D_Button : painter.DrawTheme(e, s, ShowTextEffects, Focused)
                    Case Themes.Office_XP_Button, Themes.Office_2003 : painter.DrawTheme(e, s, ShowTextEffects, ThemeColor, Focused)
                End Select
            End If
            If Image IsNot Nothing Then painter.DrawImage(e, Image, ImageAlign)
            If ButtonTheme = Themes.MSN_Login_Button Then
                painter.DrawText(e, s, Text, Font)
            Else
                painter.DrawText(e, s, Text, Font, ForeColor)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MouseIsOver = True
            Invalidate()
            Play(HoverSoundFile)
            Say(HoverSpeechText)
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MouseIsOver = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                MouseIsDown = True
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                MouseIsDown = False
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Play(ClickSoundFile)
            Say(ClickSpeechText)
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub

        ''' <summary>
        ''' Plays a wave file without waiting for it. An unset or missing file plays nothing.
        ''' </summary>
        Private Sub Play(ByVal file As String)
            If IO.File.Exists(file) Then Call New System.Media.SoundPlayer(file).Play()
        End Sub

        ''' <summary>
        ''' The speech engine, created late-bound on first use; Nothing where none is installed.
        ''' </summary>
        Private Function Engine() As Object
            If Speaker Is Nothing Then
                Try
                    Speaker = CreateObject("SAPI.SpVoice")
                Catch ex As Exception
                End Try
            End If
            Return Speaker
        End Function

        ''' <summary>
        ''' Speaks text in the voice at position Voice without waiting for it. An unset text, or no
        ''' engine, says nothing.
        ''' </summary>
        Private Sub Say(ByVal text As String)
            If String.IsNullOrEmpty(text) OrElse Engine() Is Nothing Then Return
            Speaker.Voice = Speaker.GetVoices().Item(Voice)
            Speaker.Speak(text, 1) ' 1: asynchronous
        End Sub

        ''' <summary>
        ''' The descriptions of the engine's voices, in the engine's order; Nothing when no speech
        ''' engine can be created.
        ''' </summary>
        Public Function GetVoices() As Array
            If Engine() Is Nothing Then Return Nothing
            Dim voices As Object = Speaker.GetVoices()
            Dim descriptions(voices.Count - 1) As String
            For i As Integer = 0 To voices.Count - 1
                descriptions(i) = voices.Item(i).GetDescription()
            Next
            Return descriptions
        End Function
    End Class
End Namespace
