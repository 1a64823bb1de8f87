' Paints push-button faces in a Windows XP look with GDI+, and places their caption and image. A
' WindowsXP instance keeps one bounds rectangle from its constructor, and every drawing method
' sizes itself from it. DrawTheme first lays a rounded outline over the whole bounds. It then
' fills the inset face with a gradient or a flat color chosen by the States value, all through
' DrawRoundRectangle. DrawTheme also stores the text-effect flag that DrawText reads, so within
' one paint DrawTheme should run before DrawText; DrawImage depends on neither.
Imports System.Windows.Forms
Imports System.Drawing
Imports Media

''' <summary>
''' Button states the painter tells apart. DrawTheme draws a distinct face for each value, while
''' DrawText treats only MouseDown and Disabled specially and renders the other three alike.
''' </summary>
Public Enum States
    Normal
    Focused
    MouseOver
    MouseDown
    Disabled
End Enum

Public Class WindowsXP
#Region "XP Rendering"

#Region "Helper Function"
    ''' <summary>
    ''' Rectangle of the button being painted. It is set once by the constructor and never changed
    ''' afterwards.
    ''' </summary>
    Private ownerBounds As Rectangle
    'Cause Drawing The Round Rectangle is Kinda Annoying Here's a Helpful Routine.
    Private Sub DrawRoundRectangle(ByVal b As Brush, ByVal radius As Integer, ByVal location As Rectangle, ByVal e As PaintEventArgs)
        ' Builds the rounded shape from four corner circles of diameter 2*radius plus two
        ' overlapping bands: a full-width band shortened by radius at top and bottom, and a
        ' full-height band narrowed by radius on each side. For radius 2 and bounds 0,0,75,23, the
        ' circles are 4x4 at (0,0), (0,18), (70,0) and (70,18), and the bands are (0,2,75,19) and
        ' (2,0,71,23).
        Dim topLeft As New Point(location.Left, location.Top)
        Dim topRight As New Point(location.Left + location.Width, location.Top)
        Dim bottomLeft As New Point(location.Left, location.Top + location.Height)
        Dim bottomRight As New Point(location.Left + location.Width, location.Top + location.Height)

        ' Only the corner circles are antialiased. The mode goes back to Default before the bands,
        ' so their straight edges stay crisp and later drawing on this Graphics is not left
        ' antialiased.
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        e.Graphics.FillEllipse(b, New Rectangle(topLeft.X, topLeft.Y, (radius * 2), (radius * 2)))
        e.Graphics.FillEllipse(b, New Rectangle(bottomLeft.X, (bottomLeft.Y - (radius * 2)) - 1, (radius * 2), (radius * 2)))
        e.Graphics.FillEllipse(b, New Rectangle((topRight.X - (radius * 2)) - 1, topRight.Y, (radius * 2), (radius * 2)))
        e.Graphics.FillEllipse(b, New Rectangle((bottomRight.X - (radius * 2)) - 1, (bottomRight.Y - (radius * 2)) - 1, (radius * 2), (radius * 2)))

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default

        e.Graphics.FillRectangle(b, New Rectangle(topLeft.X, topLeft.Y + radius, location.Width, location.Height - (radius * 2)))
        e.Graphics.FillRectangle(b, New Rectangle(topLeft.X + radius, topLeft.Y, location.Width - (radius * 2), location.Height))
    End Sub
#End Region

