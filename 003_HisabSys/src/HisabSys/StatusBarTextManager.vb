' Holds the status-bar settings a control exposes as one nested designer property: the text to
' show, whether tips appear on mouse hover or on focus, an optional control used as a local status
' bar, and the colors to use. The converter named in the attribute lets the property grid expand
' the object into these settings and show only StatusBarText on the collapsed row. Assigning
' LocalStatusBar also sets TextColorOnFocus, so the final value of that color depends on the order
' in which the two are set.
Imports System.ComponentModel

Namespace HisabSys
''' <summary>
''' Shown as an expandable property in the designer grid, collapsed to its StatusBarText.
''' </summary>
<TypeConverter(GetType(StatusBarTextManagerConverter))> _
Public Class StatusBarTextManager
    <System.ComponentModel.Description("The StatusBar text to be displayed") _
    , DefaultValue("")> _
    Public Property StatusBarText() As String = ""

    <DefaultValue(True)> _
    Public Property ShowTipByMouse() As Boolean = 1

    <System.ComponentModel.Description("True - Shows tips at just benith or above of this control when it got focus (in absence of HisabStatusBar or LocalStatusBar).") _
    , DefaultValue(True)> _
    Public Property ShowTipByFocus() As Boolean = 1

    <System.ComponentModel.Description("The control to be used as local StatusBar.") _
    , DefaultValue(GetType(Control), "Nothing")> _
    Public Property LocalStatusBar() As Control
        Get
            Return LocalStatusBar_v
        End Get
        Set(ByVal value As Control)
            ' Copies the control's ForeColor only at the moment it is assigned; later color
            ' changes are not picked up, and assigning Nothing keeps the previous color.
            LocalStatusBar_v = value
            If LocalStatusBar_v IsNot Nothing Then
                TextColorOnFocus = LocalStatusBar_v.ForeColor
            End If
        End Set
    End Property
    Private LocalStatusBar_v As Control = Nothing

    <System.ComponentModel.Description("The color to be used for StatusBar Text when mouse is on the control but not Focused.") _
    , DefaultValue(GetType(Color), "Purple")> _
    Public Property TextColorOnMouse() As Color = Color.Purple

    <System.ComponentModel.Description("The color to be used for StatusBar Text when control is Focused.") _
    , DefaultValue(GetType(Color), "Empty")> _
    Friend Property TextColorOnFocus() As Color = Color.Empty
End Class
Friend Class StatusBarTextManagerConverter
    Inherits ExpandableObjectConverter

    Private _myClassEG As StatusBarTextManager

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, _
        ByVal culture As System.Globalization.CultureInfo, _
        ByVal value As Object, ByVal destinationType As System.Type) As Object

        ' Only a string conversion of this class is handled here; any other target type or value
        ' falls through to the base expandable converter.
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is StatusBarTextManager Then

            _myClassEG = DirectCast(value, StatusBarTextManager)

            Return _myClassEG.StatusBarText
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)

    End Function
End Class
End Namespace
