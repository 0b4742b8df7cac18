' Small colour helpers that brighten or darken a colour, convert it to gray, or generate random
' colours.
Namespace HisabSys.ZENVAREX

    Public NotInheritable Class Colors
        ''' <summary>
        ''' Adds DimDegree to each channel and clamps the result to 0–255, so negative degrees
        ''' darken. For example, (250,100,0) with 10 gives (255,110,10). The result is always
        ''' opaque, and Transparent or a zero degree returns the input unchanged.
        ''' </summary>
        Public Shared Function DimTheColor(ByVal DimColor As Color, ByVal DimDegree As Integer) As Color
            If DimColor = Color.Transparent Or DimDegree = 0 Then Return DimColor
            Dim R As Integer = DimColor.R + DimDegree
            Dim G As Integer = DimColor.G + DimDegree
            Dim B As Integer = DimColor.B + DimDegree

            If R > 255 Then R = 255
            If G > 255 Then G = 255
            If B > 255 Then B = 255

            If R < 0 Then R = 0
            If G < 0 Then G = 0
            If B < 0 Then B = 0
            Return Color.FromArgb(R, G, B)
        End Function

        Public Shared Function GrayTheColor(ByVal GrayColor As Color) As Color
            ' The weights 0.3/0.59/0.11 form a luminance-style mix, and the original alpha is
            ' kept.
            Dim Gray As Integer = CInt(GrayColor.R * 0.3 + GrayColor.G * 0.59 + GrayColor.B * 0.11)
            Return Color.FromArgb(GrayColor.A, Gray, Gray, Gray)
        End Function

        Public Shared Function Random() As Color
            ' Int(Rnd()*255) yields 0–254, so 255 never appears in any channel. The alpha here is
            ' random too, unlike RandomSafe, which is always opaque.
            Return Color.FromArgb(CInt(Int(Rnd() * 255)), CInt(Int(Rnd() * 255)), CInt(Int(Rnd() * 255)), CInt(Int(Rnd() * 255)))
        End Function

        Public Shared Function RandomSafe() As Color
            Return Color.FromArgb(255, CInt(Int(Rnd() * 255)), CInt(Int(Rnd() * 255)), CInt(Int(Rnd() * 255)))
        End Function

    End Class

End Namespace
