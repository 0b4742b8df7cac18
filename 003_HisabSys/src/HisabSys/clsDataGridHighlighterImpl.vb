' Holds the selection-highlight settings for a data grid and announces each change through a
' single event. Every setter raises HighlighterChanged on each assignment, with no equality check.
' The converter summarizes the object in the property grid from ModeOn alone. The editor paints a
' preview swatch that uses the custom colors only when ColorMode is Custom and otherwise uses the
' system highlight colors.
Imports System.Drawing.Design, System.ComponentModel
Imports System.Drawing, System.Windows.Forms

Namespace HisabSys
<TypeConverter(GetType(HighlighterConverter)), _
Editor(GetType(DgvHighlighterEditor), GetType(UITypeEditor))>
Public Class Highlighter

#Region "Event"
    ''' <summary>
    ''' The only notification this class raises. Listeners cannot tell which property changed, so
    ''' they must re-read all four properties.
    ''' </summary>
    Public Event HighlighterChanged()

    ''' <summary>
    ''' Overridable, so a derived class can intercept every property change in one place.
    ''' </summary>
    Protected Overridable Sub OnHighlighterChanged()
        RaiseEvent HighlighterChanged()
    End Sub

#End Region

#Region "Property"
    ''' <summary>
    ''' True - FullRowSelect; False - CellSelect. See> MoveByENTER.
    ''' </summary>
    <Description("True - FullRowSelect; False - CellSelect. See> MoveByENTER."), _
    DefaultValue(GetType(Boolean), "True")> _
    Public Property ModeOn As Boolean
        Get
            Return ModeOn_v
        End Get
        Set(value As Boolean)
            ModeOn_v = value
            OnHighlighterChanged()
        End Set
    End Property
    ''' <summary>
    ''' Starts True, matching DefaultValue, so the full-row mode described above is the default and
    ''' is not written out by the designer.
    ''' </summary>
    Private ModeOn_v As Boolean = True

    <DefaultValue(GetType(Color), "Gold")> _
    Public Property HighlightColor As Color
        Get
            Return HighlightColor_v
        End Get
        Set(value As Color)
            HighlightColor_v = value
            OnHighlighterChanged()
        End Set
    End Property
    Private HighlightColor_v As Color = Color.Gold

    <DefaultValue(GetType(Color), "Black")> _
    Public Property ForeColor As Color
        Get
            Return ForeColor_v
        End Get
        Set(value As Color)
            ForeColor_v = value
            OnHighlighterChanged()
        End Set
    End Property
    Private ForeColor_v As Color = Color.Black

    ''' <summary>
    ''' Only the value Custom makes the preview use HighlightColor and ForeColor. Any other value
    ''' previews with SystemColors.Highlight and SystemColors.HighlightText.
    ''' </summary>
    <DefaultValue(GetType(eColorSourceMode), "Custom")> _
    Public Property ColorMode As eColorSourceMode
        Get
            Return ColorMode_v
        End Get
        Set(value As eColorSourceMode)
            ColorMode_v = value
            OnHighlighterChanged()
        End Set
    End Property
    Private ColorMode_v As eColorSourceMode = eColorSourceMode.Custom

#End Region

End Class

''' <summary>
''' The TypeConverter and the UITypeEditor are needed as soon as the HighlighterProperty
''' is accessed from Visual Studio's properties window.
''' </summary>
Friend Class HighlighterConverter : Inherits System.ComponentModel.ExpandableObjectConverter

    ''' <summary>
    ''' Holds the last converted instance, used only inside ConvertTo.
    ''' </summary>
    Private _myClassEG As Highlighter

    Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As System.Type) As Object
        ' Example: ModeOn True gives "Shown" and False gives "Hidden". No other property appears
        ' in the summary.
        If destType Is GetType(System.String) AndAlso TypeOf (value) Is Highlighter Then
            _myClassEG = CType(value, Highlighter)
            Return IIf(_myClassEG.ModeOn, "Shown", "Hidden")
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function

End Class

''' <summary> 
''' A type editor for the Highlighter object.
''' </summary>
Public Class DgvHighlighterEditor : Inherits UITypeEditor

    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(e As System.Drawing.Design.PaintValueEventArgs)
        Dim dgvHighlighter As Highlighter = CType(e.Value, Highlighter)
        ' The background follows the same Custom-versus-system rule as the text color chosen
        ' below.
        If dgvHighlighter.ColorMode = eColorSourceMode.Custom Then
            Using sb = New SolidBrush(dgvHighlighter.HighlightColor)
                e.Graphics.FillRectangle(sb, e.Bounds)
            End Using
        Else
            Using sb = New SolidBrush(SystemColors.Highlight)
                e.Graphics.FillRectangle(sb, e.Bounds)
            End Using
        End If

        Using stringFormat = New StringFormat()
            With stringFormat
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With
            ' IIf evaluates both colors and returns Object, which is converted back to Color for
            ' the brush. The text color therefore always pairs with the background chosen above.
            Using sb = New SolidBrush(IIf(dgvHighlighter.ColorMode = eColorSourceMode.Custom, _
                               dgvHighlighter.ForeColor, SystemColors.HighlightText))
                Using fnt = New Font("Arial", 6)
                    e.Graphics.DrawString("Text", fnt, sb, e.Bounds, stringFormat)
                End Using
            End Using
        End Using
    End Sub

End Class
End Namespace
