' Paints a button-like control in a flat style inside the rectangle given at construction, using
' the same call pattern as the gradient painter. DrawTheme stores the shadow flag, focus flag and
' base colour in fields and picks a painter by state, and DrawText later reads the stored shadow
' flag. Only MouseOver, Focused and MouseDown paint a background. Caption and image placement
' match Office2003 exactly.
Imports Media

Public Class OfficeXP
    ''' <summary>
    ''' Copied at construction; a Rectangle is a structure, so later resizing of the owner is not
    ''' reflected here.
    ''' </summary>
    Dim Area As Rectangle
    Dim TextShadow As Boolean
    Dim Focus As Boolean
    Dim BaseColor As Color

    Sub New(ByVal Owner As Rectangle)
        Area = Owner
    End Sub

    ''' <summary>
    ''' Draws only the dotted rectangle, 3 pixels in from each edge, with no fill.
    ''' </summary>
    Private Sub DrawFocused(ByVal e As PaintEventArgs)
        Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
        DotPen.DashStyle = Drawing2D.DashStyle.Dot
        e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
        DotPen.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the whole area with the base colour, then covers all but a one-pixel rim with a colour
    ''' derived through MediaUtilities, which leaves the rim as a border. For a width of 80, columns
    ''' 0 and 79 keep the base colour.
    ''' </summary>
    Private Sub DrawDown(ByVal e As PaintEventArgs)
        Dim CBTS As New SolidBrush(BaseColor)
        e.Graphics.FillRectangle(CBTS, Area.Left, Area.Top, Area.Width, Area.Height)
        CBTS.Dispose()

        Dim Clr As Color = MediaUtilities.OverlayBlend(MediaUtilities.MixColors(Color.White, BaseColor, 75), Color.Black, 50)
        CBTS = New SolidBrush(Clr)
        e.Graphics.FillRectangle(CBTS, Area.Left + 1, Area.Top + 1, Area.Width - 2, Area.Height - 2)
        CBTS.Dispose()
        If Focus = True Then
            Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
            DotPen.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
            DotPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rim layout as DrawDown, but the inner fill is white at alpha 191, so the base
    ''' colour shows through the tint.
    ''' </summary>
    Private Sub DrawHot(ByVal e As PaintEventArgs)
        Dim CBTS As New SolidBrush(BaseColor)
        e.Graphics.FillRectangle(CBTS, Area.Left, Area.Top, Area.Width, Area.Height)
        CBTS.Dispose()

        CBTS = New SolidBrush(Color.FromArgb(191, Color.White))
        e.Graphics.FillRectangle(CBTS, Area.Left + 1, Area.Top + 1, Area.Width - 2, Area.Height - 2)
        CBTS.Dispose()
        If Focus = True Then
            Dim DotPen As Pen = New Pen(Color.FromArgb(128, Color.Black))
            DotPen.DashStyle = Drawing2D.DashStyle.Dot
            e.Graphics.DrawRectangle(DotPen, Area.Left + 3, Area.Top + 3, Area.Width - 7, Area.Height - 7)
            DotPen.Dispose()
        End If
    End Sub

    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal textfx As Boolean, ByVal themecolor As Color, ByVal focused As Boolean)
        TextShadow = textfx
        Focus = focused
        BaseColor = themecolor

        ' No branch handles Normal or Disabled, so those states paint no background.
        If state = States.MouseOver Then : DrawHot(e)
        ElseIf state = States.Focused Then : DrawFocused(e)
        ElseIf state = States.MouseDown Then : DrawDown(e)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same layout and offsets as Office2003.DrawText: centred and ellipsis-trimmed, with
    ''' the shadow one pixel right of and below the caption. MouseDown shifts both one pixel
    ''' further.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim tf As New StringFormat
        tf.LineAlignment = StringAlignment.Center
        tf.Alignment = StringAlignment.Center
        tf.Trimming = StringTrimming.EllipsisCharacter

        ' Only the local copy changes, because the string is passed ByVal.
        text += "        "

        Dim b As Brush

        If s = States.MouseDown Then
            If TextShadow = True Then
                b = New SolidBrush(Color.FromArgb(38, Color.Black))
                e.Graphics.DrawString(text, font, b, New RectangleF(3, 3, Area.Width - 2, Area.Height - 2), tf)
                b.Dispose()
            End If

            b = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, b, New RectangleF(2, 2, Area.Width - 2, Area.Height - 2), tf)

        ElseIf s = States.Disabled Then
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
        ' Disposes the caption brush; each shadow brush was disposed in its own branch.
        b.Dispose()
        tf.Dispose()
    End Sub

    ''' <summary>
    ''' Uses a 5-pixel margin from the aligned edges, measured from the graphics origin. CInt rounds
    ''' halves to even, so an area width of 101 and an image width of 15 centre at 50 - 8 = 42.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim x, y As Integer
        Select Case ImageAlign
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
