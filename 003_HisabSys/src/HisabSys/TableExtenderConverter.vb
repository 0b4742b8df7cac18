Imports System.ComponentModel

Namespace HisabSys
''' <summary>
''' Shows which parts are set. For example, only TableName filled gives "[Table: Yes][Fields:
''' No][Relation: No]".
''' </summary>
Friend Class TableExtenderConverter
    Inherits ExpandableObjectConverter

    Dim _myClassEG As TableExtender
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
                                                  ByVal culture As System.Globalization.CultureInfo, _
                                                  ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(System.String) AndAlso _
        TypeOf value Is TableExtender Then
            'store a copy of the ClassEg type
            _myClassEG = CType(value, TableExtender)
            ' Every property must be non-Nothing, because a Nothing string throws on Length.
            Return "[Table: " + IIf(_myClassEG.TableName.Length > 0, "Yes", "No") + "][" + _
                  "Fields: " + IIf(_myClassEG.FieldList.Length > 0, "Yes", "No") + "][" + _
                  "Relation: " + IIf(_myClassEG.Relation.Length > 0, "Yes", "No") + "]"
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function
End Class

End Namespace
