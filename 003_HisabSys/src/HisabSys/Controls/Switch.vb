' Draws and drives a two-state toggle switch whose state lives in Checked_v and is read everywhere
' through CurrentState. OnPaint paints the track (PaintThisControl), then the knob (PaintButton),
' then the label (PrintText). Each pass picks colours from ColorOn or ColorOff by state and from
' the hover, focus and press flags that the mouse and focus handlers keep current. Mouse clicks
' and Left/Right key-ups change Checked_v directly, repaint, then raise Switched, unless ReadOnly
' is set. All geometry is recomputed from Width and Height on every paint, and setMode ties
' Enabled to add/edit mode according to AEM.Support.
Imports HisabSys.oLIB
Imports System.ComponentModel
Imports System.Drawing.design
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports HisabSys.ModuleSystem
Imports System.Drawing.Imaging

Namespace HisabSys.Controls

    ''' <summary>
    ''' DefaultEvent makes Switched the event a designer double-click wires up, and DefaultProperty
    ''' puts Style first in the property grid.
    ''' </summary>
    <ToolboxBitmap(GetType(Switch), "Switch.bmp")>
    <DefaultProperty("Style")>
    <DefaultEvent("Switched")>
    <ToolboxItem(True)>
    <ToolboxItemFilter("System.Windows.Forms")>
    <Description("The ToggleSwitch control used by Soldalix Systems Pvt.")>
    Public Class Switch
        Inherits System.Windows.Forms.Control

        ''' <summary>
        ''' True while the pointer is over the control; it selects the highlighted track and knob
        ''' colours and adds one more Dimmer(-5) step to the track colour.
        ''' </summary>
        Private mouseEntered As Boolean
        ''' <summary>
        ''' True between MouseDown and MouseUp; only PaintButton reads it, to show SwitchForMouse
        ''' while the control is hovered or focused.
        ''' </summary>
        Private bMouseDown As Boolean
        ''' <summary>
        ''' Follows keyboard focus through GotFocus and LostFocus, and gives the same highlight
        ''' colours as hover but without the extra track dimming.
        ''' </summary>
        Private isSelected As Boolean


#Region "Switched Event"
        ''' <summary>
        ''' Raised by the Checked setter, by a mouse click and by Left/Right key-ups; the arguments
        ''' carry CurrentState read after Checked_v has changed and the control has repainted.
        ''' </summary>
        Public Event Switched As EventHandler(Of SwitchedEventArgs)

        ''' <summary>
        ''' Every raise in this class goes through here, so a subclass override sees each state
        ''' change before subscribers do, or instead of them.
        ''' </summary>
        Protected Overridable Sub OnSwitched(ByVal e As SwitchedEventArgs)
            RaiseEvent Switched(Me, e)
        End Sub
