' Groups the appearance and run settings of a progress bar into one expandable object for the
' property grid, with ProgressBarManagerConverter supplying its collapsed text. Each setter stores
' the value, clamping it where a range applies, and then raises ProgressBarChanged. The event
' fires on every assignment, even when the value is unchanged, so the owner can redraw or
' reschedule from that single event. The event passes nothing, so the owner must read the
' properties back.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(ProgressBarManagerConverter))> _
Public Class ProgressBarManager

    Public Event ProgressBarChanged()

#Region "RunMode"
    ''' <summary>
    ''' RunMode is the only value shown in the converter's one-line summary.
    ''' </summary>
    Private RunMode_v As eProgressBarRunMode = eProgressBarRunMode.RunNormal
    <DefaultValue(GetType(eProgressBarRunMode), "RunNormal")> _
    <Description("How the ProgressBar will run.")> _
    Public Property RunMode() As eProgressBarRunMode
        Get
            Return RunMode_v
        End Get
        Set(ByVal value As eProgressBarRunMode)
            RunMode_v = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "AutoRunSpeed"
    Private AutoRunSpeed_v As Integer = 100
    <DefaultValue(100)> _
    <Description("More value - Running slower Progress.")> _
    Public Property AutoRunSpeed() As Integer
        Get
            Return AutoRunSpeed_v
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 become 1, so 0 or -20 are stored as 1; there is no upper bound.
            If value < 1 Then value = 1

            AutoRunSpeed_v = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "AutoRunStroke"
    Private AutoRunStroke_v As Integer = 10
    <DefaultValue(10)> _
    <Description("More value - Running faster Progress.")> _
    Public Property AutoRunStroke() As Integer
        Get
            Return AutoRunStroke_v
        End Get
        Set(ByVal value As Integer)
            ' The stroke has a floor of 5, so 3 is stored as 5; larger values are kept as given.
            If value < 5 Then value = 5

            AutoRunStroke_v = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "Value"
    Dim mVal As Integer = 0

    <DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return mVal
        End Get
        Set(ByVal value As Integer)
            ' Clamps to the range 0 to 100: -5 stores 0, 150 stores 100, and 42 stays 42. The
            ' event still fires after clamping.
            Select Case value
                Case Is < 0
                    mVal = 0
                Case Is > 100
                    mVal = 100
                Case Else
                    mVal = value
            End Select
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "BarColor"
    Dim mbarColor As Color = Color.Blue
    <DefaultValue(GetType(Color), "Blue")> _
    Public Property BarColor() As Color
        Get
            Return mbarColor
        End Get
        Set(ByVal value As Color)
            mbarColor = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "BarHeight"
    ''' <summary>
    ''' Unlike Value, this is stored without any range check.
    ''' </summary>
    Dim mbarHeight As Integer = 0
    <DefaultValue(0)> _
    Public Property BarHeight() As Integer
        Get
            Return mbarHeight
        End Get
        Set(ByVal value As Integer)
            mbarHeight = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "BarType"

    Dim _BarType As eFillType = eFillType.Solid
    <System.ComponentModel.DefaultValue(GetType(eFillType), "Solid")> _
    Public Property BarType() As eFillType
        Get
            Return Me._BarType
        End Get
        Set(ByVal value As eFillType)
            Me._BarType = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "_mAnimate"

    ''' <summary>
    ''' This field backs GlowAnimate, even though the region is named after the field.
    ''' </summary>
    Dim _mAnimate As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Public Property GlowAnimate() As Boolean
        Get
            Return Me._mAnimate
        End Get
        Set(ByVal value As Boolean)
            Me._mAnimate = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

#Region "_mGlowColor"
    ''' <summary>
    ''' The default is semi-transparent white with alpha 150. The DefaultValue string uses the same
    ''' A, R, G, B order so the designer recognizes this color as the default.
    ''' </summary>
    Dim _mGlowColor As Color = Color.FromArgb(150, 255, 255, 255)
    <DefaultValue(GetType(Color), "150, 255, 255, 255")> _
    <Description("The Glow Color of the ProgressBar")> _
    <Browsable(True)> _
    Public Property GlowColor() As Color
        Get
            Return Me._mGlowColor
        End Get
        Set(ByVal value As Color)
            Me._mGlowColor = value
            RaiseEvent ProgressBarChanged()
        End Set
    End Property

#End Region

End Class

Friend Class ProgressBarManagerConverter
    Inherits ExpandableObjectConverter

    Private _myClassEG As ProgressBarManager

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is ProgressBarManager Then
            _myClassEG = CType(value, ProgressBarManager)
            ' For example, a manager in RunNormal shows as "RunNormal".
            Return _myClassEG.RunMode.ToString
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function

End Class
End Namespace
