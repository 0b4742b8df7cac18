Imports System.ComponentModel

Namespace HisabSys
Friend Class DisplayCounterConverter
    Inherits ExpandableObjectConverter

    Dim _myClassEG As DisplayCounter
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
                                                 ByVal culture As System.Globalization.CultureInfo, _
                                                 ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(System.String) AndAlso _
        TypeOf value Is DisplayCounter Then
            'store a copy of the ClassEg type
            _myClassEG = CType(value, DisplayCounter)
            ' Color.ToString gives "Color [DarkOliveGreen]", and removing "Color" leaves "
            ' [DarkOliveGreen]". The defaults therefore display as "7, [DarkOliveGreen]".
            Return _myClassEG.FontSize.ToString() & "," & _
                _myClassEG.ForeColor.ToString.Replace("Color", "")
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function
End Class
End Namespace