#End Region

        ''' <summary>
        ''' Images assigned through ImageOn or ImageOff are disposed with the control, so an
        ''' instance shared with another control becomes unusable once this one is disposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then

                If ImageOn_v IsNot Nothing Then ImageOn_v.Dispose()
                If ImageOff_v IsNot Nothing Then ImageOff_v.Dispose()
            End If

            ' With the fields cleared, any later paint takes the resource-image fallback in
            ' PaintButton instead of drawing a disposed image.
            ImageOn_v = Nothing
            ImageOff_v = Nothing

            MyBase.Dispose(disposing)
        End Sub

        Public Sub New()
            ' UserPaint with AllPaintingInWmPaint hands all drawing to OnPaint, and double
            ' buffering hides the many synchronous Refresh repaints. ResizeRedraw repaints on
            ' resize, and SupportsTransparentBackColor lets a transparent BackColor show the
            ' parent in the corners that the Round style does not fill.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.ResizeRedraw Or _
            ControlStyles.DoubleBuffer Or _
            ControlStyles.OptimizedDoubleBuffer Or _
            ControlStyles.UserPaint Or _
            ControlStyles.SupportsTransparentBackColor, True)

            ' Reapplies the style bits just set, so they also take effect on a window handle that
            ' already exists.
            UpdateStyles()

            DoubleBuffered = True

            ' The default 53 x 17 size underlies the worked numbers below: knob width 11, and knob
            ' X 40 when on and 2 when off.
            Size = New Size(53, 17)

            AddHandler MouseClick, AddressOf Switch_MouseClick
            AddHandler MouseDown, AddressOf Switch_MouseDown
            AddHandler MouseUp, AddressOf Switch_MouseUp
            AddHandler MouseEnter, AddressOf Switch_MouseEnter
            AddHandler MouseLeave, AddressOf Switch_MouseLeave
            ' Field initialisers run before this body, so ColorOn and ColorOff already exist here.
            ' These handlers are attached to those first instances; the ColorOn and ColorOff
            ' setters move them to an object assigned later.
            AddHandler ColorOn.ColorChanged, AddressOf ColorsChanged
            AddHandler ColorOff.ColorChanged, AddressOf ColorsChanged
        End Sub


#Region "Property Checked"

        ''' <summary>
        ''' Backing field for the state; the mouse and key handlers write it directly and raise
        ''' Switched themselves, so each of those paths raises it once.
        ''' </summary>
        Private Checked_v As Boolean = False
        <DefaultValue(False)>
        Property Checked() As Boolean
            Get
                Return Checked_v
            End Get
            Set(ByVal value As Boolean)
                ' There is no equality check, so assigning the current value still repaints and
                ' raises Switched.
                Checked_v = value
                Me.Invalidate()
                ' Refresh paints synchronously, so the new state is on screen before Switched
                ' handlers run.
                Me.Refresh()

                OnSwitched(New SwitchedEventArgs(Me, CurrentState))
            End Set
        End Property

        ''' <summary>
        ''' Maps Checked_v to the SwitchStates value that every paint and key path branches on: True
        ''' gives on and False gives off.
        ''' </summary>
        ReadOnly Property CurrentState() As SwitchStates
            Get
                If Checked_v Then Return SwitchStates.on Else Return SwitchStates.off
            End Get
        End Property

#End Region

#Region "Ignore Text, Property Hidden"
        ''' <summary>
        ''' Shadows Text: reads always return an empty string and writes clear the base text, so any
        ''' caption comes only from OnText and OffText as drawn by PrintText.
        ''' </summary>
        <Browsable(False)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overloads Property Text As String
            Get
                Return ""
            End Get

            Set(ByVal value As String)
                MyBase.Text = ""
            End Set
        End Property
#End Region

#Region " ColorOn Property "

        ''' <summary>
        ''' Created by a field initialiser so the constructor can subscribe to it; Content
        ''' serialization makes the designer write the inner colours rather than replace the object.
        ''' </summary>
        Private ColorOn_v As New SwitchColors
        <Description("All colors related to On status.")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Property ColorOn() As SwitchColors
            Get
                Return Me.ColorOn_v
            End Get
            Set(ByVal value As SwitchColors)
                ' The outgoing object is unhooked first, so later changes to it no longer repaint
                ' this control; a Nothing value leaves no subscription.
                If Me.ColorOn_v IsNot Nothing Then RemoveHandler Me.ColorOn_v.ColorChanged, AddressOf ColorsChanged
                Me.ColorOn_v = value
                If value IsNot Nothing Then AddHandler value.ColorChanged, AddressOf ColorsChanged
                Me.Refresh()
            End Set
        End Property

#End Region

#Region " ColorOff Property "

        ''' <summary>
        ''' Same pattern as ColorOn, using the off-state colour set type.
        ''' </summary>
        Private ColorOff_v As New SwitchColorsOff
        <Description("All colors related to Off status.")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Property ColorOff() As SwitchColorsOff
            Get
                Return Me.ColorOff_v
            End Get
            Set(ByVal value As SwitchColorsOff)
                If Me.ColorOff_v IsNot Nothing Then RemoveHandler Me.ColorOff_v.ColorChanged, AddressOf ColorsChanged
                Me.ColorOff_v = value
                If value IsNot Nothing Then AddHandler value.ColorChanged, AddressOf ColorsChanged
                ' Refresh rather than Invalidate shows the new colour set at once.
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' A change inside the current colour objects triggers a repaint.
        ''' </summary>
        Private Sub ColorsChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Invalidate only queues a repaint, so several colour edits in a row merge into one
            ' paint.
            Me.Invalidate()
        End Sub

#End Region

#Region " Style Property "

        ''' <summary>
        ''' Selects the drawing branch in PaintThisControl and PaintButton; only Round draws knob
        ''' images and the BackGradient band.
        ''' </summary>
        Private Style_v As eSwitchStyle = eSwitchStyle.Rectangle
        <Description("Appearance either Rectangle or Round.")>
        <DefaultValue(GetType(eSwitchStyle), "Rectangle")>
        Public Property Style() As eSwitchStyle
            Get
                Return Me.Style_v
            End Get

            Set(ByVal value As eSwitchStyle)
                ' Assigning the current style returns before Invalidate, so no repaint is queued.
                If Me.Style_v = value Then Exit Property
                Me.Style_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region "Paint Method"

        ''' <summary>
        ''' Paints the track from the state's colour set: BackUnselect by default, or BackSelected
        ''' while hovered or focused. Hover then applies Dimmer(-5), and Round with BackGradient
        ''' applies Dimmer(-25) on top of that.
        ''' </summary>
        Private Sub PaintThisControl(ByVal g As Graphics)
            ' The border box starts one pixel down and is three pixels shorter than the control;
            ' at 53 x 17 it is (0, 1, 52, 14), so the one-pixel pen stays inside the client area.
            Dim baseRectangle As Rectangle = New Rectangle(0, 1, Width - 1, Height - 1 - 1 - 1)
            Dim borderColor, brshColor As Color
            Select Case Me.CurrentState
                Case SwitchStates.on
                    borderColor = ColorOn.Border
                    brshColor = ColorOn.BackUnselect

                    ' Focus and hover share one colour, so a focused switch looks highlighted even
                    ' with the pointer elsewhere.
                    If Me.mouseEntered OrElse Me.isSelected Then
                        brshColor = ColorOn.BackSelected
                    End If
                Case SwitchStates.off
                    borderColor = ColorOff.Border
                    brshColor = ColorOff.BackUnselect

                    If Me.mouseEntered OrElse Me.isSelected Then
                        brshColor = ColorOff.BackSelected
                    End If
            End Select

            ' Hover stacks a further dimming step on BackSelected, which tells hover apart from
            ' focus alone.
            If Me.mouseEntered Then
                brshColor = Dimmer(brshColor, -5)
            End If

            ' The Rectangle style fills the whole client area, so BackColor never shows through in
            ' it.
            If Style = eSwitchStyle.Rectangle Then
                Using brsh As SolidBrush = New SolidBrush(brshColor)
                    g.FillRectangle(brsh, Me.ClientRectangle)
                End Using

                Using p As Pen = New Pen(borderColor, 1)
                    g.DrawRectangle(p, baseRectangle)
                End Using
            ElseIf Style = eSwitchStyle.Round Then
                If Me.BackGradient Then
                    brshColor = Dimmer(brshColor, -25)
                End If

                ' These quality settings stay on this Graphics for the rest of the paint, so
                ' PaintButton and PrintText also draw anti-aliased.
                g.SmoothingMode = SmoothingMode.HighQuality
                g.PixelOffsetMode = PixelOffsetMode.HighQuality
                g.CompositingMode = CompositingMode.SourceOver

                g.CompositingQuality = CompositingQuality.HighQuality

                ' Shifted one pixel right and narrowed by one. At 53 x 17 the left half-circle
                ' sits at X 1, and, since GetControlClipPath places the right arc at Width minus
                ' Height, the right half-circle sits at X 35; both are 17 pixels across.
                Dim recBorder As Rectangle = Me.ClientRectangle
                recBorder.X += 1
                recBorder.Width -= 1
                Using borderPath As GraphicsPath = GetControlClipPath(recBorder)
                    ' A disabled fill blends left to right from the track colour to a grey derived
                    ' from the border colour, so it looks greyed without touching the colour sets.
                    If Enabled = False Then
                        Using controlBrush As LinearGradientBrush = New LinearGradientBrush(recBorder, brshColor, ModuleSystem.Dimmer(ModuleSystem.ToGrayScale(borderColor), 35), LinearGradientMode.Horizontal)
                            g.FillPath(controlBrush, borderPath)
                        End Using
                    Else
                        Using controlBrush As SolidBrush = New SolidBrush(brshColor)
                            g.FillPath(controlBrush, borderPath)
                        End Using
                    End If

                    ' Drawn after the fill and before the border, so the outline stays on top of
                    ' the gradient band.
                    If Me.BackGradient Then
                        Me.paintLowerGradientFill(g, brshColor)
                    End If

                    ' A disabled border uses the grey-scale version of the border colour.
                    If Enabled = False Then
                        Using p As Pen = New Pen(ModuleSystem.ToGrayScale(borderColor), 1)
                            g.DrawPath(p, borderPath)
                        End Using
                    Else
                        Using p As Pen = New Pen(borderColor, 1)
                            g.DrawPath(p, borderPath)
                        End Using
                    End If

                End Using

            End If
        End Sub

