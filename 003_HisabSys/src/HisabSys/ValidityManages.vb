' Holds a control's validation options as one expandable designer property: whether an entry is
' required, whether a required mark is shown, and whether an error icon appears. Setting Required
' or RequiredSignShow raises ValidityOptionsChanged, so a subscriber learns of the change. The
' converter builds the collapsed summary text from Required and ShowErrorIcon only.
Imports System.ComponentModel
Namespace HisabSys
<TypeConverter(GetType(ValidityManagesConverter))> _
Public Class ValidityManages
    ''' <summary>
    ''' Raised on every set of Required or RequiredSignShow, even when the value is unchanged;
    ''' changing ShowErrorIcon raises nothing.
    ''' </summary>
    Event ValidityOptionsChanged()

    ''' <summary>
    ''' Lets a derived class raise the event; the property setters raise it directly rather than
    ''' through this method.
    ''' </summary>
    Protected Sub OnValidityOptionsChanged()
        RaiseEvent ValidityOptionsChanged()
    End Sub
    <System.ComponentModel.Description("True - For invalid entry shows error icon.") _
    , DefaultValue(True)> _
    Public Property ShowErrorIcon() As Boolean = True
    <System.ComponentModel.Description("True - Entry must for validation.") _
    , DefaultValue(False)> _
    Public Property Required() As Boolean
        Get
            Return m_Required
        End Get
        Set(ByVal value As Boolean)
            ' The field is stored before the event fires, so handlers that read Required see the
            ' new value.
            m_Required = value
            RaiseEvent ValidityOptionsChanged()
        End Set
    End Property
    Private m_Required As Boolean = False
    <System.ComponentModel.Description("True - Shows the * sign for required.") _
    , DefaultValue(True)> _
    Public Property RequiredSignShow() As Boolean
        Get
            Return m_RequiredSignShow
        End Get
        Set(ByVal value As Boolean)
            m_RequiredSignShow = value
            RaiseEvent ValidityOptionsChanged()
        End Set
    End Property
    Private m_RequiredSignShow As Boolean = True
End Class
Friend Class ValidityManagesConverter
    Inherits ExpandableObjectConverter

    Private _myClassEG As ValidityManages

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
        ByVal culture As System.Globalization.CultureInfo, _
        ByVal value As Object, ByVal destinationType As System.Type) As Object

        ' RequiredSignShow has no part in the summary text; any other target type or value goes to
        ' the base converter.
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is ValidityManages Then

            _myClassEG = DirectCast(value, ValidityManages)
            ' With the defaults this gives "Not Required, ShowError"; with Required on and
            ' ShowErrorIcon off it gives "Required " with a trailing space.
            Return IIf(_myClassEG.Required, "", "Not ") + "Required" + IIf(_myClassEG.ShowErrorIcon, ", ShowError", " ")
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)

    End Function
End Class
End Namespace
