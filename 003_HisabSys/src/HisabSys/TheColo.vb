' Shared color helpers that shift channels. DimTheColor adds one amount to each channel,
' GrayTheColor weights them to a gray, and Brighten blends toward white.
Namespace HisabSys
Public Class TheColo


    Public Shared Function DimTheColor(ByVal DimColor As Color, ByVal DimDegree As Integer) As Color
        ' A negative degree darkens; channels are clamped to 0–255, and the result is opaque
        ' because the alpha value is not carried over.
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
        ' Weights 0.3, 0.59 and 0.11 give a luminance gray that keeps alpha.
        Dim G = CInt(GrayColor.R * 0.3 + GrayColor.G * 0.59 + GrayColor.B * 0.11)
        Return Color.FromArgb(GrayColor.A, G, G, G)
    End Function
    Public Shared Function Brighten(colo As Color, brightFactor As Single) As Color
        brightFactor = Math.Max(Math.Min(brightFactor, 1), 0)

        ' Factor is clamped to 0..1; example: R 100 with factor 0.5 gives 177.5, truncated to 177.
        Dim r = (255 - colo.R) * brightFactor + colo.R
        Dim g = (255 - colo.G) * brightFactor + colo.G
        Dim b = (255 - colo.B) * brightFactor + colo.B

        Return Color.FromArgb(colo.A, CInt(Fix(r)), CInt(Fix(g)), CInt(Fix(b)))
    End Function
End Class
End Namespace