#End Region

#Region "PaintLowerGradientFill"

        ''' <summary>
        ''' Darkens the lower half of the track on the side the knob has left, clipped to the
        ''' rounded outline. At 53 x 17, on: the knob is at X 40, so the strip (0, 0, 40, 17) widens
        ''' by 11 \ 2 = 5 to 45. Its height is Ceiling(0.5 * 15) = 8 and its Y is CInt(8.5), which
        ''' VB rounds to even, 8, giving the band (0, 8, 45, 8).
        ''' </summary>
        Private Sub paintLowerGradientFill(ByVal g As Graphics, ByVal brshColor As Color)
            Dim rectButton As Rectangle = Me.GetButtonRectangle()
            ' This path is built from the full client rectangle and disposed at the end of the
            ' method, after either branch has reset the clip.
            Dim clipPath As GraphicsPath = Me.GetControlClipPath(Me.ClientRectangle)

            If Me.CurrentState = SwitchStates.on Then
                Dim recFill As Rectangle = New Rectangle(0, 0, rectButton.X, Height)
                Dim controlFillRecWidth As Integer = recFill.Width + (Me.GetButtonWidth() \ 2)
                Dim heightForRectToFill As Integer = CInt(Math.Ceiling(0.5 * (CDbl(recFill.Height - 2))))
                Dim newFillRect As Rectangle = New Rectangle(recFill.X, CInt(recFill.Y + (CDbl(recFill.Height) / 2.0!)), controlFillRecWidth, heightForRectToFill)

                ' SetClip then IntersectClip limits painting to where the rounded outline and the
                ' lower strip overlap, so fillPath only has to roughly cover that area.
                g.SetClip(clipPath)
                g.IntersectClip(newFillRect)

                Using fillPath As GraphicsPath = New GraphicsPath()
                    fillPath.AddArc(1, newFillRect.Y, CInt(Fix(0.75 * (Me.Height - 1))), Me.Height - 1, 215, 45)
                    fillPath.AddLine(newFillRect.X + Me.GetButtonWidth() \ 2, newFillRect.Y, newFillRect.X + newFillRect.Width, newFillRect.Y)
                    fillPath.AddLine(newFillRect.X + newFillRect.Width, newFillRect.Y, newFillRect.X + newFillRect.Width, newFillRect.Y + newFillRect.Height)
                    fillPath.AddLine(newFillRect.X + Me.GetButtonWidth() \ 4, newFillRect.Y + newFillRect.Height, newFillRect.X + newFillRect.Width, newFillRect.Y + newFillRect.Height)
                    fillPath.AddArc(1, 1, Height - 1, Height - 1, 90.0F, 70.0F)
                    ' Both gradient ends come from Dimmer with 15 and 25, applied to the colour
                    ' PaintThisControl already chose, so the band follows state, hover and focus.
                    Dim color1 As Color = Dimmer(brshColor, 15)

                    Dim color2 As Color = Dimmer(brshColor, 25)
                    Using gBrush As Brush = New LinearGradientBrush(newFillRect, color1, color2, LinearGradientMode.Vertical)
                        g.FillPath(gBrush, fillPath)
                    End Using
                End Using

                ' Clearing the clip lets PaintButton and PrintText draw over the whole control.
                g.ResetClip()
            ElseIf Me.CurrentState = SwitchStates.off Then
                ' Off, at 53 x 17: the knob is at X 2 and 11 wide, so the strip starts at 13 and
                ' is 53 - 2 - 11 = 40 wide. Widened by 5.5 it is CInt(45.5) = 46, and shifted left
                ' it starts at CInt(7.5) = 8. After narrowing by one, the band is (8, 8, 45, 8).
                Dim recFill As Rectangle = New Rectangle(rectButton.X + rectButton.Width, 0, Width - rectButton.X - rectButton.Width, Height)
                Dim controlFillRecWidth As Integer = CInt(recFill.Width + (CDbl(rectButton.Width) / 2.0!))
                Dim heightForRectToFill As Integer = CInt(Math.Ceiling(0.5 * (CDbl(recFill.Height - 2))))
                Dim newFillRect As Rectangle = New Rectangle(CInt(recFill.X - (CDbl(rectButton.Width) / 2.0!)), CInt(recFill.Y + (CDbl(recFill.Height) / 2.0!)), controlFillRecWidth - 1, heightForRectToFill)
                g.SetClip(clipPath)
                g.IntersectClip(newFillRect)

                Using fillPath As GraphicsPath = New GraphicsPath()
                    fillPath.AddLine(newFillRect.X, newFillRect.Y, newFillRect.X + newFillRect.Width, newFillRect.Y)
                    fillPath.AddArc(newFillRect.X + newFillRect.Width - CInt(Fix(0.75 * (Me.Height - 1))), newFillRect.Y, CInt(Fix(0.75 * (Me.Height - 1))), Me.Height - 1, 270.0F, 45.0F)
                    fillPath.AddArc(Me.Width - Height, 0, Height, Height, 20.0F, 70.0F)
                    fillPath.AddLine(newFillRect.X + newFillRect.Width, newFillRect.Y + newFillRect.Height, newFillRect.X, newFillRect.Y + newFillRect.Height)
                    fillPath.AddLine(newFillRect.X, newFillRect.Y + newFillRect.Height, newFillRect.X, newFillRect.Y)
                    Dim color1 As Color = Dimmer(brshColor, 15)

                    Dim color2 As Color = Dimmer(brshColor, 25)
                    Using gBrush As Brush = New LinearGradientBrush(newFillRect, color1, color2, LinearGradientMode.Vertical)
                        g.FillPath(gBrush, fillPath)
                    End Using
                End Using

                g.ResetClip()
            End If
            clipPath.Dispose()
        End Sub

