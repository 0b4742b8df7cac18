' Draws a custom-painted button entirely in OnPaint, layering a rounded body fill, an optional
' glow while hovered, a translucent shine over the upper half, an outer border, an optional inner
' border, then an optional aligned image and centered text. The mouse overrides keep two flags,
' mouseOver and pressed, and invalidate so the next paint shows them. The color and image setters
' also invalidate, while GlowColor, ShineColor, SideImageAlign and the radii take effect only on
' the next repaint. RoundRect builds the single path shared by the fill, the glow and the outer
' border.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace HisabSys

''' <summary>
''' Corner radii of the outer and inner borders of an xPBtn.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class xPBtnRadius
    ''' <summary>
    ''' RoundRect doubles each radius into an arc diameter clamped to at least 1 pixel, so a radius
    ''' of 0 or less gives nearly square corners.
    ''' </summary>
    <DefaultValue(1)> Public Property BorderOuter As Integer = 1
    <DefaultValue(1)> Public Property BorderInner As Integer = 1
End Class

''' <summary>
''' The pseudo caption button (minimise, maximise, close) of a borderless oFormBase: a rounded
''' button with an outer and inner border, a shine on its upper half and a glow under the mouse.
''' </summary>
<ToolboxItem(False)> _
Public Class xPBtn
    Inherits Button

    Private mouseOver As Boolean
    Private pressed As Boolean

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint and double buffering lets OnPaint draw everything
        ' without flicker, and SupportsTransparentBackColor lets the base BackColor accept
        ' Transparent on the next line.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
        ' The base control stays transparent while the overridden BackColor keeps the body color
        ' separately in BackColor_v.
        MyBase.BackColor = Color.Transparent
        Me.ForeColor = Color.White
    End Sub

    Private BackColor_v As Color = Color.RoyalBlue
    ''' <summary>
    ''' Reads and writes go only to BackColor_v, which OnPaint uses as the body fill when the button
    ''' is enabled.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            BackColor_v = value
            Invalidate()
        End Set
    End Property

    Private BorderColorOuter_v As Color = Color.White
    Public Property BorderColorOuter() As Color
        Get
            Return BorderColorOuter_v
        End Get
        Set(ByVal value As Color)
            BorderColorOuter_v = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Transparent works as the off value, because OnPaint skips the inner border when the color
    ''' equals Color.Transparent.
    ''' </summary>
    Private BorderColorInner_v As Color = Color.Transparent
    Public Property BorderColorInner() As Color
        Get
            Return BorderColorInner_v
        End Get
        Set(ByVal value As Color)
            BorderColorInner_v = value
            Invalidate()
        End Set
    End Property

    Public Property GlowColor As Color = Color.Yellow
    Public Property ShineColor As Color = Color.White

    ''' <summary>
    ''' Content serialization makes the designer write the two radius values into the existing
    ''' instance, which is needed because the property is ReadOnly and cannot be assigned.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Radius As New xPBtnRadius

    Private SideImage_v As Image
    Public Property SideImage() As Image
        Get
            Return SideImage_v
        End Get
        Set(ByVal value As Image)
            SideImage_v = value
            Invalidate()
        End Set
    End Property

    Public Property SideImageAlign As ContentAlignment = ContentAlignment.MiddleCenter

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mouseOver = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mouseOver = False
        ' Clearing pressed on leave means that dragging out while the button is held does not
        ' leave the darkened fill behind.
        pressed = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
        pressed = True
        Invalidate()
        MyBase.OnMouseDown(mevent)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
        pressed = False
        Invalidate()
        MyBase.OnMouseUp(mevent)
    End Sub

    ''' <summary>
    ''' Joins four quarter arcs clockwise from the top-left into a closed path, so r = 0,0,30,20
    ''' with radius 4 gives 8-pixel arcs at each corner joined by straight edges.
    ''' </summary>
    Private Shared Function RoundRect(ByVal r As RectangleF, ByVal radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath
        Dim d As Single = Math.Max(1, radius * 2)
        path.AddArc(r.X, r.Y, d, d, 180, 90)
        path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        Dim g As Graphics = pevent.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' Clearing to the parent's color paints the area outside the rounded corners so that it
        ' matches the parent.
        If Parent IsNot Nothing Then g.Clear(Parent.BackColor)

        ' Width - 1 and Height - 1 keep the 1-pixel pen inside the client area, and inner is inset
        ' one more pixel on each side; a 24x20 button gives outer 23x19 and inner 21x17 at 1,1.
        Dim outer As New RectangleF(0, 0, Width - 1, Height - 1)
        Dim inner As New RectangleF(1, 1, Width - 3, Height - 3)
        Dim back As Color = If(Enabled, BackColor_v, Color.Gray)
        ' Pressing darkens whichever fill was chosen, including the gray used when disabled.
        If pressed Then back = ControlPaint.Dark(back)

        Using path As GraphicsPath = RoundRect(outer, Radius.BorderOuter)
            Using br As New SolidBrush(back)
                g.FillPath(br, path)
            End Using
            If mouseOver AndAlso Enabled Then
                ' The glow fades from alpha 160 at the bottom-center point to fully transparent at
                ' the path edge, so the light rises from the bottom.
                Using glow As New PathGradientBrush(path)
                    glow.CenterColor = Color.FromArgb(160, GlowColor)
                    glow.SurroundColors = New Color() {Color.FromArgb(0, GlowColor)}
                    glow.CenterPoint = New PointF(Width / 2.0F, Height)
                    g.FillPath(glow, path)
                End Using
            End If
            ' The shine covers the top half of the inner area and is at least 1 pixel tall; Height
            ' 20 gives (20 - 3) / 2 = 8.5 pixels fading from alpha 120 to 20, and it is a plain
            ' rectangle that is not clipped to the rounded path.
            Dim shine As New RectangleF(1, 1, Width - 3, Math.Max(1, (Height - 3) / 2.0F))
            Using sh As New LinearGradientBrush(shine, Color.FromArgb(120, ShineColor), Color.FromArgb(20, ShineColor), LinearGradientMode.Vertical)
                g.FillRectangle(sh, shine)
            End Using
            Using pn As New Pen(BorderColorOuter_v)
                g.DrawPath(pn, path)
            End Using
        End Using
        If BorderColorInner_v <> Color.Transparent Then
            Using path As GraphicsPath = RoundRect(inner, Radius.BorderInner)
                Using pn As New Pen(BorderColorInner_v)
                    g.DrawPath(pn, path)
                End Using
            End Using
        End If

        If SideImage_v IsNot Nothing Then
            Dim sz As Size = SideImage_v.Size
            ' Integer division centers the image at its native size, and the two Select blocks
            ' override x and y independently, so BottomLeft gives x = 2 and y = Height - image
            ' height - 2, while the Center values keep the centered coordinate.
            Dim x As Integer = (Width - sz.Width) \ 2
            Dim y As Integer = (Height - sz.Height) \ 2
            Select Case SideImageAlign
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    x = 2
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    x = Width - sz.Width - 2
            End Select
            Select Case SideImageAlign
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    y = 2
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    y = Height - sz.Height - 2
            End Select
            g.DrawImage(SideImage_v, New Rectangle(x, y, sz.Width, sz.Height))
        End If
        ' Text is drawn last, over the image, centered in the whole client rectangle, and disabled
        ' text uses light gray.
        If Text.Length > 0 Then
            TextRenderer.DrawText(g, Text, Font, ClientRectangle, If(Enabled, ForeColor, Color.LightGray), _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
    End Sub
End Class

End Namespace
