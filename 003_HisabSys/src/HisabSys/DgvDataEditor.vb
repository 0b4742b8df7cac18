' Paints the property-grid swatch for a Data value by splitting the box in two. The top half is
' filled with RowEditingColor and labeled "Edit"; the bottom half is filled with RowValidatedColor
' and labeled "Validate". GetPaintValueSupported returns True so the grid calls PaintValue.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Imports System.Drawing

Namespace HisabSys
Public Class DgvDataEditor
   Inherits UITypeEditor

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        'return true to indicate we paint values
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)

        Dim o_DgvData As Data = DirectCast(e.Value, Data)
        ' Height / 2 is floating division, converted to Integer by round-half-to-even. An odd
        ' height such as 13 gives 6.5, which is stored as 6 for each half's height.
        Dim Rect1 As New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height / 2)
        Dim Rect2 As New Rectangle(e.Bounds.X, e.Bounds.Y + e.Bounds.Height / 2, e.Bounds.Width, e.Bounds.Height / 2)

        Using br1 As New SolidBrush(o_DgvData.RowEditingColor)
            e.Graphics.FillRectangle(br1, Rect1)
        End Using

        Using br1 As New SolidBrush(o_DgvData.RowValidatedColor)
            e.Graphics.FillRectangle(br1, Rect2)
        End Using

        Using sf As New StringFormat
            With sf
                .Alignment = StringAlignment.Center
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With

            Using fnt As New Font("Arial", 6)
                e.Graphics.DrawString("Edit", fnt, Brushes.Black, Rect1, sf)
                e.Graphics.DrawString("Validate", fnt, Brushes.Black, Rect2, sf)
            End Using
        End Using

    End Sub

End Class
End Namespace
