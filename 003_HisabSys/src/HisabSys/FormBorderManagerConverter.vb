' Gives a FormBorderManager property its collapsed text in the property grid while leaving it
' expandable, showing the outer and inner on/off states. For example, ModeOn True with
' InnerBorderModeOn False reads "On, Inner Off". Other conversions are left to
' ExpandableObjectConverter.
Imports System.ComponentModel
Imports System.Globalization

Namespace HisabSys
Friend Class FormBorderManagerConverter
   Inherits ExpandableObjectConverter

   Dim _myClassEG As FormBorderManager

   Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

      If destinationType Is GetType(System.String) AndAlso TypeOf value Is FormBorderManager Then
         'Return the custom string representation of your class.
         _myClassEG = DirectCast(value, FormBorderManager)
         Return IIf(_myClassEG.ModeOn, "On", "Off") + ", Inner " + IIf(_myClassEG.InnerBorderModeOn, "On", "Off")
      End If

      Return MyBase.ConvertTo(context, culture, value, destinationType)
   End Function

End Class
End Namespace
