' Holds range-check settings for a date picker value: the kind of check, the minimum and maximum
' dates, and whether an error icon is shown. The converter lets these be expanded in a property
' grid and shows the collapsed object as its check type name.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(ValueRangeManagerDtPickerConverter))> Public Class ValueRangeManagerDtPicker
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The initializer and DefaultValue agree on NoCheck, so an unchanged value is treated as
    ''' default.
    ''' </summary>
    <DefaultValue(GetType(eRangeChkTyp), "NoCheck")> Public Property CheckTyp As eRangeChkTyp = eRangeChkTyp.NoCheck

    ''' <summary>
    ''' Both bounds start at Date.MinValue through their initializers.
    ''' </summary>
    <DefaultValue(GetType(DateTime), "Nothing")> Public Property MinValue As Date = Date.MinValue  ' Variant Expected value greater or less than...
    <DefaultValue(GetType(DateTime), "Nothing")> Public Property MaxValue As Date = Date.MinValue '
    <Description("True - For invalid entry shows error icon.")> <DefaultValue(True)> Public Property ShowErrorIcon As Boolean = True

End Class

Friend Class ValueRangeManagerDtPickerConverter
    Inherits ExpandableObjectConverter

    Private _myClassEG As ValueRangeManagerDtPicker

    Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object

        If destinationType Is GetType(String) AndAlso TypeOf value Is ValueRangeManagerDtPicker Then
            _myClassEG = DirectCast(value, ValueRangeManagerDtPicker)

            ' With the default settings the collapsed object reads "NoCheck".
            Return _myClassEG.CheckTyp.ToString

        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
