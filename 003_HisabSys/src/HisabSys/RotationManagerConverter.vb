' Lets a RotationManager expand in a property grid and uses its own ToString as the collapsed
' text. Every other conversion falls through to ExpandableObjectConverter.
Imports System.ComponentModel

Namespace HisabSys
Friend Class RotationManagerConverter
    Inherits ExpandableObjectConverter
    Dim _myClassEG As RotationManager

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

        If destinationType Is GetType(String) AndAlso TypeOf value Is RotationManager Then
            _myClassEG = DirectCast(value, RotationManager)
            Return _myClassEG.ToString()
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
