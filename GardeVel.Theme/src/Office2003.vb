' Paints a button-like control's background, caption and image in a gradient style, working inside
' the rectangle given at construction. DrawTheme stores the shadow flag, focus flag and base
' colour in fields, then picks one of four private painters by state. DrawText reads the stored
' shadow flag, so DrawTheme must run first in each paint for the current setting to apply. All
' colours come from the base colour through MediaUtilities mix, overlay and invert calls.
Imports System.Drawing.Drawing2D
Imports Media

Public Class Office2003
    ''' <summary>
    ''' Copied at construction; Rectangle is a structure, so later changes to the owner's bounds are
    ''' not seen here. The fills use its Left and Top, but DrawText and DrawImage use only its Width
    ''' and Height, measured from the graphics origin.
    ''' </summary>
    Dim Area As Rectangle
    ''' <summary>
    ''' These three fields are overwritten by each DrawTheme call and read afterwards by the
    ''' painters and DrawText.
    ''' </summary>
    Dim TextShadow As Boolean
    Dim Focus As Boolean
    Dim BaseColor As Color

    Sub New(ByVal Owner As Rectangle)
        Area = Owner
    End Sub

    ''' <summary>
    ''' Repeats DrawNormal's gradient and edge lines with a fainter highlight (alpha 64 instead of
    ''' 89) and adds the dotted rectangle. The Focused state gets that rectangle whatever the Focus
    ''' field holds.
    ''' </summary>
    Private Sub DrawFocused(ByVal e As PaintEventArgs)
        Dim CBTL As New ColorBlend
        Dim Big, Top, Base As Color
        Big = MediaUtilities.OverlayBlend(MediaUtilities.MixColors(Color.White, BaseColor, 55), Color.White, 60)
        Top = MediaUtilities.MixColors(Color.White, BaseColor, 55)
        Base = MediaUtilities.MixColors(Color.Black, Top, 15)
        CBTL.Colors = {Big, Top, Base}
        ' The three stops replace the two constructor colours. For a height of 24, the top row
        ' gets Big, row 12 gets Top and the bottom row gets Base, with linear blends between them.
        CBTL.Positions = {0.0!, 0.5!, 1}
        Dim CBT As New Drawing2D.LinearGradientBrush(New Point(0, Area.Top), New Point(0, Area.Top + Area.Height), Big, Base)
        CBT.InterpolationColors = CBTL
        e.Graphics.FillRectangle(CBT, Area.Left, Area.Top, Area.Width, Area.Height)
        CBT.Dispose()
        Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
        DotPen.DashStyle = Drawing2D.DashStyle.Dot
        ' DrawRectangle covers width+1 pixels, so an offset of 3 and a size reduction of 7 leave a
        ' 3-pixel gap on each side. For a width of 80 the dots run from column 3 to 76, and the
        ' last column is 79.
        e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
        DotPen.Dispose()
        ' White goes on the top and left edges and black on the bottom and right. The dark lines
        ' sit at Height - 1 and Width - 1 so they stay inside the area.
        e.Graphics.DrawLine(New Pen(Color.FromArgb(64, Color.White)), Area.Left, Area.Top, Area.Left + Area.Width, Area.Top)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(64, Color.White)), Area.Left, Area.Top, Area.Left, Area.Top + Area.Height)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(26, Color.Black)), Area.Left, Area.Top + Area.Height - 1, Area.Left + Area.Width, Area.Top + Area.Height - 1)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(26, Color.Black)), Area.Left + Area.Width - 1, Area.Top, Area.Left + Area.Width - 1, Area.Top + Area.Height)
    End Sub

    ''' <summary>
    ''' Starts from a colour derived from the inverted base colour. The fill runs from its overlay
    ''' with black at the top edge to its overlay with white at the bottom, inside a one-pixel
    ''' border. The dotted rectangle is added only when focused was True.
    ''' </summary>
    Private Sub DrawDown(ByVal e As PaintEventArgs)
        Dim Big, Bottom, Top As Color
        Big = MediaUtilities.MixColors(Color.White, MediaUtilities.OverlayBlend(MediaUtilities.Invert(BaseColor), Color.White, 10), 50)
        Bottom = MediaUtilities.OverlayBlend(Big, Color.Black, 35)
        Top = MediaUtilities.OverlayBlend(Big, Color.White, 25)
        ' The first brush colour lands at the top edge and the second at the bottom, whatever the
        ' variable names say.
        Dim CBT As New Drawing2D.LinearGradientBrush(New Point(0, Area.Top), New Point(0, Area.Top + Area.Height), Bottom, Top)
        e.Graphics.FillRectangle(CBT, Area.Left, Area.Top, Area.Width, Area.Height)
        CBT.Dispose()
        Dim BorderPen As Pen
        BorderPen = New Pen(MediaUtilities.MixColors(Color.Black, MediaUtilities.OverlayBlend(BaseColor, Color.Black, 75), 50))
        ' Width - 1 and Height - 1 put the one-pixel border on the last row and column, not one
        ' past them.
        e.Graphics.DrawRectangle(BorderPen, Area.Left, Area.Top, Area.Width - 1, Area.Height - 1)
        BorderPen.Dispose()
        If Focus = True Then
            Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
            DotPen.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
            DotPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Has the same structure as DrawDown with different amounts. The first colour is overlaid with
    ''' white and the second with black, so the fill runs in the opposite order.
    ''' </summary>
    Private Sub DrawHot(ByVal e As PaintEventArgs)
        Dim Up, Bottom, Top As Color
        Up = MediaUtilities.MixColors(Color.White, MediaUtilities.OverlayBlend(MediaUtilities.Invert(BaseColor), Color.White, 25), 50)
        Bottom = MediaUtilities.OverlayBlend(Up, Color.White, 50)
        Top = MediaUtilities.OverlayBlend(Up, Color.Black, 15)
        Dim CBT As New Drawing2D.LinearGradientBrush(New Point(0, Area.Top), New Point(0, Area.Top + Area.Height), Bottom, Top)
        e.Graphics.FillRectangle(CBT, Area.Left, Area.Top, Area.Width, Area.Height)
        CBT.Dispose()
        Dim BorderPen As Pen
        BorderPen = New Pen(MediaUtilities.MixColors(Color.Black, MediaUtilities.OverlayBlend(BaseColor, Color.Black, 75), 50))
        e.Graphics.DrawRectangle(BorderPen, Area.Left, Area.Top, Area.Width - 1, Area.Height - 1)
        BorderPen.Dispose()
        If Focus = True Then
            Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
            DotPen.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
            DotPen.Dispose()
        End If
    End Sub

    Private Sub DrawNormal(ByVal e As PaintEventArgs)
        Dim CBTL As New ColorBlend
        Dim Big, Top, Base As Color
        Big = MediaUtilities.OverlayBlend(MediaUtilities.MixColors(Color.White, BaseColor, 55), Color.White, 60)
        Top = MediaUtilities.MixColors(Color.White, BaseColor, 55)
        Base = MediaUtilities.MixColors(Color.Black, Top, 15)
        CBTL.Colors = {Big, Top, Base}
        CBTL.Positions = {0.0!, 0.5!, 1}
        Dim CBT As New Drawing2D.LinearGradientBrush(New Point(0, Area.Top), New Point(0, Area.Top + Area.Height), Big, Base)
        CBT.InterpolationColors = CBTL
        e.Graphics.FillRectangle(CBT, Area.Left, Area.Top, Area.Width, Area.Height)
        CBT.Dispose()
        e.Graphics.DrawLine(New Pen(Color.FromArgb(89, Color.White)), Area.Left, Area.Top, Area.Left + Area.Width, Area.Top)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(89, Color.White)), Area.Left, Area.Top, Area.Left, Area.Top + Area.Height)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(26, Color.Black)), Area.Left, Area.Top + Area.Height - 1, Area.Left + Area.Width, Area.Top + Area.Height - 1)
        e.Graphics.DrawLine(New Pen(Color.FromArgb(26, Color.Black)), Area.Left + Area.Width - 1, Area.Top, Area.Left + Area.Width - 1, Area.Top + Area.Height)
    End Sub

    ''' <summary>
    ''' Disabled reuses the Normal background. A state matching none of the five branches paints
    ''' nothing.
    ''' </summary>
    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal textfx As Boolean, ByVal themecolor As Color, ByVal focused As Boolean)
        TextShadow = textfx
        Focus = focused
        BaseColor = themecolor

        If state = States.Normal Then : DrawNormal(e)
        ElseIf state = States.MouseOver Then : DrawHot(e)
        ElseIf state = States.Focused Then : DrawFocused(e)
        ElseIf state = States.MouseDown Then : DrawDown(e)
        ElseIf state = States.Disabled Then : DrawNormal(e)
        End If
    End Sub

    ''' <summary>
    ''' Centres the caption both ways and trims with an ellipsis when it does not fit. The caption
    ''' is drawn last in every branch, so it lands above the optional shadow.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim tf As New StringFormat
        tf.LineAlignment = StringAlignment.Center
        tf.Alignment = StringAlignment.Center
        tf.Trimming = StringTrimming.EllipsisCharacter

        ' Only the local copy changes, because the string is passed ByVal.
        text += "        "

        Dim b As Brush

        ' MouseDown moves the caption from (1,1) to (2,2) and its shadow from (2,2) to (3,3). In
        ' each case the shadow, at alpha 38, sits one pixel right of and below the text.
        If s = States.MouseDown Then
            If TextShadow = True Then
                b = New SolidBrush(Color.FromArgb(38, Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(3, 3, Area.Width - 2, Area.Height - 2), tf)
                b.Dispose()
            End If

            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Area.Width - 2, Area.Height - 2), tf)

        ElseIf s = States.Disabled Then
            ' Disabled text is system gray and has no shadow, whatever TextShadow holds.
            b = New SolidBrush(Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, b, New RectangleF(1, 1, Area.Width - 2, Area.Height - 2), tf)

        Else
            If TextShadow = True Then
                b = New SolidBrush(Color.FromArgb(38, Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Area.Width - 2, Area.Height - 2), tf)
                b.Dispose()
            End If

            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(1, 1, Area.Width - 2, Area.Height - 2), tf)
        End If
        ' Disposes the caption brush. The shadow brushes were already disposed inside their
        ' branches, before b was reassigned.
        b.Dispose()
        tf.Dispose()
    End Sub

    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim x, y As Integer
        Select Case ImageAlign
            ' Uses a 5-pixel margin from the aligned edges, and an unmatched alignment leaves x
            ' and y at 0. CInt rounds halves to even, so an area width of 101 and an image width
            ' of 15 centre at 50 - 8 = 42.
            Case ContentAlignment.BottomCenter : x = CInt(Area.Width / 2) - CInt(Image.Width / 2) : y = Area.Height - Image.Height - 5
            Case ContentAlignment.BottomLeft : x = 5 : y = Area.Height - Image.Height - 5
            Case ContentAlignment.BottomRight : x = Area.Width - Image.Width - 5 : y = Area.Height - Image.Height - 5
            Case ContentAlignment.MiddleCenter : x = CInt(Area.Width / 2) - CInt(Image.Width / 2) : y = CInt(Area.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.MiddleLeft : x = 5 : y = CInt(Area.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.MiddleRight : x = Area.Width - Image.Width - 5 : y = CInt(Area.Height / 2) - CInt(Image.Height / 2)
            Case ContentAlignment.TopCenter : x = CInt(Area.Width / 2) - CInt(Image.Width / 2) : y = 5
            Case ContentAlignment.TopLeft : x = 5 : y = 5
            Case ContentAlignment.TopRight : x = Area.Width - Image.Width - 5 : y = 5
        End Select
        e.Graphics.DrawImage(Image, New Point(x, y))
    End Sub
End Class
