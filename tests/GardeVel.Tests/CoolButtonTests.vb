Imports GardeVel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Pixel checks here read DrawToBitmap output, and SpeechTests swaps the process-wide Console.Out,
''' so the assembly attribute above runs tests one at a time to keep one test's captured output and
''' forms from mixing with another's.
''' </summary>
Public Class CoolButtonTests
    ''' <summary>
    ''' Calls one of the control's protected event methods, as Windows Forms does on a mouse or focus
    ''' message.
    ''' </summary>
    Friend Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        ' The method is looked up on Control, where the protected OnXxx methods are declared, and
        ' Invoke on that virtual method still runs any override in CoolButton. A misspelt name
        ' makes GetMethod return Nothing, so the Invoke call throws NullReferenceException.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' The bitmap matches the button's size, so every coordinate in these tests is relative to the
    ''' button's own top-left corner. The first test paints without any form.
    ''' </summary>
    Private Shared Function Painted(ByVal button As CoolButton) As Bitmap
        Dim bmp As New Bitmap(button.Width, button.Height)
        button.DrawToBitmap(bmp, New Rectangle(0, 0, button.Width, button.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' Uses a single colour so that a red or lime pixel can only come from this image.
    ''' </summary>
    Private Shared Function Solid(ByVal c As Color, ByVal size As Integer) As Bitmap
        Dim bmp As New Bitmap(size, size)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(c)
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub ThemePaintsItsPainterWithThemeColor()
        ' Gold is chosen to differ from Tomato so the Office XP check can tell whether the theme
        ' painted the face.
        Dim b As New CoolButton With {.Size = New Size(100, 30), .ThemeColor = Color.Tomato, .BackColor = Color.Gold}
        ' Macintosh, the default theme: its face is ThemeColor, inside a white top-left rim.
        Dim mac As Bitmap = Painted(b)
        Assert.Equal(Color.Tomato.ToArgb(), mac.GetPixel(5, 10).ToArgb())
        Assert.Equal(Color.White.ToArgb(), mac.GetPixel(2, 10).ToArgb())
        ' Office XP paints nothing at rest, so BackColor shows.
        b.ButtonTheme = CoolButton.Themes.Office_XP_Button
        Assert.Equal(Color.Gold.ToArgb(), Painted(b).GetPixel(5, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub EachStatePaintsDifferently()
        Using f As New Form
            Dim b As New CoolButton With {.Size = New Size(100, 30), .ButtonTheme = CoolButton.Themes.Windows_XP}
            Dim seen As New Dictionary(Of String, Color)
            ' Normal is sampled before the button joins a form. Every state is read at column 2,
            ' mid-height (y 15), on the rim that the hover and focus checks below compare.
            seen("Normal") = Painted(b).GetPixel(2, 15)
            f.Controls.Add(b)
            f.Show()
            Raise(b, "OnMouseEnter", EventArgs.Empty)
            seen("MouseOver") = Painted(b).GetPixel(2, 15)
            Raise(b, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            seen("MouseDown") = Painted(b).GetPixel(2, 15)
            ' Up and leave return the button to rest, so the Focused sample shows focus alone
            ' rather than hover or press.
            Raise(b, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Raise(b, "OnMouseLeave", EventArgs.Empty)
            b.Focus()
            Assert.True(b.Focused)
            seen("Focused") = Painted(b).GetPixel(2, 15)
            b.Enabled = False
            seen("Disabled") = Painted(b).GetPixel(2, 15)
            ' Five states must give five distinct ARGB values. If, say, hover painted like Normal,
            ' the count would be 4 and the test fails.
            Assert.Equal(5, seen.Values.Select(Function(c) c.ToArgb()).Distinct().Count())
            ' Hover rings the face in orange, focus in blue.
            Assert.True(seen("MouseOver").R > seen("MouseOver").B)
            Assert.True(seen("Focused").B > seen("Focused").R)
        End Using
    End Sub

    <Fact>
    Public Sub ImageLandsAtItsImageAlign()
        Dim b As New CoolButton With {.Size = New Size(100, 30), .Image = Solid(Color.Red, 8), .ImageAlign = ContentAlignment.BottomRight}
        ' From 100 − 5 − 8 = 87 and 30 − 5 − 8 = 17, an 8 px image with a 5 px margin ends at 87 +
        ' 7 = 94 and 17 + 7 = 24.
        Dim bmp As Bitmap = Painted(b)
        ' 5 px in from the bottom right: x 87 to 94, y 17 to 24.
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(87, 17).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(94, 24).ToArgb())
        ' x 86 sits one pixel left of the image's edge, so a one-pixel shift fails. (8, 8) fails
        ' if red also appears at the top left.
        Assert.NotEqual(Color.Red.ToArgb(), bmp.GetPixel(86, 17).ToArgb())
        Assert.NotEqual(Color.Red.ToArgb(), bmp.GetPixel(8, 8).ToArgb())
    End Sub

    <Fact>
    Public Sub BackgroundImageReplacesTheTheme()
        ' The 4 px background must show at points far apart on the left and top edges. With the
        ' same 5 px margin, the top-left 8 px image spans 5 to 12, so (6, 6) shows the image drawn
        ' over it.
        Dim b As New CoolButton With {.Size = New Size(100, 30), .BackgroundImage = Solid(Color.Lime, 4), .Image = Solid(Color.Red, 8), .ImageAlign = ContentAlignment.TopLeft}
        Dim bmp As Bitmap = Painted(b)
        Assert.Equal(Color.Lime.ToArgb(), bmp.GetPixel(0, 10).ToArgb())
        Assert.Equal(Color.Lime.ToArgb(), bmp.GetPixel(50, 2).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(6, 6).ToArgb())
    End Sub

    <Fact>
    Public Sub CaptionShowsForeColorAndItsShadowOnlyWithTextEffects()
        ' Macintosh draws this "I" as a Lime stem at x 20 to 22, y 8 to 21, and its shadow, half
        ' white over the face, one pixel down and right of it.
        Dim b As New CoolButton With {.Size = New Size(40, 30), .Text = "I", .Font = New Font("DejaVu Sans", 14, FontStyle.Bold), .ForeColor = Color.Lime}
        ' (21, 15) is inside the stem. (23, 22) is one past the stem's right edge, x 22, and
        ' bottom edge, y 21, which is where the down-right shadow falls.
        Dim withEffects As Bitmap = Painted(b)
        Assert.Equal(Color.Lime.ToArgb(), withEffects.GetPixel(21, 15).ToArgb())
        Assert.Equal(Color.FromArgb(163, 193, 218).ToArgb(), withEffects.GetPixel(23, 22).ToArgb())
        b.ShowTextEffects = False
        ' With effects off, that same pixel must be plain ThemeColor, so the shadow is the only
        ' thing drawn there.
        Assert.Equal(b.ThemeColor.ToArgb(), Painted(b).GetPixel(23, 22).ToArgb())
    End Sub

    <Fact>
    Public Sub ClickReachesTheClickHandler()
        ' OnClick is raised directly, with no form, size or mouse, so only the Click event wiring
        ' is under test.
        Dim b As New CoolButton
        Dim clicks As Integer
        AddHandler b.Click, Sub(sender, e) clicks += 1
        Raise(b, "OnClick", EventArgs.Empty)
        Assert.Equal(1, clicks)
    End Sub

    <Fact>
    Public Sub Form1OpensWithItsButtons()
        Using f As New Demo.Form1
            f.Show()
            ' DoEvents runs queued window messages before the checks, after Show has raised Load.
            Application.DoEvents()
            Assert.True(f.Visible)
            ' OfType counts only controls placed directly on the form, so buttons inside a
            ' container would not be counted toward 13.
            Assert.Equal(13, f.Controls.OfType(Of CoolButton)().Count())
            ' Lookup is by control Name. An unknown name yields Nothing, so the following lines
            ' throw.
            Dim voices As ComboBox = f.Controls("cboVoice")
            ' Items are compared element by element, in list order, against the two voice
            ' descriptions.
            Assert.Equal(New Object() {"Stand-in voice 1", "Stand-in voice 2"}, voices.Items.Cast(Of Object)().ToArray())
            Assert.Equal(0, voices.SelectedIndex)
            Dim withImage As CoolButton = f.Controls("CoolButton10")
            Assert.NotNull(withImage.Image)
        End Using
    End Sub
End Class
