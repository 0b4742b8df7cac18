' Stores the back and fore colors for a disabled state and raises DisabledColorsChanged whenever
' either one is set. DisabledColorManagerConverter lets a property grid expand the object and
' shows it as the two color names. DisabledColorEditor draws a preview in the grid: the back color
' filled in, with "Abc" written over it in the fore color.
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.Control
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Drawing.Text

Namespace HisabSys
<Editor(GetType(DisabledColorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
<TypeConverter(GetType(DisabledColorManagerConverter))> _
Public Class DisabledColorManager

    Public Event DisabledColorsChanged()

    Public Sub New()
        ' Sets the fields rather than the properties, so constructing raises no event. The values
        ' match the DefaultValue attributes below.
        BackColor_v = SystemColors.Control
        ForeColor_v = SystemColors.ControlText
    End Sub



    Private BackColor_v As Color
    <DefaultValue(GetType(Color), "Control")> _
    Public Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal Value As Color)
            BackColor_v = Value
            ' Raised on every assignment, even when the color is unchanged.
            RaiseEvent DisabledColorsChanged()
        End Set
    End Property

    Private ForeColor_v As Color
    <DefaultValue(GetType(Color), "ControlText")> _
    Public Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal Value As Color)
            ForeColor_v = Value
            RaiseEvent DisabledColorsChanged()
        End Set
    End Property

End Class


Friend Class DisabledColorManagerConverter
    Inherits ExpandableObjectConverter
    Dim _myClassEG As DisabledColorManager
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is DisabledColorManager Then

            _myClassEG = CType(value, DisabledColorManager)

            ' Color.Name gives a known color's name, or the ARGB value in hex for other colors. A
            ' new instance shows as "Control, ControlText".
            Return _myClassEG.BackColor.Name & ", " & _myClassEG.ForeColor.Name
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function

End Class

Public Class DisabledColorEditor
    Inherits UITypeEditor


    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Returning True makes the property grid call PaintValue to draw the preview box.
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim oDcm As DisabledColorManager = _
                CType(e.Value, DisabledColorManager)

        Using br As New SolidBrush(oDcm.BackColor)
            e.Graphics.FillRectangle(br, e.Bounds)
        End Using

        Using sf As New StringFormat
            With sf
                .Alignment = StringAlignment.Center
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With
            ' Uses a 6-point font, and the centred no-wrap format places the sample text in the
            ' middle of the preview rectangle.
            Using br As New SolidBrush(oDcm.ForeColor), fnt As New Font("Arial", 6)
                e.Graphics.DrawString("Abc", _
                    fnt, br, e.Bounds, sf)
            End Using
        End Using
    End Sub
End Class


End Namespace
