' Turns a TooltipManager into a one-line summary string, leaving every other conversion to the
' expandable base converter.
Imports System.ComponentModel

Namespace HisabSys
Friend Class TooltipManagerConverter : Inherits ExpandableObjectConverter
    Private _myClassEG As TooltipManager
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is TooltipManager Then
            _myClassEG = DirectCast(value, TooltipManager)
            ' With ModeOn True and Text "Save" this gives "Tips: Save"; otherwise "No Tips". IIf
            ' evaluates both branches, so Text is read either way.
            Return IIf(_myClassEG.ModeOn = True, "Tips: " & _myClassEG.Text, "No Tips")
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function
End Class
End Namespace
