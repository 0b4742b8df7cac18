' Stores the settings for drawing a watermark: rotation angle, alpha, fill and outline colours.
' tWaterMarkWintable adds a text that outside code can only read and a TopMost flag.
Imports System.ComponentModel

Namespace HisabSys
Public Class tWaterMarkWintable : Inherits tWaterMark

    ''' <summary>
    ''' Friend, so code in the same assembly sets the text directly while other callers only read it
    ''' through Text.
    ''' </summary>
    Friend Text_v As String = ""
    Public ReadOnly Property Text() As String
        Get
            Return Text_v
        End Get
    End Property

    ''' <summary>
    ''' Bring window fits in screen, so that all data will be shown
    ''' </summary>
    Private TopMost_v As Boolean = False
    Public Property TopMost() As Boolean
        Get
            Return TopMost_v
        End Get
        Set(ByVal value As Boolean)
            TopMost_v = value
        End Set
    End Property

End Class

Public Class tWaterMark

    Dim _RotateAngle As Integer = -25
    <DefaultValue(-25)> _
    Public Property RotateAngle() As Integer
        Get
            Return _RotateAngle
        End Get
        Set(ByVal value As Integer)
            ' Values from -360 to 360 inclusive are accepted; for example, 400 throws and -360 is
            ' stored.
            If value > 360 Or value < -360 Then Throw New Exception("Keep Angle between -360 to 360")

            If _RotateAngle = value Then Return
            _RotateAngle = value

        End Set
    End Property

    ''' <summary>
    ''' Being a Byte keeps alpha within 0 to 255, so the setter needs no range check.
    ''' </summary>
    Dim _Alpha As Byte = 100
    <DefaultValue(GetType(Byte), "100")> _
    Public Property Alpha() As Byte
        Get
            Return _Alpha
        End Get
        Set(ByVal value As Byte)
            If _Alpha = value Then Return
            _Alpha = value
        End Set
    End Property

    
    Dim _BrushColor As Color = Color.LightGray
    <DefaultValue(GetType(Color), "LightGray")> _
    Public Property BrushColor() As Color
        Get
            Return _BrushColor
        End Get
        Set(ByVal value As Color)
            _BrushColor = value
        End Set
    End Property

    Dim _PenColor As Color = Color.Blue
    <DefaultValue(GetType(Color), "Blue")> _
    Public Property PenColor() As Color
        Get
            Return _PenColor
        End Get
        Set(ByVal value As Color)
            _PenColor = value
        End Set
    End Property
End Class
End Namespace
