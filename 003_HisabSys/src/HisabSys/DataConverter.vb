' Supplies the collapsed one-line text for a Data property in the property grid while keeping it
' expandable. Converting a Data to a string yields the database type plus a century flag; for
' example, the defaults MDB and CenturyOn False give "MDB, CenturyOff". Any other request goes to
' ExpandableObjectConverter.
Imports System.ComponentModel
Imports System.Globalization

Namespace HisabSys
Friend Class DataConverter
   Inherits ExpandableObjectConverter

   Dim _myClassEG As Data

   Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

      If destinationType Is GetType(System.String) AndAlso TypeOf value Is Data Then
         ' Return the custom string representation of your class.
         _myClassEG = DirectCast(value, Data)
         Return _myClassEG.DataBaseType.ToString & ", " & "Century" + IIf(_myClassEG.CenturyOn, "On", "Off")
      End If

      Return MyBase.ConvertTo(context, culture, value, destinationType)
   End Function

End Class
End Namespace
