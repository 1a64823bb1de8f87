' Paints a pill-shaped, glass-style button face and its caption and image onto a control's
' PaintEventArgs. DrawTheme must come first: it stores the tint colour and text-shadow flag in
' fields that the state painters and DrawText read. DrawTheme lays a solid background pill, then a
' state layer of border, body and gradient pills, all built by Pillbox. DrawText and DrawImage
' then place content inside the control size given to the constructor.
Imports System.Windows.Forms
Imports System.Drawing
Imports Media
Public Class SoftGlassXP

    ''' <summary>
    ''' Control rectangle set by the constructor; the painters mostly read only its Width and Height
    ''' and draw from the origin.
    ''' </summary>
    Private cbound As Rectangle
    ''' <summary>
    ''' Tint from the latest DrawTheme call, used as the base of every soft-light blend in the state
    ''' painters.
    ''' </summary>
    Private tcolor As Color
    ''' <summary>
    ''' Shadow flag from the latest DrawTheme call; DrawText reads it, so calling DrawText before
    ''' DrawTheme gives no shadow.
    ''' </summary>
    Private TextFx As Boolean

    Sub New(ByVal Owner As Rectangle)
        cbound = Owner
    End Sub


    ''' <summary>
    ''' Fills a rounded rectangle with corner radius h. It draws four circles of diameter 2h at the
    ''' corners, then a horizontal and a vertical rectangle that overlap as a cross. The cross
    ''' covers the gaps between the circles.
    ''' </summary>
    Private Sub Pillbox(ByVal b As Brush, ByVal h As Integer, ByVal r As Rectangle, ByVal g As PaintEventArgs)
        Dim tl As New Point(r.Left, r.Top)
        Dim tr As New Point(r.Left + r.Width, r.Top)
        Dim bl As New Point(r.Left, r.Top + r.Height)
        Dim br As New Point(r.Left + r.Width, r.Top + r.Height)
        ' Only the corner circles are antialiased, so their curved edges blend smoothly.
        g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        g.Graphics.FillEllipse(b, New Rectangle(tl.X, tl.Y, h * 2, h * 2))
        ' The bottom and right circles sit one extra pixel inward: with r = (0,0,100,30) and h =
        ' 4, the bottom-left circle starts at y = 30-8-1 = 21 and the top-right at x = 100-8-1 =
        ' 91.
        g.Graphics.FillEllipse(b, New Rectangle(bl.X, bl.Y - (h * 2) - 1, h * 2, h * 2))

        g.Graphics.FillEllipse(b, New Rectangle(tr.X - (h * 2) - 1, tr.Y, h * 2, h * 2))
        g.Graphics.FillEllipse(b, New Rectangle(br.X - (h * 2) - 1, br.Y - (h * 2) - 1, h * 2, h * 2))

        ' Smoothing returns to Default before the rectangles, so their straight edges stay crisp
        ' and the Graphics is not left antialiased for later callers.
        g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default

        ' For the same example these are (0,4,100,22) and (4,0,92,30); together they fill
        ' everything except the corner areas the circles round off.
        g.Graphics.FillRectangle(b, New Rectangle(tl.X, tl.Y + h, r.Width, r.Height - (h * 2)))
        g.Graphics.FillRectangle(b, New Rectangle(tl.X + h, tl.Y, r.Width - (h * 2), r.Height))
    End Sub


    ''' <summary>
    ''' Draws the outer shell at full control size with radius 4: a fixed grey when disabled,
    ''' otherwise the tint blended with black at 45, giving a darker rim around the state layer.
    ''' </summary>
    Private Sub Background(ByVal g As PaintEventArgs, ByVal state As States)
        Dim b As Brush
        If state = States.Disabled Then
            b = New SolidBrush(MediaUtilities.FromRgb(201, 199, 186))
        Else
            b = New SolidBrush(MediaUtilities.Blend(Color.Black, tcolor, 45))
        End If
        Pillbox(b, 4, New Rectangle(0, 0, cbound.Width, cbound.Height), g)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Disabled layer: one flat light pill inset by one pixel. Unlike the other layers it offsets
    ''' by cbound.Left and cbound.Top.
    ''' </summary>
    Private Sub Disabled(ByVal g As PaintEventArgs)
        Dim b As Brush = New SolidBrush(MediaUtilities.FromRgb(245, 244, 234))
        Pillbox(b, 3, New Rectangle(cbound.Left + 1, cbound.Top + 1, cbound.Width - 2, cbound.Height - 2), g)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Focused layer, built from exactly the same colour recipes as Normal, so a focused button
    ''' looks the same as a normal one.
    ''' </summary>
    Private Sub Focused(ByVal g As PaintEventArgs)
        Dim border As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60), Color.White, 100), Color.White, 60))
        Pillbox(border, 3, New Rectangle(1, 1, cbound.Width - 2, cbound.Height - 2), g)
        border.Dispose()

        Dim body As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 60), Color.Black, 60))
        Pillbox(body, 3, New Rectangle(2, 2, cbound.Width - 3, cbound.Height - 3), g)
        body.Dispose()

        Dim c1 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60), Color.White, 100)
        Dim c2 As Color = MediaUtilities.SoftLightBlend(tcolor, MediaUtilities.FromRgb(52, 52, 52), 60)
        Dim c3 As Color = MediaUtilities.SoftLightBlend(tcolor, Color.White, 60)

        ' Three-stop vertical gradient: c1 at the top, c2 a quarter of the way down, c3 at the
        ' bottom. For a 30-pixel control the gradient runs from y = 1 to 29, so c2 falls at y = 1
        ' + 0.25 × 28 = 8.
        Dim cb As New Drawing2D.ColorBlend()
        cb.Colors = {c1, c2, c3}
        cb.Positions = {0.0F, 0.25F, 1.0F}
        Dim b As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, cbound.Height - 1), c1, c3)
        b.InterpolationColors = cb
        b.GammaCorrection = True

        ' The gradient pill is inset two pixels on every side with radius 2, so one-pixel strips
        ' of the body and border pills stay visible around it.
        Pillbox(b, 2, New Rectangle(2, 2, cbound.Width - 4, cbound.Height - 4), g)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Pressed layer: the same three-pill structure, but with darker colours, a lighter grey
    ''' mid-stop and a black-blended bottom. The face shades differently from the Normal gradient.
    ''' The body reuses a lighter colour.
    ''' </summary>
    Private Sub Pressed(ByVal g As PaintEventArgs)
        Dim border As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 40), Color.Black, 100), Color.Black, 50))
        Pillbox(border, 3, New Rectangle(1, 1, cbound.Width - 2, cbound.Height - 2), g)
        border.Dispose()

        Dim body As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60), Color.White, 100))
        Pillbox(body, 3, New Rectangle(2, 2, cbound.Width - 3, cbound.Height - 3), g)
        body.Dispose()

        Dim c1 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 40), Color.Black, 100)
        Dim c2 As Color = MediaUtilities.SoftLightBlend(tcolor, MediaUtilities.FromRgb(203, 203, 203), 60)
        Dim c3 As Color = MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60)

        Dim cb As New Drawing2D.ColorBlend()
        cb.Colors = {c1, c2, c3}
        cb.Positions = {0.0F, 0.25F, 1.0F}
        Dim b As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, cbound.Height - 1), c1, c3)
        b.InterpolationColors = cb
        b.GammaCorrection = True

        Pillbox(b, 2, New Rectangle(2, 2, cbound.Width - 4, cbound.Height - 4), g)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Hover layer: every Normal recipe is first applied to the tint already softened with white at
    ''' 50, which lightens the whole face.
    ''' </summary>
    Private Sub Hover(ByVal g As PaintEventArgs)
        Dim border As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 50), Color.Black, 60), Color.White, 100), Color.White, 60))
        Pillbox(border, 3, New Rectangle(1, 1, cbound.Width - 2, cbound.Height - 2), g)
        border.Dispose()

        Dim body As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 50), Color.White, 60), Color.Black, 60))
        Pillbox(body, 3, New Rectangle(2, 2, cbound.Width - 3, cbound.Height - 3), g)
        body.Dispose()

        Dim c1 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 50), Color.Black, 60), Color.White, 100)
        Dim c2 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 50), MediaUtilities.FromRgb(52, 52, 52), 60)
        Dim c3 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 50), Color.White, 60)

        Dim cb As New Drawing2D.ColorBlend()
        cb.Colors = {c1, c2, c3}
        cb.Positions = {0.0F, 0.25F, 1.0F}
        Dim b As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, cbound.Height - 1), c1, c3)
        b.InterpolationColors = cb
        b.GammaCorrection = True

        Pillbox(b, 2, New Rectangle(2, 2, cbound.Width - 4, cbound.Height - 4), g)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Normal layer: border pill inset one pixel, body pill inset two, then the gradient pill on
    ''' top. Each brush is disposed right after its pill is drawn.
    ''' </summary>
    Private Sub Normal(ByVal g As PaintEventArgs)
        Dim border As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60), Color.White, 100), Color.White, 60))
        Pillbox(border, 3, New Rectangle(1, 1, cbound.Width - 2, cbound.Height - 2), g)
        border.Dispose()

        Dim body As Brush = New SolidBrush(MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.White, 60), Color.Black, 60))
        Pillbox(body, 3, New Rectangle(2, 2, cbound.Width - 3, cbound.Height - 3), g)
        body.Dispose()

        Dim c1 As Color = MediaUtilities.SoftLightBlend(MediaUtilities.SoftLightBlend(tcolor, Color.Black, 60), Color.White, 100)
        Dim c2 As Color = MediaUtilities.SoftLightBlend(tcolor, MediaUtilities.FromRgb(52, 52, 52), 60)
        Dim c3 As Color = MediaUtilities.SoftLightBlend(tcolor, Color.White, 60)

        Dim cb As New Drawing2D.ColorBlend()
        cb.Colors = {c1, c2, c3}
        cb.Positions = {0.0F, 0.25F, 1.0F}
        Dim b As New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(0, cbound.Height - 1), c1, c3)
        b.InterpolationColors = cb
        b.GammaCorrection = True

        Pillbox(b, 2, New Rectangle(2, 2, cbound.Width - 4, cbound.Height - 4), g) ' BodyG
        b.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the tint and shadow flag for later calls, then paints in a fixed order: background
    ''' shell first, then exactly one state layer over it. A state value matching none of the
    ''' branches gets only the background.
    ''' </summary>
    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal tcolor As Color, ByVal TextFx As Boolean)
        Me.tcolor = tcolor
        Me.TextFx = TextFx

        Background(e, state)

        If state = States.Normal Then
            Normal(e)
        ElseIf state = States.MouseOver Then
            Me.Hover(e)
        ElseIf state = States.Focused Then
            Me.Focused(e)
        ElseIf state = States.MouseDown Then
            Me.Pressed(e)
        ElseIf state = States.Disabled Then
            Me.Disabled(e)
        End If

    End Sub


    ''' <summary>
    ''' Draws the caption centred both ways inside the control, trimmed with an ellipsis when it
    ''' does not fit. An optional translucent black shadow is drawn one pixel down and right of the
    ''' text.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim b As Brush
        Dim sf As New StringFormat
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisCharacter
        ' The decoded string is appended to the caption, so the combined string is what gets
        ' centred and trimmed.
        text &= StringCodec.StringDecoder.Decode("IAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgAA==")
        ' When pressed, the text and its shadow shift one pixel further down and right than in
        ' other states, so the caption appears pushed in. The layout width stays Width-2, so the
        ' right edge moves too.
        If s = States.MouseDown Then
            If Me.TextFx Then
                b = New System.Drawing.SolidBrush(Color.FromArgb(76, Color.Black))
                e.Graphics.DrawString(text, font, b, New System.Drawing.RectangleF(3, 3, cbound.Width - 2, cbound.Height - 2), sf)
                b.Dispose()
            End If

            b = New System.Drawing.SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New System.Drawing.RectangleF(2, 2, cbound.Width - 2, cbound.Height - 2), sf)
        ElseIf s = States.Disabled Then
            ' Disabled text uses the system GrayText colour and never gets a shadow, whatever
            ' TextFx holds.
            b = New System.Drawing.SolidBrush(Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, b, New System.Drawing.RectangleF(1, 1, cbound.Width - 2, cbound.Height - 2), sf)
        Else
            ' The shadow brush (alpha 76) is disposed at once because b is then reassigned to the
            ' foreground brush.
            If Me.TextFx Then
                b = New System.Drawing.SolidBrush(Color.FromArgb(76, Color.Black))
                e.Graphics.DrawString(text, font, b, New System.Drawing.RectangleF(2, 2, cbound.Width - 2, cbound.Height - 2), sf)
                b.Dispose()
            End If

            b = New System.Drawing.SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New System.Drawing.RectangleF(1, 1, cbound.Width - 2, cbound.Height - 2), sf)
        End If
        ' Disposes whichever foreground brush the chosen branch created; every branch assigns b
        ' before this point.
        b.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Places the image at its own size using a 5-pixel margin from the chosen edges, or centred on
    ''' an axis for Center and Middle alignments.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim xImage As Integer
        Dim yImage As Integer


        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                ' Centring rounds each half separately with Convert.ToInt32, which rounds .5 to
                ' even. For a 75-pixel-wide control and a 16-pixel image, 37.5 becomes 38 and 8
                ' stays 8, so x = 30.
                xImage = Convert.ToInt32(cbound.Width / 2) - Convert.ToInt32(Image.Width / 2)
                yImage = cbound.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                xImage = 5
                yImage = cbound.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                xImage = cbound.Width - Image.Width - 5
                yImage = cbound.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                xImage = Convert.ToInt32(cbound.Width / 2) - Convert.ToInt32(Image.Width / 2)
                yImage = Convert.ToInt32(cbound.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleLeft
                xImage = 5
                yImage = Convert.ToInt32(cbound.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleRight
                xImage = cbound.Width - Image.Width - 5
                yImage = Convert.ToInt32(cbound.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.TopCenter
                xImage = Convert.ToInt32(cbound.Width / 2) - Convert.ToInt32(Image.Width / 2)
                yImage = 5
            Case ContentAlignment.TopLeft
                xImage = 5
                yImage = 5
            Case ContentAlignment.TopRight
                xImage = cbound.Width - Image.Width - 5
                yImage = 5
        End Select

        ' Draw image
        e.Graphics.DrawImage(Image, New Point(xImage, yImage))
    End Sub

End Class