#End Region


#Region "ImageVisible Property"

        Private ImageVisible_v As Boolean = False
        <Description("Where On/Off image visible.")>
        <DefaultValue(False)>
        Public Property ImageVisible() As Boolean

            Get
                Return Me.ImageVisible_v
            End Get

            Set(ByVal value As Boolean)
                If Me.ImageVisible_v = value Then Exit Property
                Me.ImageVisible_v = value
                Me.Invalidate()
            End Set

        End Property

#End Region


#Region " ImageOn Property "

        Private ImageOn_v As Image = Nothing
        <DefaultValue(GetType(Image), "Nothing")>
        <Description("When ImageVisible, this image will be used to display for Checked mode.")>
        Public Property ImageOn() As Image

            Get
                Return Me.ImageOn_v
            End Get

            Set(ByVal value As Image)
                Me.ImageOn_v = value
                Me.Invalidate()
            End Set

        End Property

#End Region

#Region " ImageOff Property "

        Private ImageOff_v As Image = Nothing
        <DefaultValue(GetType(Image), "Nothing")>
        <Description("When ImageVisible, this image will be used to display for Not Checked mode.")>
        Public Property ImageOff() As Image

            Get
                Return Me.ImageOff_v
            End Get

            Set(ByVal value As Image)
                Me.ImageOff_v = value
                Me.Invalidate()
            End Set

        End Property

#End Region

