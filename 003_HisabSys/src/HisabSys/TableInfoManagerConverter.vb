Imports System.ComponentModel

Namespace HisabSys
''' <summary>
''' Summarises only FieldsVirtual and Filter, e.g. "[FieldsVirtual: Yes][Filter: No]". A Nothing
''' value throws on Length.
''' </summary>
Friend Class TableInfoManagerConverter
    Inherits ExpandableObjectConverter

    Dim _myClassEG As TableInfoManager
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
                                                ByVal culture As System.Globalization.CultureInfo, _
                                                ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(System.String) AndAlso _
        TypeOf value Is TableInfoManager Then
            'store a copy of the ClassEg type
            _myClassEG = CType(value, TableInfoManager)
            Return "[FieldsVirtual: " + IIf(_myClassEG.FieldsVirtual.Length > 0, "Yes", "No") + "][" + _
                  "Filter: " + IIf(_myClassEG.Filter.Length > 0, "Yes", "No") + "]"
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function
End Class
End Namespace