#Region "Draw Windows Xp Themes"
    'Draws Border for Xp Theme
    Private Sub DrawButtonStatic(ByVal e As PaintEventArgs, ByVal s As States)
        Dim b As Brush
        ' Disabled buttons get a light grey outline and every other state gets the dark blue one.
        ' It covers the whole bounds with radius 2, and each state face is later drawn one pixel
        ' inside it, so only a one-pixel rim of this color stays visible.
        If s = States.Disabled Then
            b = New SolidBrush(MediaUtilities.FromRgb(201, 199, 186))
        Else
            b = New SolidBrush(MediaUtilities.FromRgb(0, 60, 116))
        End If

        DrawRoundRectangle(b, 2, New Rectangle(ownerBounds.Left, ownerBounds.Top, ownerBounds.Width, ownerBounds.Height), e)
        b.Dispose()
    End Sub

    Private Sub DrawSubtract(ByVal e As PaintEventArgs)
        ' The disabled face is one flat pale fill inside the outline, with no gradient and no edge
        ' lines.
        Dim b As Brush = New SolidBrush(MediaUtilities.FromRgb(245, 244, 234))
        DrawRoundRectangle(b, 1, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        b.Dispose()
    End Sub

    Private Sub DrawButtonFocused(ByVal e As PaintEventArgs)
        Dim ColorBlend As New Drawing2D.ColorBlend
        Dim StartColor, FinishColor, BorderColor As Color
        StartColor = MediaUtilities.FromRgb(194, 219, 255)
        FinishColor = MediaUtilities.FromRgb(140, 180, 242)
        ' The blue gradient runs from y=1 to Height-1 and fills the face inset by one pixel. Only
        ' a two-pixel ring of it stays visible, because the neutral face drawn below covers
        ' everything from three pixels in.
        Dim buttonGradient As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), StartColor, FinishColor)
        buttonGradient.GammaCorrection = True
        DrawRoundRectangle(buttonGradient, 1, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        buttonGradient.Dispose()
        ' Adds a lighter line along the top and a darker line along the bottom of the ring, both
        ' from x=2 to Width-3. These x positions count from the graphics origin, not from
        ' ownerBounds.Left.
        e.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(206, 231, 255)), 2, 1, ownerBounds.Width - 3, 1)
        e.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(105, 130, 238)), 2, ownerBounds.Height - 2, ownerBounds.Width - 3, ownerBounds.Height - 2)
        StartColor = MediaUtilities.FromRgb(255, 255, 255)
        FinishColor = MediaUtilities.FromRgb(244, 242, 232)
        BorderColor = MediaUtilities.FromRgb(220, 215, 203)
        buttonGradient = New Drawing2D.LinearGradientBrush(New Point(ownerBounds.Left, ownerBounds.Top + 1), New Point(ownerBounds.Left, ownerBounds.Height - 1), StartColor, BorderColor)
        ColorBlend.Colors = {StartColor, FinishColor, BorderColor}
        ' The neutral face stays near white for most of its height and turns to the border tone
        ' over the last few rows. With Height 23 the middle stop is 18/23, about 0.78. The stops
        ' stay ascending between 0 and 1 only while Height is at least 5.
        ColorBlend.Positions = New Single() {0, CSng((ownerBounds.Height - 5) / ownerBounds.Height), 1}
        buttonGradient.InterpolationColors = ColorBlend
        buttonGradient.GammaCorrection = True
        e.Graphics.FillRectangle(buttonGradient, ownerBounds.Left + 3, ownerBounds.Top + 3, ownerBounds.Width - 6, ownerBounds.Height - 6)
        buttonGradient.Dispose()

    End Sub

    Private Sub DrawButtonMouseDown(ByVal e As PaintEventArgs)
        Dim ColorBlend As New Drawing2D.ColorBlend
        Dim StartColor, FinishColor, BorderColor As Color
        StartColor = MediaUtilities.FromRgb(209, 204, 193)
        FinishColor = MediaUtilities.FromRgb(227, 226, 218)
        BorderColor = MediaUtilities.FromRgb(239, 238, 234)
        ' The pressed face starts at its darkest color, reaches the middle tone 4 rows down, holds
        ' it, and lightens toward the bottom. With Height 23 the stops are 0, 4/23 (about 0.17),
        ' 18/23 (about 0.78) and 1. They stay ascending only while Height is at least 9.
        Dim buttonGradient As New Drawing2D.LinearGradientBrush(New Point(0, ownerBounds.Top + 1), New Point(0, ownerBounds.Height - 1), StartColor, BorderColor)
        ColorBlend.Colors = {StartColor, FinishColor, FinishColor, BorderColor}
        ColorBlend.Positions = New Single() {0, CSng(4 / ownerBounds.Height), CSng((ownerBounds.Height - 5) / ownerBounds.Height), 1}
        buttonGradient.InterpolationColors = ColorBlend
        buttonGradient.GammaCorrection = True
        DrawRoundRectangle(buttonGradient, 1, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        buttonGradient.Dispose()
        ' Draws a vertical line in the darkest color just inside the left edge, from Top+2 to
        ' Height-3.
        e.Graphics.DrawLine(New Pen(StartColor), ownerBounds.Left + 1, ownerBounds.Top + 2, ownerBounds.Left + 1, ownerBounds.Height - 3)
    End Sub

    Private Sub DrawButtonMouseOver(ByVal e As PaintEventArgs)
        Dim ColorBlend As New Drawing2D.ColorBlend
        Dim StartColor, FinishColor, BorderColor As Color
        StartColor = MediaUtilities.FromRgb(255, 218, 140)
        FinishColor = MediaUtilities.FromRgb(255, 184, 52)
        ' Uses the same layering as the focused face, with an orange ring instead of a blue one
        ' around the same neutral center.
        Dim buttonGradient As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), StartColor, FinishColor)
        buttonGradient.GammaCorrection = True
        DrawRoundRectangle(buttonGradient, 1, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        buttonGradient.Dispose()
        e.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(255, 240, 207)), 2, 1, ownerBounds.Width - 3, 1)
        e.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(229, 151, 0)), 2, ownerBounds.Height - 2, ownerBounds.Width - 3, ownerBounds.Height - 2)
        StartColor = MediaUtilities.FromRgb(255, 255, 255)
        FinishColor = MediaUtilities.FromRgb(244, 242, 232)
        BorderColor = MediaUtilities.FromRgb(220, 215, 203)
        buttonGradient = New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), StartColor, BorderColor)
        ColorBlend.Colors = {StartColor, FinishColor, BorderColor}
        ColorBlend.Positions = New Single() {0, CSng((ownerBounds.Height - 5) / ownerBounds.Height), 1}
        buttonGradient.InterpolationColors = ColorBlend
        buttonGradient.GammaCorrection = True
        e.Graphics.FillRectangle(buttonGradient, ownerBounds.Left + 3, ownerBounds.Top + 3, ownerBounds.Width - 6, ownerBounds.Height - 6)
        buttonGradient.Dispose()
    End Sub

    Private Sub DrawButtonNormal(ByVal e As PaintEventArgs)
        Dim ColorBlend As New Drawing2D.ColorBlend
        Dim StartColor, FinishColor, BorderColor As Color
        StartColor = MediaUtilities.FromRgb(255, 255, 255)
        FinishColor = MediaUtilities.FromRgb(244, 242, 232)
        BorderColor = MediaUtilities.FromRgb(220, 215, 203)
        ' The neutral gradient fills the whole face inside the outline, with no inner ring.
        Dim buttonGradient As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), StartColor, BorderColor)
        ColorBlend.Colors = {StartColor, FinishColor, BorderColor}
        ColorBlend.Positions = New Single() {0, CSng((ownerBounds.Height - 5) / ownerBounds.Height), 1}
        buttonGradient.InterpolationColors = ColorBlend
        buttonGradient.GammaCorrection = True
        DrawRoundRectangle(buttonGradient, 1, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        buttonGradient.Dispose()
        ' Draws a vertical line in the border tone at x=Width-2, just inside the right edge,
        ' measured from the graphics origin.
        e.Graphics.DrawLine(New Pen(BorderColor), ownerBounds.Width - 2, 2, ownerBounds.Width - 2, ownerBounds.Height - 3)
    End Sub

    ''' <summary>
    ''' Copied from DrawTheme's TextFX argument and read by DrawText, so DrawText follows the most
    ''' recent DrawTheme call. It is False until DrawTheme has run.
    ''' </summary>
    Private textEffects As Boolean

    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal TextFX As Boolean)
        ' The outline must be drawn before the state face; reversing the order would cover the
        ' face with the outline fill. Exactly one of the If lines below matches any defined state.
        DrawButtonStatic(e, state)
        textEffects = TextFX
        If state = States.Normal Then DrawButtonNormal(e)
        If state = States.MouseOver Then DrawButtonMouseOver(e)
        If state = States.Focused Then DrawButtonFocused(e)
        If state = States.MouseDown Then DrawButtonMouseDown(e)
        If state = States.Disabled Then DrawSubtract(e)
    End Sub


