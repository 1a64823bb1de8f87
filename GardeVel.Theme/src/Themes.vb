' Paints button-like controls during a Paint event in two styles, each bound at construction to
' the control's rectangle. Aqua fills a rounded capsule body with vertical gradients derived from
' a theme color, laid over a border-colored capsule. Hover3D draws no background, only thin light
' and dark edge lines and a dotted focus box over whatever was already painted. In both classes
' DrawTheme must run before DrawText, because DrawTheme stores the text-shadow flag that DrawText
' later reads. Aqua's DrawTheme also stores the theme color that every fill helper uses, and
' DrawImage places an image with a fixed 5-pixel margin.
Imports Media

#Region "Aqua"
Public Class Aqua
    ''' <summary>
    ''' Set only in the constructor and used for every size and offset, so the painter keeps drawing
    ''' at the old size if the control is resized without a new instance.
    ''' </summary>
    Dim Dimension As Drawing.Rectangle
    ''' <summary>
    ''' Stored by DrawTheme and read by DrawText to decide whether a translucent black copy of the
    ''' text is drawn one pixel down and right as a shadow.
    ''' </summary>
    Dim T_fx As Boolean
    ''' <summary>
    ''' Theme color from the latest DrawTheme call; the enabled border color and every gradient stop
    ''' are derived from it.
    ''' </summary>
    Dim MainColor As Color
    Public Sub New(ByVal Owner As Drawing.Rectangle)
        Dimension = Owner
    End Sub
    ''' <summary>
    ''' Fills e as a capsule: a circle at each end whose diameter is the short side, joined by a
    ''' rectangle. For a 100 by 20 rectangle at 0,0 the caps cover x 0 to 20 and 80 to 100, and the
    ''' middle starts at 0 + 20 / 2 = 10 with width 80, overlapping the inner half of each cap. A
    ''' square becomes a single circle. Only the circles use high-quality smoothing, so the straight
    ''' top and bottom edges of the middle are not antialiased.
    ''' </summary>
    Private Sub FillCirc(ByVal b As Drawing.Brush, ByVal e As Drawing.Rectangle, ByVal g As PaintEventArgs)
        If e.Width > e.Height Then
            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality ' Round corners
            g.Graphics.FillEllipse(b, New Rectangle(e.Left, e.Top, e.Height, e.Height)) ' Left cap
            g.Graphics.FillEllipse(b, New Rectangle(e.Left + e.Width - e.Height, e.Top, e.Height, e.Height)) ' Right Cap
            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
            ' The / operator gives a Double that is rounded half to even when converted to
            ' Integer, so an odd height of 23 gives an offset of 11.5, which becomes 12.
            g.Graphics.FillRectangle(b, New Rectangle(e.Left + e.Height / 2, e.Top, e.Width - e.Height, e.Height)) ' middle
        ElseIf e.Width < e.Height Then ' Vertical rounding
            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.Graphics.FillEllipse(b, New Rectangle(e.Left, e.Top, e.Width, e.Width))
            g.Graphics.FillEllipse(b, New Rectangle(e.Left, e.Top + e.Height - e.Width, e.Width, e.Width))

            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
            ' Vertical case mirrors the horizontal one: the caps sit at the top and bottom with
            ' diameter Width, and the middle starts Width / 2 below Top.
            g.Graphics.FillRectangle(b, New Rectangle(e.Left, e.Top + e.Width / 2, e.Width, e.Height - e.Width))
        ElseIf e.Width = e.Height Then
            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.Graphics.FillEllipse(b, e)
            g.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
        End If
    End Sub
    ''' <summary>
    ''' Fills the whole rectangle with the border color. The state painters then fill a shape inset
    ''' by one pixel on every side, so a one-pixel ring of this color stays visible around the body.
    ''' Disabled uses a fixed color; the other states derive the color from MainColor, so MainColor
    ''' must already be set.
    ''' </summary>
    Private Sub DrawBorder(ByVal b As PaintEventArgs, ByVal e As States)
        Dim n As Drawing.Brush
        If e = States.Disabled Then
            n = New SolidBrush(MediaUtilities.FromRgb(201, 199, 186))
        Else
            n = New Drawing.SolidBrush(MediaUtilities.LightenDarkenMix(Drawing.Color.Black, MainColor, 70))
        End If
        FillCirc(n, New Rectangle(0, 0, Dimension.Width, Dimension.Height), b)
        n.Dispose()
    End Sub
    ''' <summary>
    ''' The disabled body is a flat fill with a fixed color that ignores MainColor.
    ''' </summary>
    Private Sub Draw_Disabled(ByVal b As PaintEventArgs)
        Dim mainbrush As New System.Drawing.SolidBrush(MediaUtilities.FromRgb(245, 244, 234))
        FillCirc(mainbrush, New Rectangle(Dimension.Left + 1, Dimension.Top + 1, Dimension.Width - 2, Dimension.Height - 2), b)
        mainbrush.Dispose()
    End Sub
    ''' <summary>
    ''' Focused looks the same as Normal.
    ''' </summary>
    Private Sub Draw_Focused(ByVal b As PaintEventArgs)
        DrawNormal(b)
    End Sub
    ''' <summary>
    ''' The gradient runs top to bottom, with the derived color at both edges and MainColor in the
    ''' middle. InterpolationColors replaces the two colors passed to the brush constructor, and its
    ''' Positions must begin at 0, end at 1 and match the number of colors.
    ''' </summary>
    Private Sub Draw_MouseDown(ByVal b As PaintEventArgs)
        Dim bl As New Drawing2D.ColorBlend()
        bl.Colors = New Drawing.Color() {MediaUtilities.LightenDarkenMix(Drawing.Color.Black, MainColor, 25), MainColor, MediaUtilities.LightenDarkenMix(Drawing.Color.Black, MainColor, 25)}
        bl.Positions = New Single() {0.0F, 0.5F, 1.0F}
        Dim bck As New Drawing2D.LinearGradientBrush(New Point(Dimension.Left + 1, Dimension.Top), New Point(Dimension.Left + 1, Dimension.Top + Dimension.Height - 1), MediaUtilities.LightenDarkenMix(Drawing.Color.Black, MainColor, 25), MediaUtilities.LightenDarkenMix(Drawing.Color.Black, MainColor, 25))
        bck.InterpolationColors = bl
        FillCirc(bck, New Rectangle(Dimension.Left + 1, Dimension.Top + 1, Dimension.Width - 2, Dimension.Height - 2), b)
        bck.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same two-pass layout as DrawNormal, but every stop is derived from flat1, which is
    ''' MainColor put through a soft-light blend with white at 60. The hover body is therefore built
    ''' from that shifted color instead of MainColor itself. flat1 is not used as a stop.
    ''' </summary>
    Private Sub Draw_Hover(ByVal b As PaintEventArgs)
        Dim blend As New System.Drawing.Drawing2D.ColorBlend()
        Dim flat1 As Color = MediaUtilities.SoftLightBlend(MainColor, System.Drawing.Color.White, 60)
        Dim flat2 As Color = MediaUtilities.LightenDarkenMix(System.Drawing.Color.White, MediaUtilities.SoftLightBlend(flat1, Drawing.Color.Black, 100), 40)
        Dim flat3 As Color = MediaUtilities.LightenDarkenMix(System.Drawing.Color.White, MediaUtilities.SoftLightBlend(flat1, MediaUtilities.FromRgb(64, 64, 64), 100), 20)
        Dim flat4 As Color = MediaUtilities.SoftLightBlend(flat1, MediaUtilities.FromRgb(128, 128, 128), 100)
        Dim flat5 As Color = MediaUtilities.SoftLightBlend(flat1, MediaUtilities.FromRgb(192, 192, 192), 100)
        Dim flat6 As Color = MediaUtilities.OverlayBlend(MediaUtilities.SoftLightBlend(flat1, System.Drawing.Color.White, 100), System.Drawing.Color.White, 75)
        blend.Colors = New System.Drawing.Color() {flat2, flat3, flat4, flat5, flat6}
        blend.Positions = New Single() {0.0F, 0.25F, 0.5F, 0.75F, 1.0F}
        Dim bck As New Drawing2D.LinearGradientBrush(New Point(Dimension.Left + 1, Dimension.Top), New Point(Dimension.Left + 1, Dimension.Top + Dimension.Height - 1), flat2, flat6)
        bck.InterpolationColors = blend
        FillCirc(bck, New Rectangle(Dimension.Left + 1, Dimension.Top + 1, Dimension.Width - 2, Dimension.Height - 2), b)
        bck.Dispose()
        ' Mask
        flat3 = Drawing.Color.White
        ' The second pass reuses the blend object with white as the first of four stops and fills
        ' a capsule inset four pixels per side over the first fill.
        blend.Colors = New Drawing.Color() {flat3, flat4, flat5, flat6}
        blend.Positions = New Single() {0.0F, 0.5F, 0.75F, 1.0F}
        bck = New Drawing2D.LinearGradientBrush(New Point(Dimension.Left + 1, Dimension.Top), New Point(Dimension.Left + 1, Dimension.Top + Dimension.Height - 1), flat3, flat6)
        bck.InterpolationColors = blend
        FillCirc(bck, New Rectangle(Dimension.Left + 4, Dimension.Top + 4, Dimension.Width - 8, Dimension.Height - 8), b)
        bck.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the body, inset one pixel, with five stops derived from MainColor at quarter
    ''' intervals. A second, smaller capsule inset four pixels is then painted with a gradient that
    ''' starts at pure white. This leaves a 3-pixel band of the first gradient around the inner one;
    ''' for a 100 by 30 button the inner fill covers 4,4 to 96,26.
    ''' </summary>
    Private Sub DrawNormal(ByVal b As PaintEventArgs)
        Dim blend As New System.Drawing.Drawing2D.ColorBlend()
        Dim flat1 As Color = MediaUtilities.LightenDarkenMix(System.Drawing.Color.White, MediaUtilities.SoftLightBlend(MainColor, System.Drawing.Color.Black, 100), 40)
        Dim flat2 As Color = MediaUtilities.LightenDarkenMix(System.Drawing.Color.White, MediaUtilities.SoftLightBlend(MainColor, MediaUtilities.FromRgb(64, 64, 64), 100), 20)
        Dim flat3 As Color = MediaUtilities.SoftLightBlend(MainColor, MediaUtilities.FromRgb(128, 128, 128), 100)
        Dim flat4 As Color = MediaUtilities.SoftLightBlend(MainColor, MediaUtilities.FromRgb(192, 192, 192), 100)
        Dim flat5 As Color = MediaUtilities.OverlayBlend(MediaUtilities.SoftLightBlend(MainColor, System.Drawing.Color.White, 100), System.Drawing.Color.White, 75)
        blend.Colors = New System.Drawing.Color() {flat1, flat2, flat3, flat4, flat5}
        blend.Positions = New Single() {0.0F, 0.25F, 0.5F, 0.75F, 1.0F}
        Dim bck As New Drawing2D.LinearGradientBrush(New Point(Dimension.Left + 1, Dimension.Top), New Point(Dimension.Left + 1, Dimension.Top + Dimension.Height - 1), flat1, flat5)
        bck.InterpolationColors = blend
        FillCirc(bck, New Rectangle(Dimension.Left + 1, Dimension.Top + 1, Dimension.Width - 2, Dimension.Height - 2), b)
        bck.Dispose()
        ' glow
        flat2 = Color.White
        ' Reassigning flat2 changes only the first stop of the inner gradient; flat3 to flat5 keep
        ' their first-pass values.
        blend.Colors = New System.Drawing.Color() {flat2, flat3, flat4, flat5}
        blend.Positions = New Single() {0.0F, 0.5F, 0.75F, 1.0F}
        bck = New Drawing2D.LinearGradientBrush(New Point(Dimension.Left + 1, Dimension.Top), New Point(Dimension.Left + 1, Dimension.Top + Dimension.Height - 1), flat2, flat5)
        bck.InterpolationColors = blend
        FillCirc(bck, New Rectangle(Dimension.Left + 4, Dimension.Top + 4, Dimension.Width - 8, Dimension.Height - 8), b)
        bck.Dispose()
    End Sub

    ''' <summary>
    ''' Entry point for painting the body. MainColor is assigned before DrawBorder because the
    ''' border color is derived from it. The border is painted first so the state fill lands on top
    ''' of it, and a state not matched below leaves only the border-colored capsule.
    ''' </summary>
    Public Sub DrawTheme(e As Windows.Forms.PaintEventArgs, state As States, ByVal textfx As Boolean, ByVal themecolor As Color)
        MainColor = themecolor
        DrawBorder(e, state)
        ' T_fx is only stored here; it takes effect when DrawText runs afterwards.
        T_fx = textfx
        If state = States.Normal Then
            DrawNormal(e)
        ElseIf state = States.MouseOver Then
            Draw_Hover(e)
        ElseIf state = States.Focused Then
            Draw_Focused(e)
        ElseIf state = States.MouseDown Then
            Draw_MouseDown(e)
        ElseIf state = States.Disabled Then
            Draw_Disabled(e)
        End If
    End Sub

    ''' <summary>
    ''' Draws text centered on both axes and trimmed with an ellipsis, in a box offset 1 pixel
    ''' normally and 2 pixels when pressed, so the text sinks by one pixel on MouseDown. When T_fx
    ''' is set, a black copy at alpha 89 of 255 is drawn first, one pixel further down and right, as
    ''' a drop shadow.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim b As Brush
        Dim strngFormat As StringFormat = New System.Drawing.StringFormat()
        strngFormat.LineAlignment = StringAlignment.Center
        strngFormat.Alignment = StringAlignment.Center
        strngFormat.Trimming = StringTrimming.EllipsisCharacter
        If s = States.MouseDown Then
            ' MouseDown
            If T_fx Then
                b = New SolidBrush(Drawing.Color.FromArgb(89, Drawing.Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(3, 3, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
                b.Dispose()
            End If
            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        ElseIf s = States.Disabled Then
            ' Disabled
            b = New SolidBrush(Drawing.Color.FromKnownColor(KnownColor.GrayText))
            ' Disabled text always uses the system GrayText color with no shadow, ignoring
            ' forecolor and T_fx.
            e.Graphics.DrawString(text, font, b, New Drawing.RectangleF(1, 1, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        Else
            ' normal
            If T_fx Then
                b = New SolidBrush(Drawing.Color.FromArgb(89, Drawing.Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
                b.Dispose()
            End If
            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(1, 1, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        End If
        ' Disposes the last brush created by whichever branch ran; shadow brushes are disposed
        ' inside their own branches.
        b.Dispose()
        strngFormat.Dispose()
    End Sub
    ''' <summary>
    ''' Computes the image's top-left corner from the alignment. Edge alignments sit 5 pixels from
    ''' the matching side. Centered axes use half the control size minus half the image size, each
    ''' half rounded to even by Convert.ToInt32: a width of 75 with a 16-wide image gives 38 - 8 =
    ''' 30. An alignment not listed leaves both coordinates at 0, and an image larger than the
    ''' control gets negative coordinates.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, Image As Drawing.Image, ImageAlign As ContentAlignment)
        Dim imgWidth, imgHeight As Integer
        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                imgWidth = 5
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleLeft
                imgWidth = 5
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.TopCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = 5
            Case ContentAlignment.TopLeft
                imgWidth = 5
                imgHeight = 5
            Case ContentAlignment.TopRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = 5
        End Select
        e.Graphics.DrawImage(Image, New Point(imgWidth, imgHeight))
    End Sub
End Class

''' <summary>
''' Paints only one-pixel edges and a dotted focus rectangle, so it depends on whatever background
''' was drawn before it. The Normal and Disabled states draw nothing.
''' </summary>
Public Class Hover3D
    Dim Dimension As Rectangle
    Dim t_fx As Boolean
    ''' <summary>
    ''' Stored by DrawTheme. Hover and MouseDown add the dotted focus rectangle only when this is
    ''' set, while the Focused state always draws it.
    ''' </summary>
    Dim isFocused As Boolean
    Public Sub New(Owner As Rectangle)
        Dimension = Owner
    End Sub
    ''' <summary>
    ''' The dotted rectangle starts 3 pixels in. DrawRectangle covers width plus one pixel, so Width
    ''' - 7 ends it at Width - 4, leaving 3 pixels on the right as well; for a 100-wide control it
    ''' spans x 3 to 96. Faint white top and left lines plus faint black bottom and right lines give
    ''' a slight raised edge.
    ''' </summary>
    Private Sub Draw_Focused(ByVal b As PaintEventArgs)
        Dim sp As New Pen(Drawing.Color.FromArgb(128, Drawing.Color.Black))
        sp.DashStyle = Drawing2D.DashStyle.Dot
        b.Graphics.DrawRectangle(sp, Dimension.Left + 3, Dimension.Top + 3, Dimension.Width - 7, Dimension.Height - 7)
        sp.Dispose()
        ' highlight
        b.Graphics.DrawLine(New Pen(Color.FromArgb(64, Color.White)), Dimension.Left, Dimension.Top, Dimension.Left + Dimension.Width, Dimension.Top)
        b.Graphics.DrawLine(New Pen(Color.FromArgb(64, Color.White)), Dimension.Left, Dimension.Top, Dimension.Left, Dimension.Top + Dimension.Height)
        ' shadow
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(26, Drawing.Color.Black)), Dimension.Left, Dimension.Top + Dimension.Height - 1, Dimension.Left + Dimension.Width, Dimension.Top + Dimension.Height - 1)
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(26, Drawing.Color.Black)), Dimension.Left + Dimension.Width - 1, Dimension.Top, Dimension.Left + Dimension.Width - 1, Dimension.Top + Dimension.Height)
    End Sub
    ''' <summary>
    ''' Reverses the hover edges, dark on top and left and light on bottom and right, so the control
    ''' reads as sunken. It adds a nearly transparent black wash at alpha 6 over the whole area.
    ''' </summary>
    Private Sub Draw_MouseDown(ByVal b As PaintEventArgs)
        ' top and left edges
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(38, Drawing.Color.Black)), Dimension.Left, Dimension.Top, Dimension.Left + Dimension.Width, Dimension.Top)
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(38, Drawing.Color.Black)), Dimension.Left, Dimension.Top, Dimension.Left, Dimension.Top + Dimension.Height)
        ' bottom and right edges
        b.Graphics.DrawLine(New Pen(Color.FromArgb(166, Color.White)), Dimension.Left, Dimension.Top + Dimension.Height - 1, Dimension.Left + Dimension.Width, Dimension.Top + Dimension.Height - 1)
        b.Graphics.DrawLine(New Pen(Color.FromArgb(166, Color.White)), Dimension.Left + Dimension.Width - 1, Dimension.Top, Dimension.Left + Dimension.Width - 1, Dimension.Top + Dimension.Height)
        ' Shade
        b.Graphics.FillRectangle(New SolidBrush(Drawing.Color.FromArgb(6, Drawing.Color.Black)), Dimension.Left, Dimension.Top, Dimension.Width, Dimension.Height)
        If isFocused Then
            Dim sp As New Pen(Color.FromArgb(128, Color.Black))
            sp.DashStyle = Drawing2D.DashStyle.Dot
            b.Graphics.DrawRectangle(sp, Dimension.Left + 3, Dimension.Top + 3, Dimension.Width - 7, Dimension.Height - 7)
            sp.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Draws the focus box first, then edges stronger than Focused: white at alpha 191 and black at
    ''' alpha 89.
    ''' </summary>
    Private Sub Draw_Hover(ByVal b As PaintEventArgs)
        If isFocused Then
            Dim sp As New Pen(Color.FromArgb(128, Color.Black))
            sp.DashStyle = Drawing2D.DashStyle.Dot
            b.Graphics.DrawRectangle(sp, Dimension.Left + 3, Dimension.Top + 3, Dimension.Width - 7, Dimension.Height - 7)
            sp.Dispose()
        End If
        ' highlight
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(191, Drawing.Color.White)), Dimension.Left, Dimension.Top, Dimension.Left + Dimension.Width, Dimension.Top)
        b.Graphics.DrawLine(New Pen(Drawing.Color.FromArgb(191, Drawing.Color.White)), Dimension.Left, Dimension.Top, Dimension.Left, Dimension.Top + Dimension.Height)
        ' shadow
        b.Graphics.DrawLine(New System.Drawing.Pen(Drawing.Color.FromArgb(89, Color.Black)), Dimension.Left, Dimension.Top + Dimension.Height - 1, Dimension.Left + Dimension.Width, Dimension.Top + Dimension.Height - 1)
        b.Graphics.DrawLine(New System.Drawing.Pen(Drawing.Color.FromArgb(89, Color.Black)), Dimension.Left + Dimension.Width - 1, Dimension.Top, Dimension.Left + Dimension.Width - 1, Dimension.Top + Dimension.Height)
    End Sub

    ''' <summary>
    ''' Stores both flags before dispatching. DrawText reads t_fx, so this must be called first each
    ''' paint.
    ''' </summary>
    Public Sub DrawTheme(e As Windows.Forms.PaintEventArgs, state As States, ByVal textfx As Boolean, ByVal focused As Boolean)
        t_fx = textfx
        isFocused = focused
        If state = States.MouseOver Then
            Draw_Hover(e)
        ElseIf state = States.Focused Then
            Draw_Focused(e)
        ElseIf state = States.MouseDown Then
            Draw_MouseDown(e)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same layout, offsets and Disabled handling as Aqua.DrawText, but the shadow uses a
    ''' much lighter alpha of 38.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim b As Brush
        Dim strngFormat As StringFormat = New System.Drawing.StringFormat()
        strngFormat.LineAlignment = StringAlignment.Center
        strngFormat.Alignment = StringAlignment.Center
        strngFormat.Trimming = StringTrimming.EllipsisCharacter
        If s = States.MouseDown Then
            ' MouseDown
            If t_fx Then
                b = New SolidBrush(Drawing.Color.FromArgb(38, Drawing.Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(3, 3, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
                b.Dispose()
            End If
            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        ElseIf s = States.Disabled Then
            ' Disabled
            b = New SolidBrush(Drawing.Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, b, New Drawing.RectangleF(1, 1, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        Else
            ' normal
            If t_fx Then
                b = New SolidBrush(Drawing.Color.FromArgb(38, Drawing.Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
                b.Dispose()
            End If
            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(1, 1, Dimension.Width - 2, Dimension.Height - 2), strngFormat)
        End If
        b.Dispose()
        strngFormat.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same placement rules as Aqua.DrawImage, including 0,0 for an unlisted alignment.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, Image As Drawing.Image, ImageAlign As ContentAlignment)
        Dim imgWidth, imgHeight As Integer
        Select Case ImageAlign
            Case ContentAlignment.BottomCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft
                imgWidth = 5
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.BottomRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = Dimension.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleLeft
                imgWidth = 5
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.MiddleRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = Convert.ToInt32(Dimension.Height / 2) - Convert.ToInt32(Image.Height / 2)
            Case ContentAlignment.TopCenter
                imgWidth = Convert.ToInt32(Dimension.Width / 2) - Convert.ToInt32(Image.Width / 2)
                imgHeight = 5
            Case ContentAlignment.TopLeft
                imgWidth = 5
                imgHeight = 5
            Case ContentAlignment.TopRight
                imgWidth = Dimension.Width - Image.Width - 5
                imgHeight = 5
        End Select
        e.Graphics.DrawImage(Image, New Point(imgWidth, imgHeight))
    End Sub
End Class
#End Region