#Region " ReadOnly Property "

        Private ReadOnly_v As Boolean = False
        <Description("False - The user can edit the property Checked from running UI.")>
        <DefaultValue(False)>
        Public Property [ReadOnly]() As Boolean
            Get
                Return Me.ReadOnly_v
            End Get
            Set(ByVal value As Boolean)
                If Me.ReadOnly_v = value Then Exit Property
                Me.ReadOnly_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region "Get Button Rectangle For Round Style"

        ''' <summary>
        ''' The knob is two thirds of Height, truncated: 17 gives 11 and 30 gives 20.
        ''' </summary>
        Private Function GetButtonWidth() As Integer
            Return CInt(Fix(CDbl(Height) / 3.0! * 2.0!))
        End Function

        ''' <summary>
        ''' Overload that derives the width from Height; paintLowerGradientFill and the Rectangle
        ''' knob use it.
        ''' </summary>
        Private Function GetButtonRectangle() As Rectangle
            Dim buttonWidth As Integer = Me.GetButtonWidth()
            Return Me.GetButtonRectangle(buttonWidth)
        End Function

        ''' <summary>
        ''' The knob spans the full Height; only its X depends on state.
        ''' </summary>
        Private Function GetButtonRectangle(ByVal buttonWidth As Integer) As Rectangle
            Dim rectButton As Rectangle = New Rectangle(Me.GetButtonRectX(), 0, buttonWidth, Height)
            Return rectButton
        End Function

        ''' <summary>
        ''' On: flush right with a two-pixel gap, Width minus knob width minus 2 (53 - 11 - 2 = 40).
        ''' Off: two pixels from the left.
        ''' </summary>
        Private Function GetButtonRectX() As Integer

            Dim buttonRectheck As Integer
            Select Case Me.CurrentState
                Case SwitchStates.on
                    buttonRectheck = (Width - Me.GetButtonWidth()) - 2
                Case SwitchStates.off
                    buttonRectheck = 2
            End Select

            Return buttonRectheck
        End Function

        ''' <summary>
        ''' Picks the knob colour per state. Hovered or focused gives SwitchSelected, or
        ''' SwitchForMouse while a button is held; otherwise it is SwitchUnselect when enabled and
        ''' LightGray when disabled. The Rectangle style fills GetButtonRectangle with that colour;
        ''' the Round style paints fixed grey shades.
        ''' </summary>
        Private Sub PaintButton(ByVal g As Graphics)
            Dim testColor As Color

            Select Case Me.CurrentState
                Case SwitchStates.on
                    testColor = ColorOn.SwitchSelected

                    If Me.mouseEntered OrElse Me.isSelected Then
                        If Me.bMouseDown Then
                            testColor = ColorOn.SwitchForMouse
                        End If
                    Else
                        If Enabled = True Then
                            testColor = ColorOn.SwitchUnselect
                        Else
                            testColor = Color.LightGray
                        End If
                    End If

                Case SwitchStates.off
                    testColor = ColorOff.SwitchSelected

                    If Me.mouseEntered OrElse Me.isSelected Then
                        If Me.bMouseDown Then
                            testColor = ColorOff.SwitchForMouse
                        End If
                    Else
                        If Enabled = True Then
                            testColor = ColorOff.SwitchUnselect
                        Else
                            testColor = Color.LightGray
                        End If
                    End If
            End Select
            If Style = eSwitchStyle.Rectangle Then
                Using brsh As SolidBrush = New SolidBrush(testColor)
                    g.FillRectangle(brsh, Me.GetButtonRectangle)
                End Using

            ElseIf Style = eSwitchStyle.Round Then

                ' The Round knob is a circle Height across, one pixel in from the right edge when
                ' on (53 - 17 - 1 = 35) or from the left when off; it does not use GetButtonRectX.
                Dim rectCircle As Rectangle = New Rectangle(0, 0, Height, Height)
                If Me.CurrentState = SwitchStates.on Then
                    rectCircle.X += Width - rectCircle.Width
                    rectCircle.X = rectCircle.X - 1
                ElseIf Me.CurrentState = SwitchStates.off Then
                    rectCircle.X = rectCircle.X + 1
                End If

                g.SmoothingMode = SmoothingMode.HighQuality
                g.PixelOffsetMode = PixelOffsetMode.HighQuality

                ' Each Inflate(-1, -1) shrinks the circle by one pixel per side, giving rings of
                ' 15, 13 and 11 pixels at Height 17, each filled over the last.
                rectCircle.Inflate(-1, -1)
                Dim clr1 As Color = Color.FromArgb(255, 149, 172, 194)
                Using brsh_clr1 As Brush = New SolidBrush(clr1)
                    g.FillEllipse(brsh_clr1, rectCircle)
                End Using

                rectCircle.Inflate(-1, -1)
                Dim clr2 As Color = Color.FromArgb(255, 235, 235, 235)
                Using brsh_clr2 As Brush = New SolidBrush(clr2)
                    g.FillEllipse(brsh_clr2, rectCircle)
                End Using

                rectCircle.Inflate(-1, -1)
                Dim clr3 As Color = Color.FromArgb(255, 216, 215, 216)
                Dim clr4 As Color = Color.FromArgb(255, 251, 250, 251)
                Using brsh_clr3 As Brush = New LinearGradientBrush(rectCircle, clr3, clr4, LinearGradientMode.Vertical)
                    g.FillEllipse(brsh_clr3, rectCircle)
                End Using

                g.CompositingMode = CompositingMode.SourceOver

                g.CompositingQuality = CompositingQuality.HighQuality

                Using zPath As GraphicsPath = New GraphicsPath()
                    Dim xcolor As Color = Color.FromArgb(255, 202, 202, 202)
                    Using p As Pen = New Pen(xcolor)
                        g.DrawPath(p, zPath)
                    End Using
                End Using

                ' Images are drawn only in the Round style, scaled into the innermost circle (11 x
                ' 11 at Height 17).
                If ImageVisible_v = True Then
                    Dim img As Bitmap = Nothing
                    Dim ownsImg As Boolean = False
                    If Checked_v Then
                        If Me.ImageOn_v IsNot Nothing Then
                            ' Precondition: an assigned ImageOn or ImageOff must be a Bitmap,
                            ' since any other Image subtype fails this cast.
                            img = CType(Me.ImageOn_v, Bitmap)
                        Else
                            ' A My.Resources property creates a new Bitmap on each read, so
                            ' ownsImg marks it for disposal after drawing, while assigned images
                            ' are left for Dispose.
                            img = My.Resources.r_ok
                            ownsImg = True
                        End If
                    Else
                        If Me.ImageOff_v IsNot Nothing Then
                            img = CType(Me.ImageOff_v, Bitmap)
                        Else
                            img = My.Resources.r_cross
                            ownsImg = True
                        End If

                    End If
                    ' DrawImage scales to the circle's size, so an image of any size fits.
                    g.DrawImage(img, rectCircle.X, rectCircle.Y, rectCircle.Width, rectCircle.Height)
                    If ownsImg Then img.Dispose()
                End If

                g.ResetClip()
            End If

        End Sub

