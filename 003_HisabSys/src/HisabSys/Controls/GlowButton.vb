' Draws a flat rectangular button on top of AnimatedButtonBase, with one overridden paint routine
' per state (normal, mouse-over, pushed and disabled) plus the focus rectangle. Each state routine
' fills ClientRectangle with that state's back color, outlines it with a pen BorderThick wide, and
' draws Text centred through the shared textFormat. The base class decides which routine runs.
' Every color setter calls Invalidate, so the next paint uses the new value. The pen and
' StringFormat made in the constructor are released in Dispose.
Imports System.ComponentModel
Namespace HisabSys.Controls
Public Class GlowButton
    Inherits AnimatedButtonBase
    ''' <summary>
    ''' Created as a 2-pixel inset black pen in the constructor and disposed in Dispose. The paint
    ''' routines build their own pens from BorderColor and BorderThick.
    ''' </summary>
    Private penOutline As Pen
    ''' <summary>
    ''' Centres text both horizontally and vertically and is shared by all four state painters, so
    ''' it lives as long as the control.
    ''' </summary>
    Private textFormat As StringFormat

    ''' <summary>
    ''' Applied to BackColor as base background
    ''' </summary>
    Private BackColor_v As Color = Color.LightGray
    ''' <summary>
    ''' Base as BorderColor
    ''' </summary>
    Private BorderColor_v As Color = Color.Black

    ''' <summary>
    ''' Will applied to BackColor for disabled state
    ''' </summary>
    Private DisabledBackColor_v As Color = Color.Gainsboro
    ''' <summary>
    ''' Base as ForeColor
    ''' </summary>
    Private DisabledForeColor_v As Color = Color.White
    ''' <summary>
    ''' Base as BorderColor
    ''' </summary>
    Private DisabledBorderColor_v As Color = Color.Silver

    ''' <summary>
    ''' Will completely replace the backcolor of mouse over state for applying another color instead of hovered
    ''' If set Empty BackColor will imply
    ''' </summary>
    Private MouseBackColor_v As Color = Color.LimeGreen
    ''' <summary>
    ''' Will completely replace the forecolor of mouse over state for applying another color instead of hovered
    ''' If set Empty ForeColor will imply
    ''' </summary>
    Private MouseForeColor_v As Color = Color.White
    ''' <summary>
    ''' Text color drawn by PaintPushed.
    ''' </summary>
    Private PushedForeColor_v As Color = Color.White

    ''' <summary>
    ''' Used for pushed button backcolor by lightened(+)
    ''' </summary>
    Private PushedDimer_v As Integer = 50

    ''' <summary>
    ''' Color.Empty makes PaintFocusRectangle fall back to the base focus drawing.
    ''' </summary>
    Private FocusColor_v As Color = Color.Empty
    ''' <summary>
    ''' The drawing objects are disposed only when disposing is True. The fields are cleared in both
    ''' cases before the base disposes.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If penOutline IsNot Nothing Then
                penOutline.Dispose()
            End If
            If textFormat IsNot Nothing Then
                textFormat.Dispose()
            End If
        End If
        penOutline = Nothing
        textFormat = Nothing
        MyBase.Dispose(disposing)
    End Sub
    Public Sub New()
        penOutline = New Pen(Color.Black, 2.0F)
        penOutline.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset

        textFormat = New StringFormat()
        textFormat.Alignment = StringAlignment.Center
        textFormat.LineAlignment = StringAlignment.Center
    End Sub

    ''' <summary>
    ''' The getter and PaintNormal read the field, not MyBase.BackColor. The base is updated and the
    ''' control repainted only when the value actually differs.
    ''' </summary>
    <DefaultValue(GetType(Color), "LightGray")>
    Public Overrides Property BackColor As Color
        Get
            Return Me.BackColor_v
        End Get
        Set(ByVal value As Color)
            Me.BackColor_v = value
            If value <> MyBase.BackColor Then
                MyBase.BackColor = value
                Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Has no backing field: reads and writes go to the base property, with a repaint only on a
    ''' real change. PaintNormal is the only state that draws with it.
    ''' </summary>
    Public Overrides Property ForeColor As Color
        'Always overridden
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            If value <> MyBase.ForeColor Then
                MyBase.ForeColor = value
                Invalidate()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Outline color for the normal, mouse-over and pushed states; the disabled state uses
    ''' DisabledBorderColor. Unlike PushedDimer, this and the other color setters repaint even when
    ''' the value is unchanged.
    ''' </summary>
    <DefaultValue(GetType(Color), "Black")>
    Public Property BorderColor As Color
        Get
            Return Me.BorderColor_v
        End Get
        Set(ByVal value As Color)
            Me.BorderColor_v = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "Gainsboro")>
    Public Property DisabledBackColor As Color
        Get
            Return Me.DisabledBackColor_v
        End Get
        Set(ByVal value As Color)
            Me.DisabledBackColor_v = value
            Invalidate()
        End Set
    End Property
     
  
    <DefaultValue(GetType(Color), "White")>
    Public Property DisabledForeColor As Color
        Get
            Return Me.DisabledForeColor_v
        End Get
        Set(ByVal value As Color)
            Me.DisabledForeColor_v = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "Silver")>
    Public Property DisabledBorderColor As Color
        Get
            Return Me.DisabledBorderColor_v
        End Get
        Set(ByVal value As Color)
            Me.DisabledBorderColor_v = value
            Invalidate()
        End Set
    End Property


    <DefaultValue(GetType(Color), "LimeGreen")>
    Public Property MouseBackColor As Color
        Get
            Return Me.MouseBackColor_v
        End Get
        Set(ByVal value As Color)
            Me.MouseBackColor_v = value
            Invalidate()
        End Set
    End Property


    <DefaultValue(GetType(Color), "White")>
    Public Property MouseForeColor As Color
        Get
            Return Me.MouseForeColor_v
        End Get
        Set(ByVal value As Color)
            Me.MouseForeColor_v = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")>
    Public Property PushedForeColor As Color
        Get
            Return Me.PushedForeColor_v
        End Get
        Set(ByVal value As Color)
            Me.PushedForeColor_v = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Passed with MouseBackColor to ModuleSystem.Dimmer in PaintPushed. Setting the current value
    ''' again returns early without repainting.
    ''' </summary>
    <DefaultValue(50)>
    <Description("Positive (to Lighten).")>
    Public Property PushedDimer As Integer
        Get
            Return Me.PushedDimer_v
        End Get
        Set(ByVal value As Integer)
            If Me.PushedDimer_v = value Then Return
            Me.PushedDimer_v = value
            Invalidate()
        End Set
    End Property


    <DefaultValue(GetType(Color), "Empty")>
    Public Property FocusColor As Color
        Get
            Return Me.FocusColor_v
        End Get
        Set(ByVal value As Color)
            Me.FocusColor_v = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The outline pen is centred on the ClientRectangle edge, so part of its width falls outside
    ''' the control and is clipped. With BorderThick 4, about 2 pixels show on the left and top. The
    ''' hover and pushed states use Inset instead, which keeps the full width inside.
    ''' </summary>
    Protected Overrides Sub PaintNormal(ByVal g As System.Drawing.Graphics)
        Using background = New SolidBrush(BackColor)
            g.FillRectangle(background, ClientRectangle)
        End Using
        Using penOut = New Pen(Me.BorderColor, Me.BorderThick)
            penOut.Alignment = System.Drawing.Drawing2D.PenAlignment.Center
            g.DrawRectangle(penOut, ClientRectangle)
        End Using
        Using foreground = New SolidBrush(ForeColor)
            g.DrawString(Text, Font, foreground, ClientRectangle, textFormat)
        End Using
    End Sub

    ''' <summary>
    ''' Uses MouseBackColor and MouseForeColor in place of BackColor and ForeColor; only the border
    ''' color is shared with the normal state.
    ''' </summary>
    Protected Overrides Sub PaintMouseOver(ByVal g As System.Drawing.Graphics)

        Using background = New SolidBrush(MouseBackColor)
            g.FillRectangle(background, ClientRectangle)

        End Using
        Using penOut = New Pen(Me.BorderColor, Me.BorderThick)
            penOut.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset
            g.DrawRectangle(penOut, ClientRectangle)
        End Using
        Using foreground = New SolidBrush(MouseForeColor)
            g.DrawString(Text, Font, foreground, ClientRectangle, textFormat)
        End Using
    End Sub

    ''' <summary>
    ''' The pushed fill starts from MouseBackColor, not BackColor, adjusted by ModuleSystem.Dimmer
    ''' with PushedDimer, so changing the hover color also changes the pushed fill.
    ''' </summary>
    Protected Overrides Sub PaintPushed(ByVal g As System.Drawing.Graphics)
        Using background = New SolidBrush(ModuleSystem.Dimmer(MouseBackColor, Me.PushedDimer))
            g.FillRectangle(background, ClientRectangle)
        End Using
        Using penOut = New Pen(Me.BorderColor, Me.BorderThick)
            penOut.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset
            g.DrawRectangle(penOut, ClientRectangle)
        End Using
        Using foreground = New SolidBrush(PushedForeColor)
            g.DrawString(Text, Font, foreground, ClientRectangle, textFormat)
        End Using
    End Sub
    ''' <summary>
    ''' The border pen keeps the default Center alignment, so, as in PaintNormal, part of the
    ''' disabled outline falls outside the client area.
    ''' </summary>
    Protected Overrides Sub PaintDisabled(ByVal g As System.Drawing.Graphics)
        Using background = New SolidBrush(DisabledBackColor)
            g.FillRectangle(background, ClientRectangle)
        End Using
        Using penOut = New Pen(Me.DisabledBorderColor, Me.BorderThick)
            g.DrawRectangle(penOut, ClientRectangle)
        End Using
        Using foreground = New SolidBrush(DisabledForeColor)
            g.DrawString(Text, Font, foreground, ClientRectangle, textFormat)
        End Using
    End Sub
    ''' <summary>
    ''' With a FocusColor set, an inset rectangle shrunk by one pixel per side is drawn. A 100 x 30
    ''' client area gives a rectangle at (1, 1) sized 98 x 28, and the pen width is drawn inside it.
    ''' </summary>
    Protected Overrides Sub PaintFocusRectangle(ByVal g As System.Drawing.Graphics)
        If Me.FocusColor = Color.Empty Then
            MyBase.PaintFocusRectangle(g)
        Else
            Using penFocus = New Pen(Me.FocusColor, Me.BorderThick)
                penFocus.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset
                Dim r As Rectangle = Me.ClientRectangle
                r.Inflate(-1, -1)
                g.DrawRectangle(penFocus, r)
            End Using
        End If
    End Sub
End Class
End Namespace
