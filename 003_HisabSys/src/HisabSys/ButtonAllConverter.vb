Imports System.ComponentModel

Namespace HisabSys
    ''' <summary>
    ''' Shows a ButtonAll in the property grid as just its FlatStyle name. The expandable base still
    ''' lists every property underneath it.
    ''' </summary>
    Friend Class ButtonAllConverter
        Inherits ExpandableObjectConverter

        Dim _myClassEG As ButtonAll
        Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
                                                     ByVal culture As System.Globalization.CultureInfo, _
                                                     ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(System.String) AndAlso _
            TypeOf value Is ButtonAll Then
                'store a copy of the ClassEg type
                _myClassEG = CType(value, ButtonAll)
                Return _myClassEG.FlatStyle.ToString
            Else
                ' Every other conversion is left to the expandable base converter.
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End If
        End Function
    End Class
End Namespace