#End Region

#Region "Draw Text"

    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim StringFormat As New StringFormat
        StringFormat.LineAlignment = StringAlignment.Center
        StringFormat.Alignment = StringAlignment.Center
        ' Text is centered both ways inside its layout rectangle, and a line too long for it ends
        ' with an ellipsis.
        StringFormat.Trimming = StringTrimming.EllipsisCharacter

        ' The spaces are appended to the local copy only, since the parameter is ByVal.
        text = text & "                                            "

        ' Each layout rectangle starts at a fixed offset from the graphics origin and is Width-2
        ' by Height-2, so it matches the button only when ownerBounds starts at (0,0).
        Dim drawBrush As Brush

        ' Pressed text sits at (2,2) instead of (1,1), so the caption moves one pixel down and
        ' right with the button. When effects are on, a white copy at alpha 191 of 255 is drawn
        ' one pixel further down and right, and it is drawn first so the main text lies on top of
        ' it.
        If s = States.MouseDown Then
            If textEffects Then
                drawBrush = New SolidBrush(Color.FromArgb(191, Color.White))
                e.Graphics.DrawString(text, font, drawBrush, New RectangleF(3, 3, ownerBounds.Width - 2, ownerBounds.Height - 2), StringFormat)
                drawBrush.Dispose()
            End If
            drawBrush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, drawBrush, New RectangleF(2, 2, ownerBounds.Width - 2, ownerBounds.Height - 2), StringFormat)
        ElseIf s = States.Disabled Then
            ' Disabled text uses the system GrayText color and never gets the white copy, whatever
            ' textEffects holds.
            drawBrush = New SolidBrush(Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, drawBrush, New RectangleF(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), StringFormat)
        Else
            If textEffects Then
                drawBrush = New SolidBrush(Color.FromArgb(191, Color.White))
                e.Graphics.DrawString(text, font, drawBrush, New RectangleF(2, 2, ownerBounds.Width - 2, ownerBounds.Height - 2), StringFormat)
                drawBrush.Dispose()
            End If
            drawBrush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, drawBrush, New RectangleF(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), StringFormat)
        End If
        ' Disposes the main-text brush from whichever branch ran; the white copy's brush was
        ' already disposed inside its own If.
        drawBrush.Dispose()
        StringFormat.Dispose()
    End Sub

