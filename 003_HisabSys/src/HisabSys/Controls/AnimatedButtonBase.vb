' Draws a button itself according to its state. Mouse and enabled events set two flags and
' invalidate, and OnPaint then picks one painter in priority order: disabled, pushed, mouse over,
' normal. It adds a focus rectangle last. Derived classes must supply the four state painters,
' while each override still calls the base so normal Button events keep firing.
Imports System.ComponentModel

Namespace HisabSys.Controls

''' <summary>
''' A button that paints itself by state: normal, mouse over, pushed, disabled, and a focus
''' rectangle on top when focused. Derived buttons override the Paint* methods.
''' </summary>
Public MustInherit Class AnimatedButtonBase
    Inherits Button

    Private isMouseOver As Boolean
    Private isPushed As Boolean

    Public Sub New()
        ' UserPaint hands all drawing to OnPaint, double buffering avoids flicker, and
        ' ResizeRedraw repaints the whole control when its size changes.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Private BorderThick_v As Integer = 1
    <Category("Hisab"), DefaultValue(1)> _
    Public Property BorderThick() As Integer
        Get
            Return BorderThick_v
        End Get
        Set(ByVal value As Integer)
            BorderThick_v = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        isMouseOver = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        isMouseOver = False
        ' Clearing isPushed here means that dragging out with the button held shows the normal
        ' look, even before MouseUp arrives.
        isPushed = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
        ' Only the left button sets the pushed look, but MouseUp clears it for any button.
        If mevent.Button = MouseButtons.Left Then
            isPushed = True
            Invalidate()
        End If
        MyBase.OnMouseDown(mevent)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
        isPushed = False
        Invalidate()
        MyBase.OnMouseUp(mevent)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        Invalidate()
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        Dim g As Graphics = pevent.Graphics
        If Not Enabled Then
            PaintDisabled(g)
        ElseIf isPushed Then
            PaintPushed(g)
        ElseIf isMouseOver Then
            PaintMouseOver(g)
        Else
            PaintNormal(g)
        End If
        ' The focus rectangle is drawn last so it sits over the state painting; ShowFocusCues
        ' hides it when keyboard cues are off.
        If Focused AndAlso ShowFocusCues AndAlso Enabled Then PaintFocusRectangle(g)
    End Sub

    Protected MustOverride Sub PaintNormal(ByVal g As Graphics)
    Protected MustOverride Sub PaintMouseOver(ByVal g As Graphics)
    Protected MustOverride Sub PaintPushed(ByVal g As Graphics)
    Protected MustOverride Sub PaintDisabled(ByVal g As Graphics)

    Protected Overridable Sub PaintFocusRectangle(ByVal g As Graphics)
        Dim r As Rectangle = ClientRectangle
        ' This shrinks the rectangle by 3 on each side, so a 75x23 button gets a 69x17 rectangle
        ' at (3,3).
        r.Inflate(-3, -3)
        ControlPaint.DrawFocusRectangle(g, r)
    End Sub
End Class

End Namespace
