' Holds a set of appearance settings (a font and five colors) as one object that a property grid
' can expand. Each of the six setters stores the new value and then raises CalenderOptChanged, so
' a listener can redraw after any change. The converter below shows the collapsed object as its
' font family name. Disposing releases the font the object owns.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(CalendarOptionsConverter))> Public Class CalendarOptions
    Implements IDisposable

    Public Event CalenderOptChanged()

    ''' <summary>
    ''' DefaultValue only tells the designer when the value counts as unchanged. The actual starting
    ''' font comes from the field initializer below, so the two must be kept in step.
    ''' </summary>
    <DefaultValue(GetType(Drawing.Font), "Microsoft Sans Serif, 8.25")> Public Property Font() As Drawing.Font

        Get
            Return _Font
        End Get
        Set(ByVal Value As Drawing.Font)
            _Font = Value
            ' The event is raised on every assignment, even when the new value equals the old one.
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _Font As New Drawing.Font("Microsoft Sans Serif", 8.25, Drawing.FontStyle.Regular)

    <DefaultValue(GetType(Drawing.Color), "ControlText")> Public Property ForeColor() As Drawing.Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _ForeColor = Value
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _ForeColor As Drawing.Color = Drawing.SystemColors.ControlText

    <DefaultValue(GetType(Color), "Window")> Public Property MonthBackground() As Color
        Get
            Return _MonthBackground
        End Get
        Set(ByVal Value As Color)
            _MonthBackground = Value
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _MonthBackground As Color = SystemColors.Window


    <DefaultValue(GetType(Color), "ActiveCaption")> Public Property TitleBackColor() As Color
        Get
            Return _TitleBackColor
        End Get
        Set(ByVal Value As Color)
            _TitleBackColor = Value
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _TitleBackColor As Color = SystemColors.ActiveCaption

    <DefaultValue(GetType(Color), "ActiveCaptionText")> Public Property TitleForeColor() As Color
        Get
            Return _TitleForeColor
        End Get
        Set(ByVal Value As Color)
            _TitleForeColor = Value
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _TitleForeColor As Color = SystemColors.ActiveCaptionText


    <DefaultValue(GetType(Color), "GrayText")> Public Property TrailingForeColor() As Color
        Get
            Return _TrailingForeColor
        End Get
        Set(ByVal Value As Color)
            _TrailingForeColor = Value
            RaiseEvent CalenderOptChanged()
        End Set
    End Property

    Private _TrailingForeColor As Color = SystemColors.GrayText

    ''' <summary>
    ''' The font is disposed only when called with True. The field is cleared in both cases, so the
    ''' Font getter returns Nothing afterwards.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _Font IsNot Nothing Then
                _Font.Dispose()
            End If

        End If

        _Font = Nothing
    End Sub

    '/// Dispose method.
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class

Friend Class CalendarOptionsConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Holds the instance from the most recent ConvertTo call and is read only within that same
    ''' call.
    ''' </summary>
    Private _myClassEG As CalendarOptions

    ''' <summary>
    ''' ExpandableObjectConverter supplies the expandable sub-properties. This override only changes
    ''' the one-line text shown for the object.
    ''' </summary>
    Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object

        ' Only a conversion of a CalendarOptions to String is handled here. Every other request
        ' goes to the base converter.
        If destinationType Is GetType(String) AndAlso TypeOf value Is CalendarOptions Then
            _myClassEG = DirectCast(value, CalendarOptions)

            ' With the default font this yields "Microsoft Sans Serif".
            Return _myClassEG.Font.FontFamily.Name

        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
End Namespace
