' Paints a push button in one visual style onto the surface of a PaintEventArgs, taking every
' coordinate from a rectangle fixed at construction. DrawTheme draws the background. It first lays
' an outer frame through DrawFocus, then calls one state painter, which covers the frame's
' interior. DrawText and DrawImage then draw the foreground. DrawText reads HasTextFX, which only
' DrawTheme sets, so DrawTheme must run first on each paint or the previous flag value is used.
' Brushes are created and disposed fill by fill inside each method.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Media

Public Class MSNLoginButton
    ''' <summary>
    ''' OwnerRect is set only by the constructor, so every later drawing uses the size given then.
    ''' HasTextFX carries DrawTheme's textfx argument over to DrawText.
    ''' </summary>
    Private OwnerRect As Rectangle, HasTextFX As Boolean
    Public Sub New(ByVal Owner As Rectangle)
        OwnerRect = Owner
    End Sub
#Region "DrawTheme"
    ''' <summary>
    ''' Draws the outer frame shape. Each branch fills two overlapping rectangles, one a pixel
    ''' shorter at top and bottom and one narrower at the sides, so their union leaves the corner
    ''' pixels unpainted and looks rounded.
    ''' </summary>
    Private Sub DrawFocus(ByVal b As PaintEventArgs, ByVal e As States, ByVal g As Color)
        Dim f As Brush
        ' MouseDown draws a translucent layer at the normal position and an opaque layer shifted
        ' one pixel right and down. The frame then appears to sink along with the shifted content
        ' of DrawMouseDown.
        If e = States.MouseDown Then
            f = New SolidBrush(Color.FromArgb(64, 7, 66, 131))
            b.Graphics.FillRectangle(f, OwnerRect.Left, OwnerRect.Top + 1, OwnerRect.Width - 1, OwnerRect.Height - 3)
            b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top, OwnerRect.Width - 3, OwnerRect.Height - 1)
            f.Dispose()
            f = New SolidBrush(MediaUtilities.FromRgb(7, 66, 131))
            b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top + 2, OwnerRect.Width - 1, OwnerRect.Height - 3)
            b.Graphics.FillRectangle(f, OwnerRect.Left + 2, OwnerRect.Top + 1, OwnerRect.Width - 3, OwnerRect.Height - 1)
            f.Dispose()
        ElseIf e = States.Disabled Then
            f = New SolidBrush(MediaUtilities.FromRgb(117, 120, 138))
            b.Graphics.FillRectangle(f, OwnerRect.Left, OwnerRect.Top + 1, OwnerRect.Width - 1, OwnerRect.Height - 3)
            b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top, OwnerRect.Width - 3, OwnerRect.Height - 1)
            f.Dispose()
        Else
            ' Normal, MouseOver, Focused and any other state value all share this opaque frame.
            f = New SolidBrush(MediaUtilities.FromRgb(7, 66, 131))
            b.Graphics.FillRectangle(f, OwnerRect.Left, OwnerRect.Top + 1, OwnerRect.Width - 1, OwnerRect.Height - 3)
            b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top, OwnerRect.Width - 3, OwnerRect.Height - 1)
            f.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Flat look: a grey fill inset one pixel, a lighter fill inset two, and one darker line four
    ''' pixels above the bottom edge, with no gradient or coloured stripes.
    ''' </summary>
    Private Sub DrawDisabled(ByVal b As PaintEventArgs)
        Dim f As New SolidBrush(MediaUtilities.FromRgb(176, 178, 191))
        b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top + 1, OwnerRect.Width - 3, OwnerRect.Height - 3)
        f.Dispose()
        f = New SolidBrush(MediaUtilities.FromRgb(224, 226, 236))
        b.Graphics.FillRectangle(f, OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 5)
        f.Dispose()
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(194, 197, 209)), OwnerRect.Left + 2, OwnerRect.Top + OwnerRect.Height - 4, OwnerRect.Left + OwnerRect.Width - 3, OwnerRect.Top + OwnerRect.Height - 4)

    End Sub
    ''' <summary>
    ''' Focused is painted exactly like Normal here, in DrawFocus and in DrawText, so a focused
    ''' button shows no visual difference.
    ''' </summary>
    Private Sub DrawFocused(ByVal b As PaintEventArgs)
        'Clear Border
        Me.DrawClear(b)
    End Sub
    ''' <summary>
    ''' Uses the same layering as DrawClear, but with a blue glow instead of orange and every layer
    ''' shifted one pixel right and down to give a pressed look.
    ''' </summary>
    Private Sub DrawMouseDown(ByVal b As PaintEventArgs)
        Dim defTop, defBottom As Color
        Dim cb As New ColorBlend()
        Dim l As LinearGradientBrush
        'Border/Glow
        Dim f As New SolidBrush(MediaUtilities.FromRgb(123, 140, 196))
        b.Graphics.FillRectangle(f, OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 3, OwnerRect.Height - 3)
        f.Dispose()
        'White Background
        f = New SolidBrush(Color.White)
        b.Graphics.FillRectangle(f, OwnerRect.Left + 3, OwnerRect.Top + 3, OwnerRect.Width - 5, OwnerRect.Height - 5)
        f.Dispose()
        defTop = Color.White
        defBottom = MediaUtilities.FromRgb(218, 225, 252)
        Dim startX, y, changeX As Single
        ' Both points have x = 0, so the gradient runs purely vertically from Top+3 to
        ' Top+Height-2, whatever the horizontal position.
        l = New LinearGradientBrush(New Point(0, OwnerRect.Top + 3), New Point(0, OwnerRect.Top + OwnerRect.Height - 2), defTop, defBottom)
        'We define it inside 3 colors. A Start, a middle, and end.
        cb.Colors = New Color() {defTop, defTop, defBottom}
        'Our last color at 100%/1.0
        'In this example, 2 pixles from the top will be white, then it will begin to fade towards the buton body color
        cb.Positions = New Single() {0.0F, 2 / (OwnerRect.Height - 3), 1.0F}
        ' With Height 23 the middle stop is 2/20 = 0.1, so the top tenth stays white. Height must
        ' exceed 5 to keep that stop strictly between 0 and 1, and Height 3 divides by zero.
        l.InterpolationColors = cb
        l.GammaCorrection = True
        b.Graphics.FillRectangle(l, OwnerRect.Left + 5, OwnerRect.Top + 5, OwnerRect.Width - 10, OwnerRect.Height - 7)
        l.Dispose()
        'Border
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(186, 201, 245)), OwnerRect.Left + OwnerRect.Width - 3, OwnerRect.Top + 4, OwnerRect.Left + OwnerRect.Width - 3, OwnerRect.Top + OwnerRect.Height - 3)
        'Second to bottom line.
        startX = OwnerRect.Left + 3
        y = OwnerRect.Top + OwnerRect.Height - 2
        ' Splits the width into four equal steps. With Width 100 the step is 24, so the four lines
        ' start at Left+3, +27, +51 and +75.
        changeX = (OwnerRect.Width - 4) / 4
        ' Every stripe runs to the same right end, so each later line paints over the tail of the
        ' one before it. Only a quarter-width segment of each colour stays visible, which means
        ' the draw order must stay left to right.
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(249, 172, 20)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(152, 53, 3)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(7, 80, 143)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(17, 147, 49)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        'Bottom line
        startX = (OwnerRect.Left + 3)
        ' The second row sits one pixel higher and reuses changeX, so its segments line up with
        ' the row below.
        y -= 1
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(251, 181, 42)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(236, 112, 102)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(39, 119, 209)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(36, 190, 74)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
    End Sub
    Private Sub DrawMouseOver(ByVal b As PaintEventArgs)
        Me.DrawClear(b)
    End Sub
    ''' <summary>
    ''' Background for Normal, MouseOver and Focused: an orange glow inset one pixel, a white body
    ''' inset two, a white-to-light-blue gradient, a light blue line near the right edge, and two
    ''' four-colour stripe rows along the bottom.
    ''' </summary>
    Private Sub DrawClear(ByVal b As PaintEventArgs)
        Dim defTop, defBottom As Color
        Dim cb As New ColorBlend()
        Dim l As LinearGradientBrush
        'Border/Glow
        Dim f As New SolidBrush(MediaUtilities.FromRgb(238, 163, 53))
        b.Graphics.FillRectangle(f, OwnerRect.Left + 1, OwnerRect.Top + 1, OwnerRect.Width - 3, OwnerRect.Height - 3)
        f.Dispose()
        'White Background
        f = New SolidBrush(Color.White)
        b.Graphics.FillRectangle(f, OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 5)
        f.Dispose()
        defTop = Color.White
        defBottom = MediaUtilities.FromRgb(218, 225, 252)
        Dim startX, y, changeX As Single
        l = New LinearGradientBrush(New Point(0, OwnerRect.Top + 2), New Point(0, OwnerRect.Top + OwnerRect.Height - 3), defTop, defBottom)
        'We define it inside 3 colors. A Start, a middle, and end.
        cb.Colors = New Color() {defTop, defTop, defBottom}
        'Our last color at 100%/1.0
        'In this example, 2 pixles from the top will be white, then it will begin to fade towards the buton body color
        cb.Positions = New Single() {0.0F, 2 / (OwnerRect.Height - 3), 1.0F}
        l.InterpolationColors = cb
        l.GammaCorrection = True
        b.Graphics.FillRectangle(l, OwnerRect.Left + 4, OwnerRect.Top + 4, OwnerRect.Width - 10, OwnerRect.Height - 7)
        l.Dispose()
        'Border
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(186, 201, 245)), OwnerRect.Left + OwnerRect.Width - 4, OwnerRect.Top + 3, OwnerRect.Left + OwnerRect.Width - 4, OwnerRect.Top + OwnerRect.Height - 4)
        'Second to bottom line.
        startX = OwnerRect.Left + 2
        ' These stripes sit one pixel higher and further left than in DrawMouseDown, and that
        ' offset is what makes the pressed state appear to move.
        y = OwnerRect.Top + OwnerRect.Height - 3
        changeX = (OwnerRect.Width - 4) / 4
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(249, 172, 20)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(152, 53, 3)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(7, 80, 143)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(17, 147, 49)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        'Bottom line
        startX = OwnerRect.Left + 2
        y -= 1
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(251, 181, 42)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(236, 112, 102)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(39, 119, 209)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
        startX += changeX
        b.Graphics.DrawLine(New Pen(MediaUtilities.FromRgb(36, 190, 74)), startX, y, OwnerRect.Left + OwnerRect.Width - 3, y)
    End Sub
    ''' <summary>
    ''' Order matters: DrawFocus paints the frame first so the state painter can cover its interior.
    ''' A state outside the five listed gets only the frame.
    ''' </summary>
    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal textfx As Boolean, ByVal backcolor As Color)
        Me.DrawFocus(e, state, backcolor) 'Focus rect.
        HasTextFX = textfx
        If state = States.Normal Then
            Me.DrawClear(e)
        ElseIf state = States.MouseOver Then
            Me.DrawMouseOver(e)
        ElseIf state = States.Focused Then
            Me.DrawFocused(e)
        ElseIf state = States.MouseDown Then
            Me.DrawMouseDown(e)
        ElseIf state = States.Disabled Then
            Me.DrawDisabled(e)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Centres the text both ways and trims it with an ellipsis. When HasTextFX is set, a copy at
    ''' alpha 64 is drawn one pixel right and down before the solid text, giving a soft shadow. The
    ''' text sits at +2 for Normal, Focused and MouseOver and at +3 for MouseDown, matching the
    ''' background offsets.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font)
        Dim brush As Brush
        Dim sf As New StringFormat
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisCharacter
        ' Appends the decoded fixed literal to the caption before drawing, so it counts when the
        ' string is measured for centring and ellipsis trimming.
        text &= StringCodec.StringDecoder.Decode("IAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgAA==")
        If s = States.MouseDown Then
            If HasTextFX Then
                brush = New SolidBrush(Color.FromArgb(64, MediaUtilities.FromRgb(100, 127, 205)))
                e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 4, OwnerRect.Top + 4, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
                brush.Dispose()
            End If
            brush = New SolidBrush(MediaUtilities.FromRgb(100, 127, 205))
            e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 3, OwnerRect.Top + 3, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
        ElseIf s = States.Disabled Then
            ' Disabled ignores HasTextFX and draws only the grey text.
            brush = New SolidBrush(MediaUtilities.FromRgb(117, 120, 138))
            e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
        ElseIf s = States.MouseOver Then
            If HasTextFX Then
                brush = New SolidBrush(Color.FromArgb(64, MediaUtilities.FromRgb(100, 127, 205)))
                e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 3, OwnerRect.Top + 3, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
                brush.Dispose()
            End If
            ' MouseOver uses a lighter blue than Normal, at the same position.
            brush = New SolidBrush(MediaUtilities.FromRgb(100, 127, 205))
            e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
        Else
            If HasTextFX Then
                brush = New SolidBrush(Color.FromArgb(64, MediaUtilities.FromRgb(47, 74, 143)))
                e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 3, OwnerRect.Top + 3, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
                brush.Dispose()
            End If
            brush = New SolidBrush(MediaUtilities.FromRgb(47, 74, 143))
            e.Graphics.DrawString(text, font, brush, New RectangleF(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 2), sf)
        End If
        ' Disposes the last brush created by whichever branch ran. Every branch assigns brush, so
        ' it is always set here.
        brush.Dispose()
        sf.Dispose()

    End Sub
    ''' <summary>
    ''' Places the image with a five-pixel margin on aligned edges and centres it on the other axis.
    ''' Coordinates count from 0,0 rather than from OwnerRect.Left/Top, unlike the painters above.
    ''' Convert.ToInt32 rounds halves to even, so a width of 75 and a 16-pixel image give 38 - 8 =
    ''' 30.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim imgLeft, imgTop As Integer
        ' All nine ContentAlignment values are handled, and any other value leaves both
        ' coordinates at 0. An image larger than the rectangle gets negative offsets and is drawn
        ' partly outside it.
        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                imgLeft = Convert.ToInt32(OwnerRect.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgTop = OwnerRect.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                imgLeft = 5
                imgTop = OwnerRect.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                imgLeft = OwnerRect.Width - Image.Width - 5
                imgTop = OwnerRect.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                imgLeft = Convert.ToInt32(OwnerRect.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgTop = Convert.ToInt32(OwnerRect.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleLeft
                imgLeft = 5
                imgTop = Convert.ToInt32(OwnerRect.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleRight
                imgLeft = OwnerRect.Width - Image.Width - 5
                imgTop = Convert.ToInt32(OwnerRect.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.TopCenter
                imgLeft = Convert.ToInt32(OwnerRect.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgTop = 5
            Case ContentAlignment.TopLeft
                imgLeft = 5
                imgTop = 5
            Case ContentAlignment.TopRight
                imgLeft = OwnerRect.Width - Image.Width - 5
                imgTop = 5
        End Select
        e.Graphics.DrawImage(Image, New Point(imgLeft, imgTop))
    End Sub
End Class
