' Turns ContentAlignment or HorizontalAlignment values into StringFormat objects and works out
' where a child of a given size sits inside a parent area. The location methods read only
' Alignment and LineAlignment. Near places the child 2 units in from the parent's start, and Far
' places it 2 units in from the opposite side. GetSF, SF, GetLocationF and GetLocation only
' forward to GetStringFormat, GetPointF or GetPoint. Each StringFormat returned is new and belongs
' to the caller; the overloads that build one internally dispose it themselves.
Imports System.Drawing.Text

Namespace HisabSys
Public Class StringAlign

    ''' <summary>
    ''' The vertical part of the alignment goes to LineAlignment and the horizontal part to
    ''' Alignment. A value not listed leaves the StringFormat defaults in place.
    ''' </summary>
    Public Shared Function GetStringFormat(ByVal contentAlign As ContentAlignment) As StringFormat
        Dim sf As New StringFormat
        Select Case contentAlign
            Case ContentAlignment.TopCenter
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.TopLeft
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.TopRight
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Far
            Case ContentAlignment.MiddleCenter
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.MiddleLeft
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.MiddleRight
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Far
            Case ContentAlignment.BottomCenter
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.BottomLeft
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.BottomRight
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Far
        End Select
        Return sf
    End Function

    ''' <summary>
    ''' Alias kept alongside SF below; both return exactly what GetStringFormat builds.
    ''' </summary>
    Public Shared Function GetSF(ByVal contentAlign As ContentAlignment) As StringFormat
        Return GetStringFormat(contentAlign)
    End Function

    Public Shared Function SF(ByVal contentAlign As ContentAlignment) As StringFormat
        Return GetStringFormat(contentAlign)
    End Function

    ''' <summary>
    ''' Show draws the character after an ampersand underlined, while None prints the ampersand
    ''' literally.
    ''' </summary>
    Public Shared Function GetStringFormat(ByVal contentAlign As ContentAlignment, ByVal bUseMnemonic As Boolean) As StringFormat
        Dim sf As StringFormat
        sf = GetStringFormat(contentAlign)
        If bUseMnemonic = True Then
            sf.HotkeyPrefix = HotkeyPrefix.Show
        Else
            sf.HotkeyPrefix = HotkeyPrefix.None
        End If
        Return sf
    End Function

    Public Shared Function GetSF(ByVal contentAlign As ContentAlignment, ByVal bUseMnemonic As Boolean) As StringFormat
        Return GetStringFormat(contentAlign, bUseMnemonic)
    End Function

    Public Shared Function SF(ByVal contentAlign As ContentAlignment, ByVal bUseMnemonic As Boolean) As StringFormat
        Return GetStringFormat(contentAlign, bUseMnemonic)
    End Function

    ''' <summary>
    ''' Only the horizontal position varies here; text is always centered vertically.
    ''' </summary>
    Public Shared Function GetStringFormat(ByVal horizAlign As HorizontalAlignment) As StringFormat
        Dim sf As New StringFormat
        Select Case horizAlign
            Case HorizontalAlignment.Left
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Near
            Case HorizontalAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center
            Case HorizontalAlignment.Right
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Far
        End Select
        Return sf
    End Function

    ' Locations:
    Public Shared Function GetPointF(ByVal sf As StringFormat, ByVal parentArea As SizeF, ByVal childArea As SizeF) As PointF
        Dim Loc As New PointF
        Select Case sf.Alignment
            Case StringAlignment.Center
                Loc.X = (parentArea.Width - childArea.Width) / 2
            Case StringAlignment.Near
                Loc.X = 2
            Case StringAlignment.Far
                Loc.X = parentArea.Width - childArea.Width - 2
        End Select
        Select Case sf.LineAlignment
            Case StringAlignment.Center
                Loc.Y = (parentArea.Height - childArea.Height) / 2
            Case StringAlignment.Near
                Loc.Y = 2
            Case StringAlignment.Far
                Loc.Y = parentArea.Height - childArea.Height - 2
        End Select
        Return Loc
    End Function

    Public Shared Function GetPointF(ByVal contentAlign As ContentAlignment, ByVal parentArea As SizeF, ByVal childArea As SizeF) As PointF
        ' The format is disposed when the Using block ends, and only the value-type point leaves
        ' the method.
        Using sf As StringFormat = GetStringFormat(contentAlign)
            Return GetPointF(sf, parentArea, childArea)
        End Using
    End Function

    Public Shared Function GetLocationF(ByVal sf As StringFormat, ByVal parentArea As SizeF, ByVal childArea As SizeF) As PointF
        Return GetPointF(sf, parentArea, childArea)
    End Function

    Public Shared Function GetLocationF(ByVal contentAlign As ContentAlignment, ByVal parentArea As SizeF, ByVal childArea As SizeF) As PointF
        Using sf As StringFormat = GetStringFormat(contentAlign)
            Return GetPointF(sf, parentArea, childArea)
        End Using
    End Function

    ''' <summary>
    ''' Placement is the same as in GetPointF, but each coordinate is converted with CInt, which
    ''' rounds halves to even. For example, a centered 31-wide child in a 100-wide parent gives
    ''' 34.5, stored as 34.
    ''' </summary>
    Public Shared Function GetPoint(ByVal sf As StringFormat, ByVal parentArea As SizeF, ByVal childArea As SizeF) As Point
        Dim Loc As New Point
        Select Case sf.Alignment
            Case StringAlignment.Center
                Loc.X = CInt((parentArea.Width - childArea.Width) / 2)
            Case StringAlignment.Near
                Loc.X = 2
            Case StringAlignment.Far
                Loc.X = CInt(parentArea.Width - childArea.Width - 2)
        End Select

        Select Case sf.LineAlignment
            Case StringAlignment.Center
                Loc.Y = CInt((parentArea.Height - childArea.Height) / 2)
            Case StringAlignment.Near
                Loc.Y = 2
            Case StringAlignment.Far
                Loc.Y = CInt(parentArea.Height - childArea.Height - 2)
        End Select
        Return Loc
    End Function

    Public Shared Function GetPoint(ByVal contentAlign As ContentAlignment, ByVal parentArea As SizeF, ByVal childArea As SizeF) As Point
        Using sf As StringFormat = GetStringFormat(contentAlign)
            Return GetPoint(sf, parentArea, childArea)
        End Using
    End Function

    Public Shared Function GetLocation(ByVal sf As StringFormat, ByVal parentArea As SizeF, ByVal childArea As SizeF) As Point
        Return GetPoint(sf, parentArea, childArea)
    End Function

    ''' <summary>
    ''' Declared as PointF but computed through GetPoint, so the coordinates are always whole
    ''' numbers, unlike GetLocationF.
    ''' </summary>
    Public Shared Function GetLocation(ByVal contentAlign As ContentAlignment, ByVal parentArea As SizeF, ByVal childArea As SizeF) As PointF
        Using sf As StringFormat = GetStringFormat(contentAlign)
            Return GetPoint(sf, parentArea, childArea)
        End Using
    End Function

End Class
End Namespace
