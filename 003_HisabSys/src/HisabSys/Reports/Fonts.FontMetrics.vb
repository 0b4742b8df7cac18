Namespace HisabSys.Reports
Partial Friend Class Fonts

    ''' <summary>
    ''' Measures of a font as drawn on a graphics surface.
    ''' </summary>
    Friend Structure sFontMetrics
        ''' <summary>The mean width of the letters a-z and A-Z, in whole pixels (at least 1).</summary>
        Public AverageCharacterWidth As Integer
    End Structure

    Public Shared Function FontMetrics(ByVal g As Graphics, ByVal fnt As Font) As sFontMetrics
        Const LETTERS As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim w As Single = g.MeasureString(LETTERS, fnt, PointF.Empty, StringFormat.GenericTypographic).Width
        Return New sFontMetrics With {.AverageCharacterWidth = Math.Max(1, CInt(Math.Ceiling(w / LETTERS.Length)))}
    End Function

End Class
End Namespace
