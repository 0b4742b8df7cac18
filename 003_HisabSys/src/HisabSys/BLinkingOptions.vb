' Holds blink settings: on/off, an interval in milliseconds, a fore color and whether to apply it.
' A property grid shows them as one expandable entry through BlinkingOptionsConverter. Each setter
' raises BlinkOptionsChanged so that a subscribed owner can react, and the converter builds the
' collapsed summary text from BlinkingOn and BlinkInterval.
Imports System.ComponentModel
Imports System.Timers

Namespace HisabSys
<TypeConverter(GetType(BlinkingOptionsConverter))> _
Public Class BlinkingOptions

    Public Event BlinkOptionsChanged()
    Dim BlinkingOn_v As Boolean = False
    <DefaultValue(False)> _
    Public Property BlinkingOn() As Boolean
        Get
            Return BlinkingOn_v
        End Get
        Set(ByVal value As Boolean)
            BlinkingOn_v = value
            ' This fires on every assignment, even one that repeats the current value, unlike
            ' ForeColor and ForeColorApply.
            RaiseEvent BlinkOptionsChanged()
        End Set
    End Property

    Dim BlinkInterval_v As Integer = 200
    <Description("Blinking interval in mili second")> _
    <DefaultValue(200)> _
    Public Property BlinkInterval() As Integer
        Get
            ' Negative values become 100, not the default 200; zero passes through unchanged.
            If BlinkInterval_v < 0 Then BlinkInterval_v = 100
            Return BlinkInterval_v
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then value = 100
            BlinkInterval_v = value
            RaiseEvent BlinkOptionsChanged()
        End Set
    End Property

    Dim ForeColor_v As Color = SystemColors.ControlText
    <DefaultValue(GetType(Color), "ControlText")> _
    Public Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As Color)
            ' Equal colors return early, so assigning the same color again raises no event.
            If ForeColor_v = value Then Exit Property
            ForeColor_v = value
            RaiseEvent BlinkOptionsChanged()
        End Set
    End Property

    Dim ForeColorApply_v As Boolean = False
    <DefaultValue(False)> _
    Public Property ForeColorApply() As Boolean
        Get
            Return ForeColorApply_v
        End Get
        Set(ByVal value As Boolean)
            If ForeColorApply_v = value Then Exit Property
            ForeColorApply_v = value
            RaiseEvent BlinkOptionsChanged()
        End Set
    End Property
End Class

Class BlinkingOptionsConverter
    Inherits ExpandableObjectConverter
    Private _myClassEG As BlinkingOptions
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso _
    TypeOf value Is BlinkingOptions Then
            _myClassEG = DirectCast(value, BlinkingOptions)
            ' For example, BlinkingOn True with interval 200 gives "On, 200", and BlinkingOn False
            ' gives "Off" with no interval. IIf returns Object, and + joins the two strings.
            Return IIf(_myClassEG.BlinkingOn, "On", "Off") + IIf(_myClassEG.BlinkingOn, ", " & _myClassEG.BlinkInterval.ToString, "")
        End If
        ' Other target types, or a value that is not a BlinkingOptions, fall back to the base
        ' expandable conversion.
        Return MyBase.ConvertTo(context, culture, _
        value, destinationType)
    End Function
End Class
End Namespace
