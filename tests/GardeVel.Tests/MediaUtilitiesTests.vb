Imports GardeVel.Theme
Imports Media

Public Class MediaUtilitiesTests
    Private ReadOnly Sample As Color = FromRgb(200, 100, 40)

    <Fact>
    Public Sub MixesTakePercentOfTheFirstColour()
        Assert.Equal(FromRgb(170, 85, 34), MixColors(Color.Black, Sample, 15))
        Assert.Equal(FromRgb(170, 85, 34), LightenDarkenMix(Color.Black, Sample, 15))
        Assert.Equal(FromRgb(170, 85, 34), FuseColor(Color.Black, Sample, 15))
        Assert.Equal(FromRgb(170, 85, 34), Blend(Color.Black, Sample, 15))
    End Sub

    <Fact>
    Public Sub BlendModesLeaveTheBaseAtZeroAndBlendFullyAtHundred()
        Assert.Equal(Sample, SoftLightBlend(Sample, Color.Black, 0))
        Assert.Equal(Sample, OverlayBlend(Sample, Color.White, 0))
        ' Soft light: a black layer squares each channel, a white one takes its square root.
        Assert.Equal(FromRgb(157, 39, 6), SoftLightBlend(Sample, Color.Black, 100))
        Assert.Equal(FromRgb(226, 160, 101), SoftLightBlend(Sample, Color.White, 100))
        ' Overlay: channels under half are multiplied (doubled by white), those above are screened.
        Assert.Equal(FromRgb(255, 200, 80), OverlayBlend(Sample, Color.White, 100))
        Assert.Equal(FromRgb(145, 0, 0), OverlayBlend(Sample, Color.Black, 100))
    End Sub

    <Fact>
    Public Sub InvertTakesEachChannelFrom255()
        Assert.Equal(FromRgb(55, 155, 215), Invert(Sample))
    End Sub

    <Fact>
    Public Sub PaintersFillInTheColoursTheRulesGive()
        Using bmp As New Bitmap(40, 20), g As Graphics = Graphics.FromImage(bmp)
            Dim e As New PaintEventArgs(g, New Rectangle(0, 0, 40, 20))
            ' Pressed Office XP: a ThemeColor frame round OverlayBlend(MixColors(White, c, 75), Black, 50).
            Call New OfficeXP(New Rectangle(0, 0, 40, 20)).DrawTheme(e, States.MouseDown, False, Sample, False)
            Assert.Equal(Sample.ToArgb(), bmp.GetPixel(0, 10).ToArgb())
            Assert.Equal(FromRgb(234, 196, 174).ToArgb(), bmp.GetPixel(10, 10).ToArgb())
            ' Macintosh: its outer edge is FuseColor(Black, SoftLightBlend(c, Black, 100), 50).
            Call New Macintosh(New Rectangle(0, 0, 40, 20)).DrawTheme(e, States.Normal, False, Sample)
            Assert.Equal(FromRgb(78, 20, 3).ToArgb(), bmp.GetPixel(0, 10).ToArgb())
        End Using
    End Sub
End Class
