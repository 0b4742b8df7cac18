Namespace HisabSys
Public Class ColorDim
    Public Shared Function DimTheColor(ByVal DimColor As Color, ByVal DimDegree As Integer) As Color
        ' Create variables for the red difference, green difference, and blue difference.
        Dim redDiff As Integer
        Dim greenDiff As Integer
        Dim blueDiff As Integer
        'Create variables to hold the dimmed colors.
        Dim newRed As Integer
        Dim newGreen As Integer
        Dim newBlue As Integer

        'Check for transparent.  A transparent fore color will
        'make the DimTheColor function return the color unchanged.

        'Also we only need to transform the color if the
        'DimDegree value would change the color.
        If DimColor = Color.Transparent Or DimDegree = 0 Then
            Return DimColor
        End If

        'add the integer value of dimDegree to the current RGB
        'values of DimColor.

        newRed = Convert.ToInt32(DimColor.R) + DimDegree
        newGreen = Convert.ToInt32(DimColor.G) + DimDegree
        newBlue = Convert.ToInt32(DimColor.B) + DimDegree

        'to lighten the color, the value to add must be positive.
        'to darken the color, the value to add must be negative.

        'check for values greater than 255.

        If newRed > 255 Then
            newRed = 255
        End If
        If newGreen > 255 Then
            newGreen = 255
        End If
        If newBlue > 255 Then
            newBlue = 255
        End If

        'Also, check to make sure we did not go below 0.

        If newRed < 0 Then
            newRed = 0
        End If
        If newGreen < 0 Then
            newGreen = 0
        End If
        If newBlue < 0 Then
            newBlue = 0
        End If

        Return Color.FromArgb(newRed, newGreen, newBlue)
    End Function

    Public Shared Function GrayTheColor(ByVal GrayColor As Color) As Color
        Dim newGray As Integer

        'convert the original color to gray using the formula
        'for calculating luminosity from the RGB color system.

        newGray = Convert.ToInt32((GrayColor.R * 0.3) + _
           (GrayColor.G * 0.59) + (GrayColor.B * 0.11))

        Return Color.FromArgb(GrayColor.A, newGray, _
           newGray, newGray)
    End Function
End Class
End Namespace
