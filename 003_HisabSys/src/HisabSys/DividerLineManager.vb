' Holds the settings of a divider line as one expandable sub-object for the property grid: gap,
' color, thickness and dash style. Each setter stores its value and raises DividerChanged, so the
' owner can redraw by handling that one event. Color, Thick and LineStyle skip the event when the
' value is unchanged, but Gap and ColorApply raise it on every assignment. DividerManagerConverter
' supplies the one-line text shown when the object is collapsed.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(DividerManagerConverter))> _
Public Class DividerManager
    ''' <summary>
    ''' The event passes no arguments, so handlers must read the properties they need back from this
    ''' instance.
    ''' </summary>
    Public Event DividerChanged()

    Private m_gap As Integer

    <Description("Gap between text and divider line.")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DefaultValue(0)> _
    Public Property Gap() As Integer
        Get
            Return m_gap
        End Get
        Set(ByVal value As Integer)
            m_gap = value
            RaiseEvent DividerChanged()
        End Set
    End Property

#Region "Color"
    Private Color_v As Color = Color.DarkRed
    ''' <summary>
    ''' The DefaultValue must match the field initializer, because the designer compares against it
    ''' to decide whether to write the property to code and what Reset restores.
    ''' </summary>
    <DefaultValue(GetType(Color), "DarkRed")> _
    Public Property Color() As Color
        Get
            Return Color_v
        End Get
        Set(ByVal value As Color)
            If Color_v = value Then Exit Property
            Color_v = value
            RaiseEvent DividerChanged()
        End Set
    End Property

#End Region

#Region "ColorApply"
    ''' <summary>
    ''' When false, the converter's summary text leaves the color out.
    ''' </summary>
    Private ColorApply_v As Boolean = False
    <DefaultValue(False)> _
    Public Property ColorApply() As Boolean
        Get
            Return ColorApply_v
        End Get
        Set(ByVal value As Boolean)
            ColorApply_v = value
            RaiseEvent DividerChanged()
        End Set
    End Property

#End Region

#Region "Thick"

    Private Thick_v As Integer = 1
    <DefaultValue(1)> _
    Public Property Thick() As Integer
        Get
            Return Thick_v
        End Get
        Set(ByVal value As Integer)
            If Thick_v = value Then Exit Property
            Thick_v = value
            RaiseEvent DividerChanged()
        End Set
    End Property

#End Region

#Region "LineStyle"

    Private LineStyle_v As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    <DefaultValue(GetType(Drawing2D.DashStyle), "Solid")> _
    Public Property LineStyle() As Drawing2D.DashStyle
        Get
            Return LineStyle_v
        End Get
        Set(ByVal value As Drawing2D.DashStyle)
            If LineStyle_v = value Then Exit Property
            LineStyle_v = value
            RaiseEvent DividerChanged()
        End Set
    End Property

#End Region

End Class

Friend Class DividerManagerConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Every string conversion overwrites this field, so it holds only the last converted instance.
    ''' </summary>
    Private _myClassEG As DividerManager

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is DividerManager Then
            _myClassEG = CType(value, DividerManager)
            ' For example, LineStyle Dash with ColorApply true gives "Dash, Color [DarkRed]", and
            ' with ColorApply false just "Dash".
            Return _myClassEG.LineStyle.ToString + IIf(_myClassEG.ColorApply = True, ", " + _myClassEG.Color.ToString, "")
        Else
            ' Any other target type or value type falls back to the base expandable converter.
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function

End Class


End Namespace