#End Region

#Region "Draw Image"

    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim iX, iY As Integer
        ' Each alignment keeps the image 5 pixels from the edges it is aligned to and centers it
        ' on the other axis. The centered positions use Convert.ToInt32, which rounds halves to
        ' even. For example, a 75x23 button with a 16x16 MiddleCenter image gives iX = 38 - 8 = 30
        ' and iY = 12 - 8 = 4.
        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                iX = Convert.ToInt32(ownerBounds.Width / 2.0) - Convert.ToInt32(Image.Width / 2.0)
                iY = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                iX = 5
                iY = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                iX = ownerBounds.Width - Image.Width - 5
                iY = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                iX = Convert.ToInt32(ownerBounds.Width / 2.0) - Convert.ToInt32(Image.Width / 2.0)
                iY = Convert.ToInt32(ownerBounds.Height / 2.0) - Convert.ToInt32(Image.Height / 2.0)
            Case ContentAlignment.MiddleLeft
                iX = 5
                iY = Convert.ToInt32(ownerBounds.Height / 2.0) - Convert.ToInt32(Image.Height / 2.0)
            Case ContentAlignment.MiddleRight
                iX = ownerBounds.Width - Image.Width - 5
                iY = Convert.ToInt32(ownerBounds.Height / 2.0) - Convert.ToInt32(Image.Height / 2.0)
            Case ContentAlignment.TopCenter
                iX = Convert.ToInt32(ownerBounds.Width / 2.0) - Convert.ToInt32(Image.Width / 2.0)
                iY = 5
            Case ContentAlignment.TopLeft
                iX = 5
                iY = 5
            Case ContentAlignment.TopRight
                iX = ownerBounds.Width - Image.Width - 5
                iY = 5
        End Select
        ' A value outside the nine alignments leaves iX and iY at 0, so the image is drawn at the
        ' origin. An image larger than the button can get negative coordinates and be drawn partly
        ' off the edge.
        e.Graphics.DrawImage(Image, New Point(iX, iY))
    End Sub
#End Region

    Sub New(ByVal Owner As Rectangle)
        ' Every drawing method measures from this rectangle, and nothing else in the class assigns
        ' it, so painting at a new size needs a new instance.
        Me.ownerBounds = Owner
    End Sub
#End Region
End Class
