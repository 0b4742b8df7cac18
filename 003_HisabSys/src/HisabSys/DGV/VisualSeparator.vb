' Holds two colors and a field name for grid separators, and reports every change through one
' event. The converter lets a property grid show the object as its field name and expand it so the
' three values can be edited.
Namespace HisabSys.DGV
<System.ComponentModel.TypeConverter(GetType(VisualSeparatorConverter))>
<System.ComponentModel.Description("Manage color separation between consecutive values of the specified FieldName.")>
Public Class VisualSeparator


    ''' <summary>
    ''' Raised by each setter after the new value is stored. There is no check that the value
    ''' changed, so assigning the same value still notifies listeners.
    ''' </summary>
    Public Event VisualSeparatorChanged()

    Protected Overridable Sub OnVisualSeparatorChanged()
        RaiseEvent VisualSeparatorChanged()
    End Sub

    Private Color1_v As Color = Color.Empty
    Private Color2_v As Color = Color.Empty
    Private FieldName_v As String = ""

    ''' <summary>
    ''' The string "Empty" converts to Color.Empty, which matches the field's initial value, so the
    ''' designer treats an untouched color as the default.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Color), "Empty")>
    Public Property Color1() As Color
        Get
            Return Color1_v
        End Get
        Set(ByVal value As Color)
            Color1_v = value
            OnVisualSeparatorChanged()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Color), "Empty")>
    Public Property Color2() As Color
        Get
            Return Color2_v
        End Get
        Set(ByVal value As Color)
            Color2_v = value
            OnVisualSeparatorChanged()
        End Set
    End Property

    ''' <summary>
    ''' RefreshProperties.All makes the grid requery every property after an edit.
    ''' NotifyParentProperty lets the parent row, which shows this name through the converter,
    ''' update as well.
    ''' </summary>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)>
    <System.ComponentModel.NotifyParentProperty(True)>
    <System.ComponentModel.DefaultValue("")>
    Public Property FieldName() As String
        Get
            Return FieldName_v
        End Get
        Set(ByVal value As String)
            FieldName_v = value
            OnVisualSeparatorChanged()
        End Set
    End Property

End Class
Class VisualSeparatorConverter
    Inherits System.ComponentModel.ExpandableObjectConverter
    ''' <summary>
    ''' Holds the last instance converted to text; it is read only within the same ConvertTo call.
    ''' </summary>
    Private _myClassEG As VisualSeparator

    Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As Type) As Object
        If destType Is GetType(String) AndAlso TypeOf value Is VisualSeparator Then
            _myClassEG = DirectCast(value, VisualSeparator)
            Return _myClassEG.FieldName
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class

End Namespace
