' Paints a push button with a bevel built from one theme colour. DrawTheme stores the colour and
' the text-effect flag, paints a dark base, then lays either a raised or a pressed bevel over it.
' DrawText and DrawImage draw the foreground afterwards and read that stored state, so DrawTheme
' must run first on each paint. Every filled shape goes through DrawFilled, which produces
' rectangles with the corners cut off.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Media

Public Class Macintosh
    Private OwnerRect As Rectangle
    ''' <summary>
    ''' Set by DrawTheme and read by DrawText.
    ''' </summary>
    Private HasTextFX As Boolean
    ''' <summary>
    ''' Set by DrawTheme before DrawBase runs; every bevel colour is derived from it.
    ''' </summary>
    Private BaseColor As Color
    Public Sub New(ByVal Owner As Rectangle)
        OwnerRect = Owner
    End Sub
#Region "DrawTheme"
    ''' <summary>
    ''' Fills e as two overlapping rectangles, one a pixel shorter at top and bottom and one two
    ''' pixels narrower, leaving the four corner pixels unpainted. For a 10x10 rectangle the union
    ''' covers 96 pixels.
    ''' </summary>
    Private Sub DrawFilled(ByVal b As Brush, ByVal e As Rectangle, ByVal g As PaintEventArgs)
        g.Graphics.FillRectangle(b, e.Left, e.Top + 1, e.Width, e.Height - 2)
        g.Graphics.FillRectangle(b, e.Left + 1, e.Top, e.Width - 2, e.Height)
    End Sub
    Private Sub DrawBase(ByVal b As PaintEventArgs)
        ' Full-size base. The bevels are drawn inset by at least one pixel on top of it, so a
        ' one-pixel outline of it remains.
        Dim u As New SolidBrush(MediaUtilities.FuseColor(Color.Black, MediaUtilities.SoftLightBlend(BaseColor, Color.Black, 100), 50))
        DrawFilled(u, New Rectangle(OwnerRect.Left, OwnerRect.Top, OwnerRect.Width, OwnerRect.Height), b)
        u.Dispose()
    End Sub
    ''' <summary>
    ''' The inverse of DrawRaised. Nested fills from colour p leave a dark edge, and two lines along
    ''' the inner left and top give a shadow on that side, so the surface looks sunken.
    ''' </summary>
    Private Sub DrawPressed(ByVal b As PaintEventArgs)
        Dim p As Color = MediaUtilities.FuseColor(Color.Black, MediaUtilities.SoftLightBlend(BaseColor, Color.Black, 100), 30) 'The normal light edge
        Dim e As Color
        Dim u As New SolidBrush(MediaUtilities.SoftLightBlend(p, Color.Black, 75)) 'Dark edge
        DrawFilled(u, New Rectangle(OwnerRect.Left + 1, OwnerRect.Top + 1, OwnerRect.Width - 2, OwnerRect.Height - 2), b)
        u.Dispose()
        u = New SolidBrush(p)
        DrawFilled(u, New Rectangle(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 3, OwnerRect.Height - 3), b)
        u.Dispose()
        ' This fill is one pixel smaller than the previous one, and the next fill covers all but
        ' its last column and row. It therefore shows only as a one-pixel band on the right and
        ' bottom.
        u = New SolidBrush(MediaUtilities.FuseColor(Color.White, p, 15))
        DrawFilled(u, New Rectangle(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 4, OwnerRect.Height - 4), b)
        u.Dispose()
        u = New SolidBrush(p)
        DrawFilled(u, New Rectangle(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 5, OwnerRect.Height - 5), b)
        u.Dispose()
        e = MediaUtilities.SoftLightBlend(p, Color.Black, 25) 'The dark base edge
        ' Lines on column Left+2 and row Top+2 form the shadow along the inner left and top.
        b.Graphics.DrawLine(New Pen(e), OwnerRect.Left + 2, OwnerRect.Top + 3, OwnerRect.Left + 2, OwnerRect.Top + OwnerRect.Height - 2)
        b.Graphics.DrawLine(New Pen(e), OwnerRect.Left + 3, OwnerRect.Top + 2, OwnerRect.Left + OwnerRect.Width - 2, OwnerRect.Top + 2)
    End Sub
    ''' <summary>
    ''' Nested fills: a dark edge inset one pixel, then BaseColor one pixel smaller so the dark edge
    ''' shows on right and bottom. White at +2 and BaseColor at +3 leave a one-pixel white highlight
    ''' on top and left. Two darker lines then trace the bottom and right.
    ''' </summary>
    Private Sub DrawRaised(ByVal b As PaintEventArgs)
        Dim e As Color
        Dim u As New SolidBrush(MediaUtilities.FuseColor(Color.Black, MediaUtilities.SoftLightBlend(BaseColor, Color.Black, 100), 30)) 'The dark base edge
        DrawFilled(u, New Rectangle(OwnerRect.Left + 1, OwnerRect.Top + 1, OwnerRect.Width - 2, OwnerRect.Height - 2), b)
        u.Dispose()
        u = New SolidBrush(BaseColor)
        DrawFilled(u, New Rectangle(OwnerRect.Left + 1, OwnerRect.Top + 1, OwnerRect.Width - 3, OwnerRect.Height - 3), b)
        u.Dispose()
        u = New SolidBrush(Color.White)
        DrawFilled(u, New Rectangle(OwnerRect.Left + 2, OwnerRect.Top + 2, OwnerRect.Width - 4, OwnerRect.Height - 4), b)
        u.Dispose()
        u = New SolidBrush(BaseColor)
        DrawFilled(u, New Rectangle(OwnerRect.Left + 3, OwnerRect.Top + 3, OwnerRect.Width - 5, OwnerRect.Height - 5), b)
        u.Dispose()
        e = MediaUtilities.SoftLightBlend(BaseColor, Color.Black, 50) 'The dark base edge
        b.Graphics.DrawLine(New Pen(e), OwnerRect.Left + 1, OwnerRect.Top + OwnerRect.Height - 3, OwnerRect.Left + OwnerRect.Width - 4, OwnerRect.Top + OwnerRect.Height - 3)
        b.Graphics.DrawLine(New Pen(e), OwnerRect.Left + OwnerRect.Width - 3, OwnerRect.Top + 1, OwnerRect.Left + OwnerRect.Width - 3, OwnerRect.Top + OwnerRect.Height - 4)
    End Sub
    Public Sub DrawTheme(ByVal e As PaintEventArgs, ByVal state As States, ByVal textfx As Boolean, ByVal themecolor As Color)
        HasTextFX = textfx
        BaseColor = themecolor
        Me.DrawBase(e)
        ' Every state except MouseDown gets the raised bevel, and Disabled differs only in
        ' DrawText. A state outside these five gets just the base.
        If state = States.Normal Then
            Me.DrawRaised(e)
        ElseIf state = States.MouseOver Then
            Me.DrawRaised(e)
        ElseIf state = States.Focused Then
            Me.DrawRaised(e)
        ElseIf state = States.MouseDown Then
            Me.DrawPressed(e)
        ElseIf state = States.Disabled Then
            Me.DrawRaised(e)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Text colour comes from forecolor except when Disabled. Rectangles start at fixed offsets
    ''' from 0,0, not from OwnerRect.Left/Top. With HasTextFX, a white copy at alpha 128 sits one
    ''' pixel right and down of the text.
    ''' </summary>
    Public Sub DrawText(ByVal e As PaintEventArgs, ByVal s As States, ByVal text As String, ByVal font As Font, ByVal forecolor As Color)
        Dim brush As Brush
        Dim sf As New StringFormat
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisCharacter
        ' Appends the decoded fixed literal to the caption, so it is included in centring and
        ' ellipsis trimming.
        text &= StringCodec.StringDecoder.Decode("IAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgACAAIAAgAA==")
        If s = States.MouseDown Then
            If HasTextFX Then
                brush = New SolidBrush(Color.FromArgb(128, Color.White))
                e.Graphics.DrawString(text, font, brush, New RectangleF(3, 3, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
                brush.Dispose()
            End If
            ' MouseDown draws the text at (2,2) instead of (1,1), so the caption moves with the
            ' pressed bevel.
            brush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, brush, New RectangleF(2, 2, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
        ElseIf s = States.Disabled Then
            ' Disabled always draws the white copy, whatever HasTextFX says, two pixels right and
            ' down of the GrayText caption.
            brush = New SolidBrush(Color.FromArgb(128, Color.White))
            e.Graphics.DrawString(text, font, brush, New RectangleF(3, 3, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
            brush.Dispose()
            brush = New SolidBrush(Color.FromKnownColor(KnownColor.GrayText))
            e.Graphics.DrawString(text, font, brush, New RectangleF(1, 1, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
        Else
            If HasTextFX Then
                brush = New SolidBrush(Color.FromArgb(128, Color.White))
                e.Graphics.DrawString(text, font, brush, New RectangleF(2, 2, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
                brush.Dispose()
            End If
            brush = New SolidBrush(forecolor)
            e.Graphics.DrawString(text, font, brush, New RectangleF(1, 1, OwnerRect.Width - 2, OwnerRect.Height - 2), sf)
        End If
        brush.Dispose()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Same placement as in MSNLoginButton: five-pixel margins, rounding through Convert.ToInt32,
    ''' and coordinates counted from 0,0.
    ''' </summary>
    Public Sub DrawImage(ByVal e As PaintEventArgs, ByVal Image As Image, ByVal ImageAlign As ContentAlignment)
        Dim imgLeft, imgTop As Integer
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