#End Region

#Region " OnPaint "

        ''' <summary>
        ''' Painting order: track, then knob over it, then the label last so text sits on top.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            Me.PaintThisControl(e.Graphics)
            Me.PaintButton(e.Graphics)
            Me.PrintText(e.Graphics)
        End Sub

#End Region

        ''' <summary>
        ''' Builds a pill outline from a left half-circle (start 90°, sweep 180°) at the rectangle's
        ''' X and a right half-circle at Width minus Height, both Height across, closed by
        ''' CloseFigure. For (0, 0, 53, 17) the arcs sit at X 0 and 36, and callers dispose the
        ''' returned path.
        ''' </summary>
        Public Function GetControlClipPath(ByVal controlRectangle As Rectangle) As GraphicsPath
            Dim clipPath As GraphicsPath = New GraphicsPath()
            clipPath.AddArc(controlRectangle.X, controlRectangle.Y, controlRectangle.Height, controlRectangle.Height, 90.0F, 180.0F)
            clipPath.AddArc(controlRectangle.Width - controlRectangle.Height, controlRectangle.Y, controlRectangle.Height, controlRectangle.Height, 270.0F, 180.0F)
            clipPath.CloseFigure()
            Return clipPath
        End Function

#Region " Property OnText "

        ''' <summary>
        ''' Label drawn while Checked; an empty string draws nothing.
        ''' </summary>
        Private OnText_v As String = ""
        <DefaultValue("")>
        Property OnText() As String
            Get
                Return Me.OnText_v
            End Get
            Set(ByVal value As String)
                Me.OnText_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " Property OnTextAlign "

        Private OnTextAlign_v As HorizontalAlignment = HorizontalAlignment.Center
        <DefaultValue(GetType(HorizontalAlignment), "Center")>
        Property OnTextAlign() As HorizontalAlignment
            Get
                Return Me.OnTextAlign_v
            End Get
            Set(ByVal value As HorizontalAlignment)
                Me.OnTextAlign_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " OnForeColor "

        Private OnForeColor_v As System.Drawing.Color = Color.Black
        <DefaultValue(GetType(Color), "Black")>
        Property OnForeColor() As System.Drawing.Color
            Get
                Return Me.OnForeColor_v
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me.OnForeColor_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " OffText "

        ''' <summary>
        ''' Label drawn while not Checked; an empty string draws nothing.
        ''' </summary>
        Private OffText_v As String = ""
        <DefaultValue("")>
        Property OffText() As String
            Get
                Return Me.OffText_v
            End Get
            Set(ByVal value As String)
                Me.OffText_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " OffTextAlign "

        Private OffTextAlign_v As HorizontalAlignment = HorizontalAlignment.Center
        <DefaultValue(GetType(HorizontalAlignment), "Center")>
        Property OffTextAlign() As HorizontalAlignment
            Get
                Return Me.OffTextAlign_v
            End Get
            Set(ByVal value As HorizontalAlignment)
                Me.OffTextAlign_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " OffForeColor "

        Private OffForeColor_v As System.Drawing.Color = Color.Black
        <DefaultValue(GetType(Color), "Black")>
        Property OffForeColor() As System.Drawing.Color
            Get
                Return Me.OffForeColor_v
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me.OffForeColor_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " PrintText "

        ''' <summary>
        ''' Draws the state's label inside a box Width - 15 wide that leaves room for the knob: X 0
        ''' to 38 when on and from X 15 when off, at Width 53. Centring a 20-pixel-wide text gives X
        ''' 9 when on and 24 when off. Right alignment uses the box's right edge, and Left uses X 1
        ''' when on and X 15 when off.
        ''' </summary>
        Protected Sub PrintText(ByVal g As Graphics)
            Dim str As String = OnText
            Dim fColor As Color
            Dim hAlign As HorizontalAlignment
            Select Case Me.CurrentState
                Case SwitchStates.on
                    str = OnText
                    fColor = OnForeColor
                    hAlign = OnTextAlign
                Case SwitchStates.off
                    str = OffText
                    fColor = OffForeColor
                    hAlign = OffTextAlign
            End Select

            ' An empty label skips measuring and drawing entirely.
            If str.Length > 0 Then

                Dim fnt As Font = Me.Font
                Dim txtSize As SizeF = g.MeasureString(str, fnt)
                Dim butRect As RectangleF = New RectangleF(0, 0, 20, Height)
                butRect = New RectangleF(0, 0, Width - 15, Height)
                Dim x As Single = 1
                Select Case Me.CurrentState
                    Case SwitchStates.on
                        x = 1
                        If hAlign = HorizontalAlignment.Center Then
                            x = butRect.X + (butRect.Width - txtSize.Width) / 2
                        ElseIf hAlign = HorizontalAlignment.Right Then
                            x = butRect.X + butRect.Width - txtSize.Width
                        End If
                    Case SwitchStates.off
                        butRect = New RectangleF(15, 0, Width - 15, Height)
                        x = butRect.X
                        If hAlign = HorizontalAlignment.Center Then
                            x = butRect.X + (butRect.Width - txtSize.Width) / 2
                        ElseIf hAlign = HorizontalAlignment.Right Then
                            x = butRect.X + butRect.Width - txtSize.Width
                        End If

                End Select

                ' The text is centred vertically. Text wider than the box gives a negative X under
                ' Center or Right alignment, for example (38 - 50) / 2 = -6, pushing it past the
                ' left edge.
                Dim rl As RectangleF = New RectangleF(x, butRect.Y + (butRect.Height - txtSize.Height) / 2, txtSize.Width, txtSize.Height)
                ' A disabled control draws its label grey whatever the fore colour.
                If Me.Enabled = False Then
                    fColor = Color.Gray
                End If

                Using brush As Brush = New SolidBrush(fColor)
                    g.DrawString(str, fnt, brush, rl)
                End Using

            End If
        End Sub

