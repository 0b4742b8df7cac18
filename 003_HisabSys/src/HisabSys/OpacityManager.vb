' Stores settings for a translucent colored overlay and paints it when the owner calls
' PaintOpacity with a Graphics, a base rectangle and corner settings. The fill uses OpacityColor,
' with an alpha scaled from Opacity, over the base rectangle after AdjustLoc shifts it and
' AdjustedRect resizes it, optionally as a rounded path. Nothing is drawn unless OpacityMode is
' True. Each setter raises OpacityChanged so the owner can repaint. OpacityManagerConverter shows
' the object as an expandable property whose collapsed text is the OpacityMode value.
#Region " << OpacityManager (v1.2) >> "

Imports System.Drawing.Drawing2D
Imports System.ComponentModel.Design
Imports System.ComponentModel

Namespace HisabSys
<TypeConverterAttribute(GetType(OpacityManagerConverter))> _
Public Class OpacityManager

    Public Event OpacityChanged()

    Protected Overridable Sub OnOpacityChanged()
        RaiseEvent OpacityChanged()
    End Sub

    Public Sub New()
    End Sub

    Private _Opacity As Integer = 50

    <DefaultValue(50)> _
    <Description("Sets the opacity value (0 to 100) applied to the panel.")> _
    Public Property Opacity() As Integer
        Get
            Return _Opacity
        End Get
        Set(ByVal value As Integer)
            ' Values outside 0 to 100 are rejected before anything is stored, which keeps the
            ' alpha from GetOpacityPercent within 0 to 255. An equal value returns without raising
            ' the event.
            If value < 0 OrElse value > 100 Then Throw New Exception("Valid value 0 to 100")
            If _Opacity = value Then Return

            _Opacity = value
            OnOpacityChanged()
        End Set
    End Property

    Private OpacityMode_v As Boolean = False
    <DefaultValue(False)> _
    Public Property OpacityMode() As Boolean
        Get
            Return OpacityMode_v
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the other setters, there is no equality check, so assigning the same value
            ' still raises OpacityChanged.
            OpacityMode_v = value
            OnOpacityChanged()
        End Set
    End Property

    Private OpacityColor_v As Color = SystemColors.Control
    <DefaultValue(GetType(Color), "Control")> _
    Public Property OpacityColor() As Color
        Get
            Return OpacityColor_v
        End Get
        Set(ByVal value As Color)
            If OpacityColor_v = value Then Return

            OpacityColor_v = value
            OnOpacityChanged()
        End Set
    End Property

    Private AdjustByCorners_v As Boolean = False
    <DefaultValue(False)> _
    Public Property AdjustByCorners() As Boolean
        Get
            Return AdjustByCorners_v
        End Get
        Set(ByVal value As Boolean)
            If AdjustByCorners_v = value Then Return
            AdjustByCorners_v = value
            OnOpacityChanged()
        End Set
    End Property

    Private AdjustRect_v As Size = New Size(0, 0)
    <DefaultValue(GetType(Size), "0, 0")> _
    Public Property AdjustedRect() As Size
        Get
            Return AdjustRect_v
        End Get
        Set(ByVal value As Size)
            If AdjustRect_v = value Then Return
            AdjustRect_v = value
            OnOpacityChanged()
        End Set
    End Property

    Private AdjustLoc_v As Point = New Point(0, 0)
    <DefaultValue(GetType(Point), "0,0")> _
    Public Property AdjustLoc() As Point
        Get
            Return AdjustLoc_v
        End Get
        Set(ByVal value As Point)
            If AdjustLoc_v = value Then Return
            AdjustLoc_v = value
            OnOpacityChanged()
        End Set
    End Property

    Private Function GetOpacityPercent() As Integer
        ' Maps the 0 to 100 percentage onto an alpha byte by truncation: the default 50 gives
        ' 127.5, which Fix cuts to 127.
        Return CInt(Fix(Opacity * 2.55))
    End Function

    ''' <summary>
    ''' Returns at once when OpacityMode is off. Example: base (10,10,100,50) with AdjustLoc (2,3)
    ''' and AdjustedRect (-4,-6) becomes (12,13,96,44). A rounded path is filled only when
    ''' AdjustByCorners is on and corners differ from a CornersProperty built from 0; otherwise the
    ''' whole rectangle is filled.
    ''' </summary>
    Private Sub OnPaint(ByVal g As Graphics, ByVal baseRect As Rectangle, ByVal corners As CornersProperty)
        If OpacityMode = False Then Return

        Dim rect As Rectangle = baseRect
        Dim Loc As Point = AdjustLoc
        Dim _Size As Size = AdjustedRect
        rect = New Rectangle(rect.X + Loc.X, rect.Y + Loc.Y, rect.Width + _Size.Width, rect.Height + _Size.Height)

        Using brush As New SolidBrush(Color.FromArgb(GetOpacityPercent(), OpacityColor))
            If AdjustByCorners AndAlso Not Object.Equals(corners, New CornersProperty(0)) Then
                Using path As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, corners)
                    g.FillPath(brush, path)
                End Using
            Else
                g.FillRectangle(brush, rect)
            End If
        End Using
    End Sub

    Private Sub OnPaint(ByVal g As Graphics, ByVal baseRect As Rectangle)
        OnPaint(g, baseRect, New CornersProperty(0))
    End Sub

    ''' <summary>
    ''' Entry point for the owner's paint code. When AdjustByCorners is off, the supplied corners
    ''' are ignored and a CornersProperty built from 0 is passed instead.
    ''' </summary>
    Public Sub PaintOpacity(ByVal g As Graphics, ByVal baseRect As Rectangle, ByVal corners As CornersProperty)
        If AdjustByCorners Then
            OnPaint(g, baseRect, corners)
        Else
            OnPaint(g, baseRect)
        End If
    End Sub

End Class

Friend Class OpacityManagerConverter
    Inherits ExpandableObjectConverter
    Dim _myClassEG As OpacityManager

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

        ' For string display this returns OpacityMode as "True" or "False". All other conversions
        ' go to the base converter.
        If destinationType Is GetType(String) AndAlso TypeOf value Is OpacityManager Then
            _myClassEG = DirectCast(value, OpacityManager)
            Return _myClassEG.OpacityMode.ToString()
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

End Namespace

#End Region
