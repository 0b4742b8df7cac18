' Holds the rotation settings of a painted image or text, and supplies the property-grid converter
' for CornersProperty. RotationManager raises RotationChanged from each setter, and whatever holds
' it repaints in response. CornerConverter turns text typed in the property grid into a
' CornersProperty and turns one back into text. It also gives the designer an InstanceDescriptor,
' so generated code rebuilds the value through the four-Short constructor.
Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' Rotation of a painted image or text: the angle in degrees and where the text is placed.
''' A change raises RotationChanged.
''' </summary>
<TypeConverter(GetType(RotationManagerConverter))> _
Public Class RotationManager
    Public Event RotationChanged()

    Private Angle_v As Single = 0
    <DefaultValue(0.0F), Description("Angle of rotation in degrees.")> _
    Public Property Angle() As Single
        Get
            Return Angle_v
        End Get
        Set(ByVal value As Single)
            ' The event is raised on every assignment, even of the same value, so listeners are
            ' notified on each set.
            Angle_v = value
            RaiseEvent RotationChanged()
        End Set
    End Property

    Private TextQuadrant_v As eTextPaintAlign = eTextPaintAlign.Quadrant
    <DefaultValue(GetType(eTextPaintAlign), "Quadrant")> _
    Public Property TextQuadrant() As eTextPaintAlign
        Get
            Return TextQuadrant_v
        End Get
        Set(ByVal value As eTextPaintAlign)
            TextQuadrant_v = value
            RaiseEvent RotationChanged()
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Angle_v.ToString() & Chr(176)
    End Function
End Class

''' <summary>
''' Property grid converter of CornersProperty: shows the common radius (or the four corners) and
''' lets the designer write the object back through its four-corner constructor.
''' </summary>
Public Class CornerConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        ' Beyond the base types, only strings are accepted. CanConvertTo adds InstanceDescriptor
        ' so that the designer can write code for the value.
        If sourceType Is GetType(String) Then Return True
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If destinationType Is GetType(Design.Serialization.InstanceDescriptor) Then Return True
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            ' One part becomes a value for all corners and four parts go to the four-Short
            ' constructor in the order typed. For example, "4" uses the one-Short constructor and
            ' "1, 2, 3, 4" uses the four-Short one. A non-numeric part makes CShort throw, and two
            ' or three parts fall through to the base class.
            Dim parts() As String = CStr(value).Split(","c)
            If parts.Length = 1 Then Return New CornersProperty(CShort(parts(0).Trim))
            If parts.Length = 4 Then Return New CornersProperty(CShort(parts(0).Trim), CShort(parts(1).Trim), CShort(parts(2).Trim), CShort(parts(3).Trim))
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        Dim c As CornersProperty = TryCast(value, CornersProperty)
        If c IsNot Nothing Then
            If destinationType Is GetType(String) Then
                ' Unless All is -1, the single All value is shown. At -1 the four corners are
                ' joined in the same order that ConvertFrom's four-part case passes them on, so
                ' the text round-trips.
                If c.All <> -1 Then Return c.All.ToString
                Return String.Join(", ", c.LowerLeft, c.LowerRight, c.UpperLeft, c.UpperRight)
            End If
            If destinationType Is GetType(Design.Serialization.InstanceDescriptor) Then
                ' Generated code always calls the four-Short constructor with the corner values,
                ' even when All is set.
                Dim ctor = GetType(CornersProperty).GetConstructor(New Type() {GetType(Short), GetType(Short), GetType(Short), GetType(Short)})
                Return New Design.Serialization.InstanceDescriptor(ctor, New Object() {c.LowerLeft, c.LowerRight, c.UpperLeft, c.UpperRight})
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

End Namespace
