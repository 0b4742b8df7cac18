' Holds date-picker option flags and a display string for null dates, and raises one argument-less
' change event whenever any option is assigned. Setters raise the event even when the new value
' equals the old one. The converter attached by attribute lets a property grid show the object as
' an expandable node whose collapsed text summarizes the options.
Imports System.ComponentModel

Namespace HisabSys
''' <summary>
''' Every setter calls OnOptionsChanged, so one handler on OptionsChanged sees all option edits.
''' </summary>
<TypeConverter(GetType(dtPickerOptionsConverter))> Public Class dtPickerOptions

    ''' <summary>
    ''' The event carries no data, so a handler must reread the properties to learn what changed.
    ''' </summary>
    Public Event OptionsChanged()

    <DefaultValue(False)> Public Property CenturyOn As Boolean
        Get
            Return _CenturyOn
        End Get
        Set(value As Boolean)
            ' The field is stored before the event is raised, so a handler reading CenturyOn
            ' already sees the new value.
            _CenturyOn = value
            OnOptionsChanged()
        End Set
    End Property

    Private _CenturyOn As Boolean = False

    <Description("True - No support make blank/null by pressing DEL key")> <DefaultValue(False)> Public Property NoDelKeySupport As Boolean
        Get
            Return _NoDelKeySupport
        End Get
        Set(value As Boolean)
            _NoDelKeySupport = value
            OnOptionsChanged()
        End Set
    End Property

    Private _NoDelKeySupport As Boolean = False

    <Description("False - No support Dp,Dn key at TextBox region.")> <DefaultValue(False)> Public Property UpDnKeySupport As Boolean
        Get
            Return _UpDnKeySupport
        End Get
        Set(value As Boolean)
            _UpDnKeySupport = value
            OnOptionsChanged()
        End Set
    End Property

    Private _UpDnKeySupport As Boolean = False

    <Description("How the null date value will be displayed.")> <DefaultValue("null")> Public Property NullValue As String
        Get
            Return _NullValue
        End Get
        Set(value As String)
            _NullValue = value
            OnOptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' This initializer matches the DefaultValue attribute, so a designer treats an unchanged value
    ''' as default and does not serialize it.
    ''' </summary>
    Private _NullValue As String = "null"



    ''' <summary>
    ''' An override that does not call the base method stops OptionsChanged from being raised.
    ''' </summary>
    Protected Overridable Sub OnOptionsChanged()
        RaiseEvent OptionsChanged()

    End Sub


End Class

Friend Class dtPickerOptionsConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Overwritten on every string conversion, so it only ever holds the last object converted.
    ''' </summary>
    Private _myClassEG As dtPickerOptions

    Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object

        If destinationType Is GetType(String) AndAlso TypeOf value Is dtPickerOptions Then
            ' UpDnKeySupport does not appear in the summary text.
            _myClassEG = DirectCast(value, dtPickerOptions)

            ' NullValue must not be Nothing here. With the defaults this gives "null, Century Off,
            ' No Del".
            Return _myClassEG.NullValue.ToString + ", Century " + IIf(_myClassEG.CenturyOn, "On", "Off") + IIf(_myClassEG.NoDelKeySupport, ", Support ", ", No ") + "Del"

        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function


End Class
End Namespace