#End Region

#Region " OnSizeChanged "

        ''' <summary>
        ''' Repaints synchronously on every size change. The base method is called, so
        ''' SizeChanged handlers on this control are raised.
        ''' </summary>
        Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
            MyBase.OnSizeChanged(e)
            Me.Refresh()
        End Sub

#End Region

#Region " Switch_MouseClick "

        ''' <summary>
        ''' Wired in the constructor; a click anywhere on the control toggles the state, not only on
        ''' the knob.
        ''' </summary>
        Private Sub Switch_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' ReadOnly ends the click before any state change, event or focus change.
            If ReadOnly_v Then Exit Sub

            Select Case Me.CurrentState
                Case SwitchStates.on
                    ' The field is set directly, so subscribers receive Switched once, from the
                    ' raise below, carrying the new state. Any mouse button
                    ' toggles, because e.Button is not checked.
                    Checked_v = False
                    Me.Refresh()
                Case SwitchStates.off
                    Checked_v = True
                    Me.Refresh()
            End Select

            ' An exception from a handler propagates and stops the click before Focus is called.
            OnSwitched(New SwitchedEventArgs(Me, CurrentState))

            ' Taking focus after the toggle raises GotFocus on a first click, which sets
            ' isSelected and repaints once more.
            Me.Focus()

        End Sub

#End Region

#Region " Switch_MouseDown "

        ''' <summary>
        ''' The repaint shows the pressed knob colour at once; the pressed colour only appears while
        ''' the control is hovered or focused.
        ''' </summary>
        Private Sub Switch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Me.bMouseDown = True
            Me.Refresh()
        End Sub

#End Region

#Region " Switch_MouseUp "

        Private Sub Switch_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Me.bMouseDown = False
            Me.Refresh()
        End Sub

#End Region

#Region " Switch_MouseEnter "

        ''' <summary>
        ''' Refresh repaints synchronously, so the hover colours change without waiting for the
        ''' message queue.
        ''' </summary>
        Private Sub Switch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.mouseEntered = True
            Me.Refresh()
        End Sub

#End Region

#Region " Switch_MouseLeave "

        Private Sub Switch_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.mouseEntered = False
            Me.Refresh()
        End Sub

#End Region

#Region " Property BackGradient "

        ''' <summary>
        ''' Only the Round style reads this: it darkens the track by Dimmer(-25) and overlays
        ''' paintLowerGradientFill.
        ''' </summary>
        Private BackGradient_v As Boolean = False
        <Description("Background gradient when style is Round.")>
        <DefaultValue(False)>
        Property BackGradient() As Boolean
            Get
                Return Me.BackGradient_v
            End Get
            Set(ByVal value As Boolean)
                If Me.BackGradient_v = value Then Exit Property
                Me.BackGradient_v = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " Property SingleKeyToggle "

        ''' <summary>
        ''' Changes only key handling, so no repaint is requested.
        ''' </summary>
        Private SingleKeyToggle_v As Boolean = False
        <Description("Left and Right key acts like a toggle key.")>
        <DefaultValue(False)>
        Property SingleKeyToggle() As Boolean
            Get
                Return Me.SingleKeyToggle_v
            End Get
            Set(ByVal value As Boolean)
                If Me.SingleKeyToggle_v = value Then Exit Property
                Me.SingleKeyToggle_v = value
            End Set
        End Property

        ''' <summary>
        ''' With NextKeySupport, Enter queues a Tab keystroke through SendKeys, which moves focus
        ''' along the tab order; the base call still lets KeyDown handlers see the Enter.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If NextKeySupport = True Then
                If (e.KeyCode = Keys.Enter) Then SendKeys.Send(vbTab)
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' Toggling on key-up gives one change per press even while the key auto-repeats on
        ''' key-down. In ReadOnly mode every key is passed to the base method and nothing toggles.
        ''' Otherwise the arrow keys never reach the base method.
        ''' </summary>
        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            If ReadOnly_v Then
                MyBase.OnKeyUp(e)
                Exit Sub
            End If

            If e.KeyCode = Keys.Left Then
                ' Without SingleKeyToggle, Left means off and Right means on, and the key acts and
                ' raises Switched only when the state actually changes. For example, Left while
                ' already off does nothing and is not passed to the base method.
                If Me.SingleKeyToggle = False Then
                    If Not Me.CurrentState = SwitchStates.off Then
                        Checked_v = False

                        Me.Refresh()
                        OnSwitched(New SwitchedEventArgs(Me, CurrentState))

                    End If

                Else
                    ' With SingleKeyToggle, Left and Right each flip the state and always raise
                    ' Switched.
                    If Me.CurrentState = SwitchStates.on Then
                        Checked_v = False
                        Me.Refresh()
                    ElseIf Me.CurrentState = SwitchStates.off Then
                        Checked_v = True
                        Me.Refresh()
                    End If
                    OnSwitched(New SwitchedEventArgs(Me, CurrentState))
                End If
            ElseIf e.KeyCode = Keys.Right Then
                If Me.SingleKeyToggle = False Then
                    If CurrentState = SwitchStates.off Then
                        Checked_v = True

                        Me.Refresh()
                        OnSwitched(New SwitchedEventArgs(Me, CurrentState))
                    End If

                Else
                    If CurrentState = SwitchStates.on Then
                        Checked_v = False
                        Me.Refresh()
                    ElseIf CurrentState = SwitchStates.off Then
                        Checked_v = True
                        Me.Refresh()
                    End If
                    OnSwitched(New SwitchedEventArgs(Me, CurrentState))
                End If
            Else
                MyBase.OnKeyUp(e)
            End If
        End Sub

#End Region

#Region "Control GotFocus, LostFocus"

        ''' <summary>
        ''' isSelected drives the same highlight colours as hover, so keyboard focus is visible.
        ''' </summary>
        Private Sub Switch_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
            Me.isSelected = True
            Me.Refresh()
        End Sub

        Private Sub Switch_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Me.isSelected = False
            Me.Refresh()
        End Sub

