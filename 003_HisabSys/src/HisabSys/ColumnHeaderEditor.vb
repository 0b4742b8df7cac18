' Provides the property-grid presentation of a column header settings object. The converter turns
' the object into a one-line summary and lets the entry expand into its properties. The editor
' paints a small "Abc" preview in the swatch: drawn over the header's fill when custom styling is
' on, and in plain black otherwise.
Imports System.Drawing.Design, System.Windows.Forms, System.Drawing, System.Drawing.Drawing2D
Namespace HisabSys
Friend Class ColumnHeaderConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    ''' <summary>
    ''' Holds only the most recently converted instance and is read nowhere outside ConvertTo.
    ''' </summary>
    Private _myClassEG As ColHeader

    Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As System.Type) As Object
        ' Example: with headers visible, HeightSizeMode AutoSize and ApplyCustom False, the
        ' summary is "Show, AutoSize, System". With ApplyCustom True, the last part becomes the
        ' name of FillColor.FillType.
        If destType Is GetType(System.String) AndAlso TypeOf (value) Is ColHeader Then
            _myClassEG = CType(value, ColHeader)
            Return IIf(_myClassEG.HeadersVisible, "Show", "Hide") + ", " + _
            _myClassEG.HeightSizeMode.ToString + ", " + IIf(_myClassEG.ApplyCustom, _myClassEG.FillColor.FillType.ToString, "System")
        End If
        ' Any other destination type, or a value that is not a ColHeader, goes to the expandable
        ' converter's default handling.
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function

End Class

Public Class ColumnHeaderEditor : Inherits UITypeEditor

    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(e As System.Drawing.Design.PaintValueEventArgs)
        Dim ColHead As ColHeader = CType(e.Value, ColHeader)
        If ColHead.ApplyCustom = True Then
            ' The fill manager is given the swatch bounds both as a rectangle and as a path, with
            ' the header's BackColor. The path is disposed as soon as the fill has been painted.
            Using RectPathGraph As New System.Drawing.Drawing2D.GraphicsPath
                RectPathGraph.AddRectangle(e.Bounds)
                ColHead.FillColor.OnPaint(e.Graphics, e.Bounds.Size, e.Bounds, RectPathGraph, ColHead.BackColor, True)
            End Using
            Using stringFormat = New StringFormat()
                With stringFormat
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .FormatFlags = StringFormatFlags.NoWrap
                End With
                Using sb = New SolidBrush(ColHead.ForeColor)
                    Using fnt As New Font("Arial", 6)
                        e.Graphics.DrawString("Abc", fnt, sb, e.Bounds, stringFormat)
                    End Using
                End Using
            End Using
        Else
            ' With custom styling off, no background is painted and the text is always black,
            ' whatever ForeColor holds.
            Using stringFormat = New StringFormat()
                With stringFormat
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .FormatFlags = StringFormatFlags.NoWrap
                End With
                Using fnt As New Font("Arial", 6)
                    e.Graphics.DrawString("Abc", fnt, Brushes.Black, e.Bounds, stringFormat)
                End Using
            End Using
        End If

    End Sub

End Class
End Namespace
