' Groups the formatting settings for one data field: the field name, a hidden flag, an image
' column name, a row field list, an ordered set of ConditionalStyle rules, and a style for null
' values. The ComponentModel attributes decide how the designer's property grid groups, defaults
' and serializes each setting. The two nested objects are read-only and marked for Content
' serialization, so the designer fills in their contents instead of replacing them.
' ConditionColumnConverter keeps the object expandable in the grid and gives it a one-line label.
Namespace HisabSys.DGV
<ComponentModel.TypeConverter(GetType(ConditionColumnConverter)), ComponentModel.Description("Cell formatting unit(s) of specified FieldName.")>
Public Class ConditionColumn
    <ComponentModel.Category("RegularValues"), ComponentModel.DefaultValue("")>
    Public Property FieldName As String = ""
    <ComponentModel.DefaultValue(False)>
    Public Property FieldIsHidden As Boolean = False
    <ComponentModel.Category("RegularValues"), ComponentModel.DefaultValue(""),ComponentModel.Description("Unbound ImageColumn name which shows Image/image from ImageFile deponding on value of FieldName.")>
    Public Property ImageColumn As String = ""
    <ComponentModel.Category("RegularValues"), ComponentModel.DefaultValue("")>
    Public Property FieldListOfRow As String = ""

    <ComponentModel.Category("RegularValues"), ComponentModel.Description("Conditional cell formatting parameters."),
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content),
     ComponentModel.TypeConverter(GetType(ConditionalStyleCollectionConverter))>
    Public ReadOnly Property Conditions As ConditionalStyleCollection = New ConditionalStyleCollection

    <ComponentModel.Category("NullValue"), ComponentModel.Description("Cell formatting for null value."),
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property NullStyle As ConditionalNullStyle = New ConditionalNullStyle
End Class
Friend Class ConditionColumnConverter
    Inherits ComponentModel.ExpandableObjectConverter
    ''' <summary>
    ''' Holds the last value converted to a label and is only read inside ConvertTo.
    ''' </summary>
    Private _myClassEG As ConditionColumn
    Public Overrides Function ConvertTo(context As ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, ByVal value As Object, destType As Type) As Object
        If destType Is GetType(System.String) AndAlso
               TypeOf value Is ConditionColumn Then
            _myClassEG = CType(value, ConditionColumn)
            ' For example, FieldName "Qty" with FieldIsHidden True gives "Qty (Hidden)"; requests
            ' for other target types go to the base converter.
            Return _myClassEG.FieldName.ToString + IIf(_myClassEG.FieldIsHidden, " (Hidden)", "")
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class
End Namespace
