Imports System.ComponentModel
Imports System.Drawing.Design

Namespace HisabSys
''' <summary>
''' Paints a small preview swatch of the ButtonAll settings next to the property in the designer
''' grid.
''' </summary>
Public Class ButtonAllEditor
    Inherits System.Drawing.Design.UITypeEditor
    ''' <summary>
    ''' Returning True makes the grid call PaintValue to draw the swatch.
    ''' </summary>
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' e.Value must be a ButtonAll. Drawing goes fill, border, caption, so the border and the text
    ''' sit on top of the background.
    ''' </summary>
    Public Overloads Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim lbtn As ButtonAll = DirectCast(e.Value, ButtonAll)

        'Background color of buttons
        Using myBrush As SolidBrush = New SolidBrush(lbtn.BackColor)
            e.Graphics.FillRectangle(myBrush, e.Bounds)
        End Using

        ''draw dummy button border
        Using btnBorderPen As Pen = New Pen(lbtn.FlatBorderColor, lbtn.FlatBorderSize)
            e.Graphics.DrawRectangle(btnBorderPen, e.Bounds)
        End Using

        ''draw caption
        Using strFormat As StringFormat = New StringFormat
            With strFormat
                .Alignment = StringAlignment.Center
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With
            Using myBrush As SolidBrush = New SolidBrush(lbtn.ForeColor)
                ' Size 6 keeps the "Btn" caption inside the small swatch, whatever size the real
                ' font has.
                Using swatchFont As Font = New Font(lbtn.Font.FontFamily, 6)
                    e.Graphics.DrawString("Btn", swatchFont, myBrush, e.Bounds, strFormat)
                End Using
            End Using
        End Using
    End Sub
End Class
End Namespace
