' Holds one bar of a bar graph (its value, color and caption), with default values so a designer
' property grid can reset and skip them. The converter lets the element expand in a property grid
' and shows its Text as the summary, or the fixed type name when Text is empty.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(BarGraphElementConverter))> _
Public Class BarGraphElement
    ''' <summary>
    ''' Each read creates a new brush in the current color, which the caller must dispose.
    ''' </summary>
    Friend ReadOnly Property Brush() As System.Drawing.Brush
        Get
            Return New SolidBrush(Color_v)
        End Get
    End Property

    Friend ReadOnly Property Label() As String
        Get
            ' The label is the number as text, so Value 42 gives "42".
            Label = Value_v.ToString
        End Get
    End Property
    <DefaultValue("")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            If _Text <> value Then
                _Text = value
            End If
        End Set
    End Property
    Private _Text As String = ""
    Public Overrides Function ToString() As String
        Return "BarGraphElement"
    End Function
    <DefaultValue(GetType(Color), "Empty")> _
    Public Property Color() As Color
        Get
            Return Color_v
        End Get
        Set(ByVal value As Color)
            Color_v = value
        End Set
    End Property
    Private Color_v As Color = Color.Empty
    <DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return Value_v
        End Get
        Set(ByVal value As Integer)
            Value_v = value
        End Set
    End Property
    Private Value_v As Integer
End Class
Friend Class BarGraphElementConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Keeps the last element converted and is reassigned on every string conversion.
    ''' </summary>
    Private _myClassEG As BarGraphElement

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
        ByVal culture As System.Globalization.CultureInfo, _
        ByVal value As Object, ByVal destinationType As System.Type) As Object

        If destinationType Is GetType(System.String) AndAlso TypeOf value Is BarGraphElement Then

            _myClassEG = DirectCast(value, BarGraphElement)

            ' Text "Sales" shows as Sales, and an empty Text shows BarGraphElement from ToString.
            Return IIf(_myClassEG.Text.Length > 0, _myClassEG.Text, _myClassEG.ToString)
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)

    End Function
End Class
End Namespace
