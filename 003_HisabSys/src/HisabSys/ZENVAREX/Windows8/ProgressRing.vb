' Draws a busy indicator as five dots circling the control's centre. A timer advances each dot's
' angle and invalidates the control. OnPaint then draws every dot into an off-screen buffer and
' copies it to the screen. The timer starts in the constructor, so the ring animates as soon as it
' is created, and Dispose releases both the timer and the buffer.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace HisabSys.ZENVAREX.Windows8

''' <summary>
''' The Windows 8 style busy ring: dots that run round a circle, moved by a timer every
''' Refresh_Rate milliseconds and drawn through a GraphicsBuffer.
''' </summary>
Public Class ProgressRing
    Inherits System.Windows.Forms.Control

    Private Const DOTS As Integer = 5
    Private ReadOnly indicators As New List(Of Indicator)
    Private WithEvents animationTimer As New System.Windows.Forms.Timer
    Private ReadOnly buffer As New GraphicsBuffer

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        For i As Integer = 0 To DOTS - 1
            ' Dots start 12 degrees apart, at 270, 258, 246, 234 and 222 degrees; 270 is the top
            ' of the ring because the screen y axis points down.
            indicators.Add(New Indicator(270 - i * 12))
        Next
        ' Field initialisers run before this body, so the interval here is the default 100 ms.
        animationTimer.Interval = Refresh_Rate_v
        animationTimer.Enabled = True
    End Sub

    Private Indicator_Color_v As Color = Color.White
    <Category("Hisab"), Description("Colour of the dots.")> _
    Public Property Indicator_Color() As Color
        Get
            Return Indicator_Color_v
        End Get
        Set(ByVal value As Color)
            Indicator_Color_v = value
            Invalidate()
        End Set
    End Property

    Private Refresh_Rate_v As Integer = 100
    <Category("Hisab"), Description("Milliseconds between two moves."), DefaultValue(100)> _
    Public Property Refresh_Rate() As Integer
        Get
            Return Refresh_Rate_v
        End Get
        Set(ByVal value As Integer)
            ' Timer.Interval rejects values below 1, so zero or negative input falls back to 100
            ' ms.
            If value <= 0 Then value = 100
            Refresh_Rate_v = value
            animationTimer.Interval = value
        End Set
    End Property

    Private Sub animationTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles animationTimer.Tick
        For Each ind As Indicator In indicators
            ' Dots move slowly across the bottom of the ring and fast over its top.
            Dim d As Double = ind.Degrees Mod 360
            ind.Fast = If(d > 45 AndAlso d < 135, 0.5, 2.0)
            ' A dot at 90 degrees moves 3 degrees per tick, while one at 270 degrees moves 12.
            ind.Degrees = (ind.Degrees + 6 * ind.Fast) Mod 360
        Next
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Width <= 0 OrElse Height <= 0 Then Return
        buffer.CreateGraphicsBuffer(Width, Height)
        Dim g As Graphics = buffer.Graphic
        If g Is Nothing Then Return
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' The buffer is cleared to an opaque colour, so a transparent control paints its parent's
        ' back colour instead.
        g.Clear(If(BackColor = Color.Transparent AndAlso Parent IsNot Nothing, Parent.BackColor, BackColor))
        Dim size As Single = Math.Min(Width, Height)
        Dim dot As Single = Math.Max(2.0F, size / 12.0F)
        ' The radius keeps whole dots inside the square: for 48x48, dot is 4 and radius 21, so the
        ' dots span pixels 1 to 47.
        Dim radius As Single = (size - dot) / 2.0F - 1
        Dim cx As Single = Width / 2.0F
        Dim cy As Single = Height / 2.0F
        Using br As New SolidBrush(Indicator_Color_v)
            For Each ind As Indicator In indicators
                Dim rad As Double = ind.Degrees * Math.PI / 180.0
                Dim x As Single = CSng(cx + radius * Math.Cos(rad)) - dot / 2
                Dim y As Single = CSng(cy + radius * Math.Sin(rad)) - dot / 2
                g.FillEllipse(br, x, y, dot, dot)
            Next
        End Using
        buffer.RenderGraphicsBuffer(e.Graphics)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            animationTimer.Dispose()
            buffer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class

End Namespace