#End Region

        ''' <summary>
        ''' Marking Left and Right as input keys stops them acting as focus-navigation keys, so they
        ''' reach OnKeyUp; in ReadOnly mode they are left as ordinary navigation keys.
        ''' </summary>
        Private Sub Switch_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
            If ReadOnly_v Then Exit Sub

            If (e.KeyCode = Keys.Left) OrElse (e.KeyCode = Keys.Right) Then
                e.IsInputKey = True
            End If
        End Sub

        ''' <summary>
        ''' Defaults to True, so Enter advances focus unless this is turned off.
        ''' </summary>
        Private NextKeySupport_v As Boolean = True
        <Category("Soldalix")>
        <Description("True - Support to focus next control by pressing ENTER key")>
        <DefaultValue(True)>
        Public Property NextKeySupport() As Boolean
            Get
                Return NextKeySupport_v
            End Get
            Set(value As Boolean)
                NextKeySupport_v = value
            End Set
        End Property

        ''' <summary>
        ''' Hands this control, the binding source, the field name, the property name and bClear to
        ''' DataManage.SetBIND unchanged.
        ''' </summary>
        <Description("DataBinding")>
        Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
        End Sub

        ''' <summary>
        ''' Shorthand that passes "Checked" as the bound property name.
        ''' </summary>
        <Description("DataBinding")>
        Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, "Checked", bClear)
        End Sub

#Region "Add/Edit Mode"

        ''' <summary>
        ''' Decides in setMode how add and edit mode map to Enabled; Content serialization lets the
        ''' designer write its settings rather than a new instance.
        ''' </summary>
        Private AEM_v As New AemPropertyManagerNosaveKey
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Property AEM() As AemPropertyManagerNosaveKey
            Get
                Return AEM_v
            End Get

            Set(value As AemPropertyManagerNosaveKey)
                ' Update our property (and redraw)
                AEM_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Set only by setMode; oldValue_v holds Checked as captured by the last setMode call under
        ''' Support or AddOnlySupport.
        ''' </summary>
        Private addmode_v As Boolean = False
        Private editmode_v As Boolean = False
        Private oldValue_v As Boolean = False

        ReadOnly Property addmode() As Boolean
            Get
                Return addmode_v
            End Get
        End Property
        ReadOnly Property editmode() As Boolean
            Get
                Return editmode_v
            End Get
        End Property
        ReadOnly Property oldValue() As Boolean
            Get
                Return oldValue_v
            End Get
        End Property

        ''' <summary>
        ''' Records both modes and sets Enabled by AEM.Support. Support: enabled in add or edit
        ''' mode, disabled otherwise. SupportInverse: the reverse, with oldValue left unchanged.
        ''' AddOnlySupport: enabled only in add mode. Any other Support value changes nothing; for
        ''' example, Support with setMode(True, False) enables the control and snapshots Checked.
        ''' </summary>
        Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean)
            Select Case Me.AEM.Support
                Case eAEMSupport.Support
                    editmode_v = edtM
                    addmode_v = addM
                    oldValue_v = Checked
                    If editmode = True Or addmode = True Then
                        Enabled = True
                    Else
                        Enabled = False
                    End If
                Case eAEMSupport.SupportInverse
                    editmode_v = edtM
                    addmode_v = addM
                    If editmode = True Or addmode = True Then
                        Enabled = False
                    Else
                        Enabled = True
                    End If
                Case eAEMSupport.AddOnlySupport
                    editmode_v = edtM
                    addmode_v = addM
                    oldValue_v = Checked
                    If addmode = True Then
                        Enabled = True
                    Else
                        Enabled = False
                    End If
            End Select
        End Sub

#End Region

    End Class


End Namespace
