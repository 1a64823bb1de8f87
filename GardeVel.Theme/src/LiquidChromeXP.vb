' Paints a rounded, layered button face in several states onto a PaintEventArgs surface, then
' draws its caption and image within the same stored rectangle. DrawTheme paints a rounded border,
' then one state-specific fill inset by a pixel or more, so the outer layers show as rings. Each
' layer goes through FillRoundRectangle, which fills four corner ellipses and a cross of two
' rectangles. DrawTheme also stores the text-effects flag that DrawText reads later, so DrawTheme
' should run first in each paint pass. All sizes come from the rectangle given to the constructor,
' which nothing else changes.
Imports System.Drawing.Drawing2D
Imports Media

Public Class LiquidChromeXP
    ''' <summary>
    ''' Set only in the constructor, so a resized owner needs a new instance. Most drawing uses only
    ''' its Width and Height and places shapes from (0,0).
    ''' </summary>
    Dim ownerBounds As Drawing.Rectangle
    ''' <summary>
    ''' Written by DrawTheme and read by DrawText, so DrawText uses the value from the most recent
    ''' DrawTheme call.
    ''' </summary>
    Dim textEffects As Boolean

    Sub New(Owner As Rectangle)
        ownerBounds = Owner
    End Sub

    ''' <summary>
    ''' Builds the rounded shape from four corner circles of diameter 2*radius and two overlapping
    ''' rectangles. For rect (0,0,100,30) with radius 4, the circles sit at (0,0), (0,21), (91,0)
    ''' and (91,21), each 8 by 8. The rectangles are (0,4,100,22) and (4,0,92,30).
    ''' </summary>
    Private Sub FillRoundRectangle(brush As Brush, radius As Integer, rect As Rectangle, e As PaintEventArgs)
        Dim _TopLeft As Point = New Point(rect.Left, rect.Top)
        Dim _TopRight As Point = New Point(rect.Left + rect.Width, rect.Top)
        Dim _BottomLeft As Point = New Point(rect.Left, rect.Top + rect.Height)
        Dim _BottomRight As Point = New Point(rect.Left + rect.Width, rect.Top + rect.Height)
        ' Anti-aliasing is on only for the corner circles. It is set back to Default before the
        ' straight fills so their edges stay sharp, and the mode is left at Default afterwards.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.FillEllipse(brush, New Rectangle(_TopLeft.X, _TopLeft.Y, radius * 2, radius * 2))
        ' The extra -1 moves the bottom and right circles one pixel inward.
        e.Graphics.FillEllipse(brush, New Rectangle(_BottomLeft.X, _BottomLeft.Y - radius * 2 - 1, radius * 2, radius * 2))
        e.Graphics.FillEllipse(brush, New Rectangle(_TopRight.X - radius * 2 - 1, _TopRight.Y, radius * 2, radius * 2))
        e.Graphics.FillEllipse(brush, New Rectangle(_BottomRight.X - radius * 2 - 1, _BottomRight.Y - radius * 2 - 1, radius * 2, radius * 2))
        e.Graphics.SmoothingMode = SmoothingMode.Default
        e.Graphics.FillRectangle(brush, New Rectangle(_TopLeft.X, _TopLeft.Y + radius, rect.Width, rect.Height - radius * 2))
        e.Graphics.FillRectangle(brush, New Rectangle(_TopLeft.X + radius, _TopLeft.Y, rect.Width - radius * 2, rect.Height))
    End Sub
    ''' <summary>
    ''' Fills the full rectangle as the outermost layer. Every state method then draws over it with
    ''' a smaller inset, so only a thin ring of this colour stays visible.
    ''' </summary>
    Private Sub DrawGlassBorder(e As System.Windows.Forms.PaintEventArgs, state As States)
        Dim brush As Brush
        If state = GardeVel.Theme.States.Disabled Then
            brush = New SolidBrush(MediaUtilities.FromRgb(&HC9, &HC7, &HBA))
        Else
            brush = New SolidBrush(MediaUtilities.FromRgb(35, 55, 85))
        End If
        FillRoundRectangle(brush, 4, New Rectangle(0, 0, ownerBounds.Width, ownerBounds.Height), e)
        brush.Dispose()
    End Sub
    Private Sub DrawGlassDisabled(e As System.Windows.Forms.PaintEventArgs)
        Dim brush As SolidBrush = New SolidBrush(MediaUtilities.FromRgb(245, 244, 234))
        ' Unlike the other layers, this one is offset by ownerBounds.Left and Top instead of a
        ' fixed 1. The two positions agree only when the stored rectangle starts at (0,0).
        FillRoundRectangle(brush, 3, New Rectangle(ownerBounds.Left + 1, ownerBounds.Top + 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        brush.Dispose()
    End Sub
    Private Sub DrawGlassFocused(e As System.Windows.Forms.PaintEventArgs)
        Dim Colorz As ColorBlend = New ColorBlend
        Dim brush As SolidBrush = New SolidBrush(MediaUtilities.FromRgb(&H99, &HD6, &HFF))
        ' Three solid rings in stepped sizes and radii build a blue glow. The gradient face is
        ' then drawn at inset 3, so part of each ring stays exposed.
        FillRoundRectangle(brush, 3, New Rectangle(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(0, 122, 204))
        FillRoundRectangle(brush, 3, New Rectangle(2, 2, ownerBounds.Width - 3, ownerBounds.Height - 3), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(0, 153, 255))
        FillRoundRectangle(brush, 2, New Rectangle(2, 2, ownerBounds.Width - 4, ownerBounds.Height - 4), e)
        brush.Dispose()
        Dim _SysFaceColour = MediaUtilities.FromRgb(238, 240, 241)
        Dim _SysShadowColour = MediaUtilities.FromRgb(206, 209, 214)
        Dim _ThreeDHilightColour = Color.White
        ' The two end colours given here are replaced by InterpolationColors below. For a height
        ' of 30 the gradient runs from y=1 to y=29, and the shadow colour is reached at y = 1 +
        ' 0.75*28 = 22, then it lightens to white at the bottom.
        Dim _Gradient = New LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), _SysFaceColour, _SysShadowColour)
        Colorz.Colors = {_SysFaceColour, _SysShadowColour, _ThreeDHilightColour}
        Colorz.Positions = {0, 3 / 4, 1}
        _Gradient.InterpolationColors = Colorz
        _Gradient.GammaCorrection = True
        FillRoundRectangle(_Gradient, 1, New Rectangle(3, 3, ownerBounds.Width - 6, ownerBounds.Height - 6), e)
        _Gradient.Dispose()
    End Sub
    ''' <summary>
    ''' A white ring, then a grey ring, then the gradient face at inset 2 with radius 2. This leaves
    ''' a thinner frame than the hot and focused states.
    ''' </summary>
    Private Sub DrawGlassNormal(e As System.Windows.Forms.PaintEventArgs)
        Dim Colorz As ColorBlend = New ColorBlend
        Dim brush As SolidBrush = New SolidBrush(Color.White)
        FillRoundRectangle(brush, 3, New Rectangle(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(185, 185, 185))
        FillRoundRectangle(brush, 3, New Rectangle(2, 2, ownerBounds.Width - 3, ownerBounds.Height - 3), e)
        brush.Dispose()
        Dim _SysFaceColour = MediaUtilities.FromRgb(238, 240, 241)
        Dim _SysShadowColour = MediaUtilities.FromRgb(206, 209, 214)
        Dim _ThreeDHilightColour = Color.White
        Dim _Gradient = New LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), _SysFaceColour, _ThreeDHilightColour)
        Colorz.Colors = {_SysFaceColour, _SysShadowColour, _ThreeDHilightColour}
        Colorz.Positions = {0, 3 / 4, 1}
        _Gradient.InterpolationColors = Colorz
        _Gradient.GammaCorrection = True
        FillRoundRectangle(_Gradient, 2, New Rectangle(2, 2, ownerBounds.Width - 4, ownerBounds.Height - 4), e)
        _Gradient.Dispose()
    End Sub
    ''' <summary>
    ''' Uses a plain two-colour gradient with no ColorBlend, running from the darker colour at the
    ''' top to the lighter one at the bottom.
    ''' </summary>
    Private Sub DrawGlassPressed(e As System.Windows.Forms.PaintEventArgs)
        Dim brush As SolidBrush = New SolidBrush(MediaUtilities.FromRgb(&H89, &H8D, &H92))
        FillRoundRectangle(brush, 3, New Rectangle(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(&HFF, &HFF, &HFF))
        FillRoundRectangle(brush, 3, New Rectangle(2, 2, ownerBounds.Width - 3, ownerBounds.Height - 3), e)
        brush.Dispose()
        Dim _SysFaceColour = MediaUtilities.FromRgb(170, 175, 185)
        Dim _SysShadowColour = MediaUtilities.FromRgb(230, 232, 234)
        Dim _Gradient = New LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), _SysFaceColour, _SysShadowColour)
        _Gradient.GammaCorrection = True
        FillRoundRectangle(_Gradient, 1, New Rectangle(2, 2, ownerBounds.Width - 4, ownerBounds.Height - 4), e)
        _Gradient.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same layer layout as DrawGlassFocused, using orange rings and a slightly lighter
    ''' gradient face.
    ''' </summary>
    Private Sub DrawGlassHot(e As System.Windows.Forms.PaintEventArgs)
        Dim Colorz As ColorBlend = New ColorBlend
        Dim brush As SolidBrush = New SolidBrush(MediaUtilities.FromRgb(&HFF, &HD6, &H99))
        FillRoundRectangle(brush, 3, New Rectangle(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(&HCC, &H7A, 0))
        FillRoundRectangle(brush, 3, New Rectangle(2, 2, ownerBounds.Width - 3, ownerBounds.Height - 3), e)
        brush.Dispose()
        brush = New SolidBrush(MediaUtilities.FromRgb(&HFF, &H99, 0))
        FillRoundRectangle(brush, 2, New Rectangle(2, 2, ownerBounds.Width - 4, ownerBounds.Height - 4), e)
        brush.Dispose()
        Dim _SysFaceColour = MediaUtilities.FromRgb(243, 244, 245)
        Dim _SysShadowColour = MediaUtilities.FromRgb(218, 221, 224)
        Dim _ThreeDHilightColour = Color.White
        Dim _Gradient = New LinearGradientBrush(New Point(0, 1), New Point(0, ownerBounds.Height - 1), _SysFaceColour, _SysShadowColour)
        Colorz.Colors = {_SysFaceColour, _SysShadowColour, _ThreeDHilightColour}
        Colorz.Positions = {0, 3 / 4, 1}
        _Gradient.InterpolationColors = Colorz
        _Gradient.GammaCorrection = True
        FillRoundRectangle(_Gradient, 1, New Rectangle(3, 3, ownerBounds.Width - 6, ownerBounds.Height - 6), e)
        _Gradient.Dispose()
    End Sub

    ''' <summary>
    ''' The border is drawn first because each state method paints over its interior. A state
    ''' outside the five handled values leaves only the border.
    ''' </summary>
    Public Sub DrawTheme(e As System.Windows.Forms.PaintEventArgs, state As States, textfx As Boolean)
        DrawGlassBorder(e, state)
        textEffects = textfx
        If state = States.Normal Then
            DrawGlassNormal(e)
        ElseIf state = States.MouseOver Then
            DrawGlassHot(e)
        ElseIf state = States.Focused Then
            DrawGlassFocused(e)
        ElseIf state = States.MouseDown Then
            DrawGlassPressed(e)
        ElseIf state = States.Disabled Then
            DrawGlassDisabled(e)
        End If
    End Sub
    ''' <summary>
    ''' Centres the text on both axes in a box about the size of the owner, and trims overflow with
    ''' an ellipsis. Each pass draws a half-transparent white copy one pixel down-right of the main
    ''' text when effects are on, which gives an embossed look.
    ''' </summary>
    Public Sub DrawText(e As System.Windows.Forms.PaintEventArgs, s As States, text As String, font As System.Drawing.Font, forecolor As System.Drawing.Color)
        Dim brush As Brush
        Dim stringFormat As New StringFormat
        stringFormat.LineAlignment = StringAlignment.Center
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.Trimming = StringTrimming.EllipsisCharacter
        text = text & StringCodec.StringDecoder.Decode("IAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgAA==")

        ' The pressed state draws both passes one pixel further down-right than the normal state,
        ' at (2,2) and (3,3), so the caption appears to sink with the face.
        If s = States.MouseDown Then
            If textEffects Then
                brush = New SolidBrush(Color.FromArgb(128, Color.White))
                e.Graphics.DrawString(text, font, brush, New RectangleF(3, 3, ownerBounds.Width - 2, ownerBounds.Height - 2), stringFormat)
                brush.Dispose()
            End If
            brush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, brush, New RectangleF(2, 2, ownerBounds.Width - 2, ownerBounds.Height - 2), stringFormat)
        ElseIf s = States.Disabled Then
            brush = New SolidBrush(Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, brush, New RectangleF(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), stringFormat)
        Else
            If textEffects Then
                brush = New SolidBrush(Color.FromArgb(128, Color.White))
                e.Graphics.DrawString(text, font, brush, New RectangleF(2, 2, ownerBounds.Width - 2, ownerBounds.Height - 2), stringFormat)
                brush.Dispose()
            End If
            brush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, brush, New RectangleF(1, 1, ownerBounds.Width - 2, ownerBounds.Height - 2), stringFormat)

        End If
        ' Each branch leaves brush holding its last SolidBrush, and that brush is released here.
        ' Brushes used for the effect pass are released inside their own branch.
        brush.Dispose()
        stringFormat.Dispose()
    End Sub
    ''' <summary>
    ''' Places the image with a 5-pixel margin from the chosen edges, or centres it on an axis. For
    ''' example, with width 75 and image width 16, CInt(37.5) gives 38 by banker's rounding and
    ''' CInt(8) gives 8, so the image starts at x=30.
    ''' </summary>
    Public Sub DrawImage(e As System.Windows.Forms.PaintEventArgs, Image As System.Drawing.Image, ImageAlign As System.Drawing.ContentAlignment)
        ' If ImageAlign matches none of the nine cases, w and h keep their default 0 and the image
        ' is drawn at the top-left corner.
        Dim w, h As Integer
        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                w = CInt(ownerBounds.Width / 2) - CInt(Image.Width / 2)
                h = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                w = 5
                h = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                ' A right or bottom position can become negative when the image is larger than the
                ' owner less the margin. The image is then drawn partly outside the visible area.
                w = ownerBounds.Width - Image.Width - 5
                h = ownerBounds.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                w = CInt(ownerBounds.Width / 2) - CInt(Image.Width / 2)
                h = CInt(ownerBounds.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.MiddleLeft
                w = 5
                h = CInt(ownerBounds.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.MiddleRight
                w = ownerBounds.Width - Image.Width - 5
                h = CInt(ownerBounds.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.TopCenter
                w = CInt(ownerBounds.Width / 2) - CInt(Image.Width / 2)
                h = 5
            Case ContentAlignment.TopLeft
                w = 5
                h = 5
            Case ContentAlignment.TopRight
                w = ownerBounds.Width - Image.Width - 5
                h = 5
        End Select
        e.Graphics.DrawImage(Image, New Point(w, h))
    End Sub
End Class
