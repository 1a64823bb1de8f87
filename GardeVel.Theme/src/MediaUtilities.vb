Namespace Global.Media
    ''' <summary>
    ''' Colour arithmetic for the painters. Every result is opaque, and every percent runs from 0 to
    ''' 100.
    ''' </summary>
    Public Module MediaUtilities
        Public Function FromRgb(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Color
            Return Color.FromArgb(r, g, b)
        End Function

        ''' <summary>
        ''' Per channel, percent % of c1 and the rest of c2. MixColors(Color.Black, c, 15) is c
        ''' darkened by 15 %.
        ''' </summary>
        Public Function MixColors(ByVal c1 As Color, ByVal c2 As Color, ByVal percent As Integer) As Color
            Return Color.FromArgb(CInt((c1.R * percent + c2.R * (100 - percent)) / 100), CInt((c1.G * percent + c2.G * (100 - percent)) / 100), CInt((c1.B * percent + c2.B * (100 - percent)) / 100))
        End Function

        Public Function LightenDarkenMix(ByVal c1 As Color, ByVal c2 As Color, ByVal percent As Integer) As Color
            Return MixColors(c1, c2, percent)
        End Function

        Public Function FuseColor(ByVal c1 As Color, ByVal c2 As Color, ByVal percent As Integer) As Color
            Return MixColors(c1, c2, percent)
        End Function

        Public Function Blend(ByVal c1 As Color, ByVal c2 As Color, ByVal percent As Integer) As Color
            Return MixColors(c1, c2, percent)
        End Function

        ''' <summary>
        ''' The soft-light mode of layer over base, laid on at percent %: 0 gives base, 100 the full
        ''' blend. A black layer squares each channel (as a fraction of 255), a white one takes its
        ''' square root.
        ''' </summary>
        Public Function SoftLightBlend(ByVal base As Color, ByVal layer As Color, ByVal percent As Integer) As Color
            Return MixColors(BlendChannels(base, layer, AddressOf SoftLight), base, percent)
        End Function

        ''' <summary>
        ''' The overlay mode of layer over base, laid on at percent %: a base channel under half is
        ''' multiplied by the layer, one above it is screened.
        ''' </summary>
        Public Function OverlayBlend(ByVal base As Color, ByVal layer As Color, ByVal percent As Integer) As Color
            Return MixColors(BlendChannels(base, layer, AddressOf Overlay), base, percent)
        End Function

        Public Function Invert(ByVal c As Color) As Color
            Return Color.FromArgb(255 - c.R, 255 - c.G, 255 - c.B)
        End Function

        Private Function BlendChannels(ByVal base As Color, ByVal layer As Color, ByVal mode As Func(Of Double, Double, Double)) As Color
            Return Color.FromArgb(CInt(mode(base.R / 255, layer.R / 255) * 255), CInt(mode(base.G / 255, layer.G / 255) * 255), CInt(mode(base.B / 255, layer.B / 255) * 255))
        End Function

        Private Function SoftLight(ByVal a As Double, ByVal b As Double) As Double
            If b < 0.5 Then Return 2 * a * b + a * a * (1 - 2 * b)
            Return 2 * a * (1 - b) + Math.Sqrt(a) * (2 * b - 1)
        End Function

        Private Function Overlay(ByVal a As Double, ByVal b As Double) As Double
            If a < 0.5 Then Return 2 * a * b
            Return 1 - 2 * (1 - a) * (1 - b)
        End Function
    End Module
End Namespace
