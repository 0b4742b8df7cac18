' A Windows Forms label that paints its own fill, text, border, divider lines, progress bar, glow
' band and opacity layer in OnPaint, in that order, so later layers cover earlier ones. Appearance
' picks the extra mode: Marquee scrolls the text by moving position on each tick of tmrScroll,
' ProgressBar draws a bar whose width follows a value clamped to 0..100, and Divider draws lines
' beside the text. The option objects (FillColor, Blinking, Border, Divider, ProgressBar, Opacity)
' raise change events, and the constructor wires these to handlers that restart timers, cache
' derived values and repaint. Four timers drive the animations: scroll, blink, progress auto-run
' and glow. Dispose stops each timer and releases it. The shared StringFormat sf is rebuilt by
' ResetSf just before the text is drawn.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports HisabSys.oLIB 'for string function
Imports System.Design
Imports System.Drawing.Design

Imports HisabSys.ZENVAREX  'for FloatingForm
Imports System.Runtime.InteropServices
Imports HisabSys.TheColo
Namespace HisabSys.Controls
<ToolboxBitmap(GetType(System.Windows.Forms.Label)), _
    ToolboxItem(True), _
    ToolboxItemFilter("System.Windows.Forms"), _
    Description("The Label control used by Soldalix Systems Pvt.")> _
Public Class Label
    Inherits System.Windows.Forms.Label
    ''' <summary>
    ''' Steps ProgressBar.Value up or down. ProgressBarChanged runs it only when the run mode is an
    ''' auto mode and Appearance is ProgressBar.
    ''' </summary>
    Private TimerAutoRun As New Timer With {.Enabled = False}
    ''' <summary>
    ''' Each tick flips _BlinkColor. BlinkOptionsChanged sets its interval and starts or stops it.
    ''' </summary>
    Private TimerBlinking As New Timer With {.Enabled = False}
    Private Appearance_v As eLabelTyp = eLabelTyp.Label
    ''' <summary>
    ''' When True, tmrScroll ticks do nothing while the mouse is over the control (hover).
    ''' </summary>
    Private _MarqueeHoverStop As Boolean = True
    ''' <summary>
    ''' Pixels added to position on each scroll tick. The sign gives the direction, and OnPaint
    ''' wraps position for either direction.
    ''' </summary>
    Private _scrollAmount As Integer = 1 'speed of marquee label movement 
    ''' <summary>
    ''' X coordinate where marquee text is drawn. Only tmrScroll_Tick and the wrap step in OnPaint
    ''' change it.
    ''' </summary>
    Private position As Integer = 0
    ''' <summary>
    ''' Created with the Windows Forms default interval of 100 ms, which matches the DefaultValue
    ''' declared on MarqueeInterval.
    ''' </summary>
    Private tmrScroll As New Timer
    ''' <summary>
    ''' Backing store for the overridden BackColor. PaintFillColor falls back to it when FillColor
    ''' has no colour, and the blink tick alternates with it.
    ''' </summary>
    Private BackColor_v As Color = Color.Transparent
    ''' <summary>
    ''' SetRotation records here which quarter-turn range the angle fell into.
    ''' </summary>
    Private Enum eQuadtent
        Quad1
        Quad2
        Quad3
        Quad4
    End Enum

    ''' <summary>
    ''' Rotation in degrees. The RotateAngle setter rejects values outside -360..360.
    ''' </summary>
    Private _RotateAngle As Integer = 0
    Private RotateMethod_v As eRotateTextMethod = eRotateTextMethod.Centered
    ''' <summary>
    ''' Location, size and AutoSize snapshot that OnRotationChanged overwrites when a nonzero angle
    ''' is set with AutoSize on. It is restored when the angle returns to 0.
    ''' </summary>
    Private _OriginalLoc As Point = Me.Location
    Private _OriginalSize As Size = Me.Size
    Private _OriginalAutoSize As Boolean = AutoSize
    ''' <summary>
    ''' Text inset. PaintText adds it to the left and top and removes it twice from width and
    ''' height.
    ''' </summary>
    Private Offset_v As Point = New Point(1, 1)
    Private MouseAnimated_v As Boolean = False
    Private Quad As eQuadtent
    ''' <summary>
    ''' Shared format for non-AutoSize text. ResetSf replaces it before each text draw, and Dispose
    ''' releases it.
    ''' </summary>
    Private sf As New StringFormat
    Private BackTransparent_v As eBackTransparent = eBackTransparent.None
    Private RenderText_v As System.Drawing.Text.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
    Private Opacity_v As New OpacityManager
    Private Border_v As New BorderManager
    Private Blinking_v As New BlinkingOptions
    ''' <summary>
    ''' Colour used for text while blinking is on. It starts as the base fore colour and
    ''' TimerBlinking_Tick toggles it.
    ''' </summary>
    Private _BlinkColor As Color = MyBase.ForeColor
    Private CopyTextToBS_v As Boolean = True
    Private _Corners As New CornersProperty(0)
    Private FillColor_v As New FillColorManager
    Private Divider_v As New DividerManager
    Private ProgressBar_v As New ProgressBarManager
    ''' <summary>
    ''' ProgressBar.Value clamped to 0..100 by ProgressBarChanged. PaintProgressBar scales the bar
    ''' width by it.
    ''' </summary>
    Private mVal As Integer = 0
    Private mbarColor As Color = System.Drawing.Color.Blue
    ''' <summary>
    ''' Bar height cached by ProgressBarChanged. PaintProgressBar treats 0 as full height.
    ''' </summary>
    Private mbarHeight As Integer = 0
    Private GlowAnimation As New Timer With {.Enabled = False}
    ''' <summary>
    ''' Left edge of the 60 px glow band. It starts off-screen to the left so the band slides in.
    ''' </summary>
    Private _mGlowPosition As Integer = -325
    Private StatusBarText_v As New StatusBarTextManager
    ''' <summary>
    ''' Set by OnMouseEnter and cleared by OnMouseLeave. tmrScroll_Tick reads it.
    ''' </summary>
    Private hover As Boolean = False 'for Marquee

    ''' <summary>
    ''' Subscribes to the change event of each option object so that editing one repaints or
    ''' reconfigures the label. It also attaches every timer Tick handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler FillColor.FillColorChanged, AddressOf onFillColorChanged
        AddHandler Blinking.BlinkOptionsChanged, AddressOf BlinkOptionsChanged
        AddHandler Border.BorderChanged, AddressOf BorderChanged

        AddHandler Divider.DividerChanged, AddressOf DividerChanged
        AddHandler ProgressBar.ProgressBarChanged, AddressOf ProgressBarChanged
        AddHandler Opacity.OpacityChanged, AddressOf OpacityChanged

        ' Glow ticks every 15 ms. The glow timer starts only while the progress value is below
        ' 100.
        If Not DesignMode Then
            GlowAnimation.Interval = 15
            If ProgressBar.Value < 100 Then
                GlowAnimation.Start()
            End If
        End If

        AddHandler GlowAnimation.Tick, AddressOf GlowAnimation_Tick

        AddHandler TimerAutoRun.Tick, AddressOf TimerAutoRun_Tick
        AddHandler TimerBlinking.Tick, AddressOf TimerBlinking_Tick

        AddHandler tmrScroll.Tick, AddressOf tmrScroll_Tick
    End Sub

    ''' <summary>
    ''' Refresh repaints at once, and Invalidate then queues one more paint.
    ''' </summary>
    Public Sub CommonChanged()
        Me.Refresh()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Each timer that is running is detached from its Tick handler and stopped before it is
    ''' disposed, so no handler runs against a disposed control. The Finally block makes sure base
    ''' disposal runs even if a step throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If GlowAnimation IsNot Nothing Then
                    If GlowAnimation.Enabled Then
                        RemoveHandler GlowAnimation.Tick, AddressOf GlowAnimation_Tick
                        GlowAnimation.Enabled = False
                    End If
                    GlowAnimation.Dispose()
                End If
                If sf IsNot Nothing Then
                    sf.Dispose()
                End If
                If TimerBlinking IsNot Nothing Then
                    If TimerBlinking.Enabled Then
                        RemoveHandler TimerBlinking.Tick, AddressOf TimerBlinking_Tick
                        TimerBlinking.Enabled = False
                    End If
                    TimerBlinking.Dispose()
                End If
                If TimerAutoRun IsNot Nothing Then
                    If TimerAutoRun.Enabled Then
                        RemoveHandler TimerAutoRun.Tick, AddressOf TimerAutoRun_Tick
                        TimerAutoRun.Enabled = False
                    End If
                    TimerAutoRun.Dispose()
                End If
                If tmrScroll IsNot Nothing Then
                    If tmrScroll.Enabled Then
                        RemoveHandler tmrScroll.Tick, AddressOf tmrScroll_Tick
                        tmrScroll.Enabled = False
                    End If
                    tmrScroll.Dispose()
                End If
            End If
            TimerAutoRun = Nothing
            TimerBlinking = Nothing
            sf = Nothing

            GlowAnimation = Nothing
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <DefaultValue(GetType(eLabelTyp), "Label")> _
      Public Property Appearance() As eLabelTyp
        Get
            Appearance = Appearance_v
        End Get
        Set(ByVal Value As eLabelTyp)
            ' Returning early when the value is unchanged avoids toggling the scroll timer and
            ' repainting for nothing.
            If Appearance_v = Value Then Exit Property

            Appearance_v = Value

            ' Entering Marquee starts the scroll timer and any other appearance stops it. The stop
            ' leaves position at its last value, so text drawn in Marquee mode resumes from there.
            If Appearance_v = eLabelTyp.Marquee Then
                MarqueeScroll(True)
            Else
                MarqueeScroll(False)
            End If

            Me.Invalidate()


        End Set
    End Property

    <Description("Controls marquee will be running or not if mouse hover is there."), _
     DefaultValue(True)> _
    Public Property MarqueeHoverStop() As Boolean
        Get
            Return _MarqueeHoverStop
        End Get
        Set(ByVal value As Boolean)
            If _MarqueeHoverStop = value Then Return
            _MarqueeHoverStop = value
        End Set
    End Property

    <Description("Speed of marquee."), _
     DefaultValue(100)> _
    Public Property MarqueeInterval() As Integer
        Get
            ' The value is read and written directly on tmrScroll. A Windows Forms Timer throws
            ' when given an interval below 1.
            Return tmrScroll.Interval 'Set it in designer
        End Get
        Set(value As Integer)
            tmrScroll.Interval = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Left to Right marquee: +ve value, and -ve for reverse."), _
    DefaultValue(1)> _
    Public Property MarqueeScrollAmount() As Integer
        Get
            Return _scrollAmount
        End Get
        Set(ByVal value As Integer)
            ' There is no range check. A value of 0 freezes the marquee, and a negative value
            ' reverses it, which the wrap logic in OnPaint handles.
            _scrollAmount = value
            Me.Invalidate()
        End Set
    End Property

    Public Sub MarqueeScroll(ByVal state As Boolean)
        tmrScroll.Enabled = state
    End Sub

    ''' <summary>
    ''' Moves the marquee by MarqueeScrollAmount pixels per tick. For example, an amount of 2 at a
    ''' 100 ms interval moves the text 20 px per second.
    ''' </summary>
    Private Sub tmrScroll_Tick(sender As System.Object, e As System.EventArgs)
        'Return on mouse hover
        If _MarqueeHoverStop AndAlso hover Then
            Return
        End If

        position += MarqueeScrollAmount
        Me.Invalidate()
    End Sub
    <DefaultValue(GetType(Color), "Transparent"), _
                             Description("Color.Transparent - Make the Label fully transparent in run time.")> _
        Public Overrides Property BackColor() As Color
        Get
            ' Only BackColor_v is read and written, so the base label's own back colour is never
            ' changed through this property.
            Return BackColor_v
        End Get
        Set(ByVal Value As Color)
            If (BackColor_v = Value) Then Exit Property
            BackColor_v = Value
            Me.Invalidate()
        End Set
    End Property

    <Description("DataBinding")> _
    Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional bClear As Boolean = False)
        ' Forwards to DataManage.SetBIND with the control, source, field and an explicit bound
        ' property name. The overload below passes Nothing for that name.
        DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub

    <Description("DataBinding")> _
    Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional bClear As Boolean = False)
        DataManage.SetBIND(Me, oBS, fld, Nothing, bClear)
    End Sub

    <Description("AutoSize does not support text rotation."), _
    DefaultValue(0)> _
    Public Property RotateAngle() As Integer
        Get
            Return _RotateAngle
        End Get
        Set(ByVal value As Integer)
            ' The range check runs before the equality test. For example, 450 throws, while 360
            ' and -360 are accepted.
            If value > 360 Or value < -360 Then Throw New Exception("Keep Angle between -360 to 360")
            If _RotateAngle = value Then Return
            _RotateAngle = value
            OnRotationChanged()
        End Set
    End Property

    <DefaultValue(GetType(eRotateTextMethod), "Centered")> _
        Public Property RotateMethod() As eRotateTextMethod
        Get
            Return RotateMethod_v
        End Get
        Set(ByVal Value As eRotateTextMethod)
            RotateMethod_v = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' With a nonzero angle and AutoSize on, saves the current location, size and AutoSize flag.
    ''' Back at 0, if the saved flag was True but AutoSize is now off, it puts the saved size and
    ''' location back. Invalidate plus Refresh forces an immediate repaint.
    ''' </summary>
    Private Sub OnRotationChanged()
        If RotateAngle <> 0 Then
            If Me.AutoSize Then
                _OriginalLoc = Me.Location
                _OriginalSize = Me.Size
                _OriginalAutoSize = Me.AutoSize
            End If


        Else
            If _OriginalAutoSize Then
                If Me.AutoSize = False Then
                    Me.Size = _OriginalSize
                    Me.Location = _OriginalLoc
                End If
            End If


        End If

        Me.Invalidate()
        Me.Refresh()
    End Sub

    Private Sub PaintFillColor(ByVal g As Graphics)
        If BackgroundImage Is Nothing Then
            ' The fill area is shrunk by the border thickness and adjusted for Padding by
            ' AdjustRect.Rect, so the border drawn later in OnPaint sits on the fill's edge.
            Dim r = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - Border.Thick, _
                                Me.Size.Height - Border.Thick), Padding)
            Dim gPath As GraphicsPath = AdjustRect.GetRoundedRectPath(r, Corners)

            ' Rounded corners apply only with the Custom border style. For any other style the
            ' rounded path is released and replaced by a square one with radius 0.
            If Border.BorderStyle = eBorderStyle.Custom Then
            Else
                gPath.Dispose()
                gPath = AdjustRect.GetRoundedRectPath(r, New CornersProperty(0))
            End If

            Dim c As Color
            ' A FillColor equal to Nothing is the default empty Color. In that case the label's
            ' BackColor is used instead.
            If FillColor.FillColor = Nothing Then
                c = Me.BackColor
            Else
                c = FillColor.FillColor
            End If

            Select Case FillColor.FillType

                Case eFillType.Solid
                    If Enabled Then
                        Using sb As Brush = New SolidBrush(c)
                            g.FillPath(sb, gPath)
                        End Using
                    Else
                        ' A disabled control paints the solid fill with the greyed version of the
                        ' colour. The gradient branches below do not grey their colours.
                        Using sb As Brush = New SolidBrush(GrayTheColor(c))
                            g.FillPath(sb, gPath)
                        End Using
                    End If

                Case eFillType.GradientPath
                    ' The centre point is a relative focal point scaled by the control size. For
                    ' example, (0.5, 0.5) on a 200x40 label gives (100, 20). The Colors and
                    ' Positions arrays of a ColorBlend must have equal length, or GDI+ rejects the
                    ' blend.
                    Using pgb As New System.Drawing.Drawing2D.PathGradientBrush(gPath)
                        Dim cb As New System.Drawing.Drawing2D.ColorBlend
                        cb.Colors = FillColor.GetFillBlend
                        cb.Positions = FillColor.FillColorBlend.iPoint
                        Dim FP As cFocalPoints = FillColor.FocalPoints
                        pgb.FocusScales = FP.FocusScales
                        pgb.CenterPoint = New PointF(Width * FP.CenterPoint.X, Height * FP.CenterPoint.Y)
                        pgb.InterpolationColors = cb
                        g.FillPath(pgb, gPath)
                    End Using

                Case eFillType.GradientLinear
                    Select Case FillColor.LinearBrushType

                        ' Both linear branches build the brush with white end colours that
                        ' InterpolationColors then replaces. They differ only in using a gradient
                        ' mode or a rotation angle.
                        Case eLinearBrushType.GradientLinear
                            Using lgb As LinearGradientBrush = New LinearGradientBrush(r, _
                                                Color.White, Color.White, FillColor.FillTypeLinear)
                                Dim cb As ColorBlend = New ColorBlend
                                cb.Colors = FillColor.GetFillBlend
                                cb.Positions = FillColor.FillColorBlend.iPoint
                                lgb.InterpolationColors = cb
                                g.FillPath(lgb, gPath)
                            End Using


                        Case eLinearBrushType.GradientRotation
                            Using lgb As LinearGradientBrush = New LinearGradientBrush(r, _
                                                        Color.White, Color.White, FillColor.LinearRotation)
                                Dim cb As ColorBlend = New ColorBlend
                                cb.Colors = FillColor.GetFillBlend
                                cb.Positions = FillColor.FillColorBlend.iPoint
                                lgb.InterpolationColors = cb
                                g.FillPath(lgb, gPath)
                            End Using

                    End Select

            End Select

            ' The path is released only after the Select, because every branch fills it.
            gPath.Dispose()
        End If
    End Sub

    <Description("It helps to set position of the text."), DefaultValue(GetType(Point), "1,1")> _
    Public Property TextOffset() As Point
        Get
            Return Offset_v
        End Get
        Set(ByVal value As Point)
            If Offset_v = value Then Exit Property
            Offset_v = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The client area is moved by the offset and shrunk by it once. For example, a 100x20 client
    ''' with offset (1,1) gives (1,1,99,19).
    ''' </summary>
    Public ReadOnly Property RectWorking() As Rectangle
        Get
            Return New Rectangle(Me.ClientRectangle.X + TextOffset.X, Me.ClientRectangle.Y + TextOffset.Y, Me.ClientRectangle.Width - TextOffset.X, Me.ClientRectangle.Height - TextOffset.Y)
        End Get
    End Property

    <DefaultValue(False)> _
    Public Property MouseAnimated() As Boolean
        Get
            Return MouseAnimated_v
        End Get
        Set(ByVal value As Boolean)
            MouseAnimated_v = value
        End Set
    End Property

    ''' <summary>
    ''' The text colour is ForeColor, replaced by BlinkColor while blinking and then darkened by 50
    ''' while MouseAnimated is on and the mouse is over the label. Rotation is applied only when
    ''' AutoSize is off.
    ''' </summary>
    Private Sub PaintText(ByVal g As Graphics)

        Dim cBlend As Color = Me.ForeColor

        If Blinking.BlinkingOn Then
            cBlend = BlinkColor
        End If

        If MouseAnimated_v And bUnderMouse Then
            cBlend = ModuleSystem.DarkerColor(cBlend, 50)
        End If

        If AutoSize Then

        Else 'Set Rotate
            SetRotation(g, RotateAngle)
        End If

        Using sb As Brush = New SolidBrush(cBlend)
            ResetSf()

            Dim Rct As Rectangle, t As Integer

            If AutoSize Then
                ' With AutoSize, text is drawn at a point: x is position for Marquee and 0
                ' otherwise, and y is 0. The format comes from StringAlign rather than sf.
                t = IIf(Appearance = eLabelTyp.Marquee, position, 0)
                'Text Must Scroll From ClientRText.X

                g.DrawString(Text, Font, sb, t, 0, StringAlign.GetStringFormat(TextAlign, Me.UseMnemonic))
            Else
                '=AutoSize False
                Rct = ClientRectangle
                If RotateAngle <> 0 Then
                    ' Under rotation the display rectangle's width and height are swapped so the
                    ' text box matches the turned orientation.
                    Rct = New Rectangle(DisplayRectangle.X, DisplayRectangle.Y, DisplayRectangle.Height, DisplayRectangle.Width)
                End If

                ' The offset is applied on both sides. For example, a 120x30 client with offset
                ' (1,1) becomes (1,1,118,28).
                Rct.X += TextOffset.X
                Rct.Y += TextOffset.Y
                Rct.Width -= (TextOffset.X * 2)
                Rct.Height -= (TextOffset.Y * 2)

                'Text Must Scroll From ClientRText.X
                If Appearance = eLabelTyp.Marquee Then
                    ' In Marquee mode only X is replaced by the scroll position; the inset width
                    ' is kept.
                    Rct.X = position
                End If

                If RotateAngle = 0 Then
                    g.DrawString(Text, Font, sb, Rct, sf)
                Else
                    ' Classic draws into the transform set by SetRotation. Centered discards it,
                    ' rotates about the origin and then, with Append, moves the origin to the
                    ' client centre. The centred format therefore spins the text about the middle
                    ' of the label, shifted by TextOffset.
                    If RotateMethod = eRotateTextMethod.Classic Then
                        g.DrawString(Text, Font, sb, Rct, sf)
                    Else
                        g.ResetTransform()


                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center

                        g.RotateTransform(RotateAngle)
                        g.TranslateTransform(CDbl(ClientSize.Width) / 2.0, CDbl(ClientSize.Height) / 2.0, System.Drawing.Drawing2D.MatrixOrder.Append)
                        g.DrawString(Text, Font, sb, 0 + TextOffset.X, 0 + TextOffset.Y, sf)
                    End If


                End If
            End If


        End Using

        ' Border, divider and opacity are painted after this, so the transform must be cleared
        ' first or they would be drawn rotated.
        g.ResetTransform()


    End Sub

    ''' <summary>
    ''' With AutoSize the rectangle is shifted by the offset but not shrunk. Otherwise it matches
    ''' PaintText's text rectangle before the width and height inset.
    ''' </summary>
    Public ReadOnly Property RectText() As Rectangle
        Get
            If AutoSize Then
                Return New Rectangle(Me.ClientRectangle.X + TextOffset.X, Me.ClientRectangle.Y + TextOffset.Y, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
            Else

                Dim rct As Rectangle = ClientRectangle
                If RotateAngle <> 0 Then
                    rct = New Rectangle(DisplayRectangle.X, DisplayRectangle.Y, DisplayRectangle.Height, DisplayRectangle.Width)
                End If

                rct.X += TextOffset.X
                rct.Y += TextOffset.Y
                Return rct
            End If

        End Get
    End Property

    Private Sub SetRotation(ByVal g As Graphics)
        SetRotation(g, RotateAngle)
    End Sub

    ''' <summary>
    ''' After the swap, Width is the measured text width and Height is the measured text height. The
    ''' angle's range picks a translation that keeps the turned text inside the client area. For
    ''' example, at 30 degrees with an 80 px text width, x moves by sin(30)*80 = 40. Negative angles
    ''' share ranges with their positive equivalents, so -90 takes the last branch like 270.
    ''' </summary>
    Private Sub SetRotation(ByVal g As Graphics, ByVal angle As Integer)

        If angle = 0 Then Return
        Dim Height As Double = g.MeasureString(Text, Font).Width
        Dim Width As Double = g.MeasureString(Text, Font).Height

        Dim Temp As Double = Height
        Height = Width
        Width = Temp


        ' Mod keeps the sign, so -90 becomes -pi/2 radians.
        Dim angleInRadians = (angle Mod 360) / 180 * Math.PI

        If ((angle >= 0 AndAlso angle < 90) Or (angle < -270 AndAlso Not angle < -360)) Then
            g.TranslateTransform(CInt(Math.Sin(angleInRadians) * Width), 0)
            Quad = eQuadtent.Quad1
        ElseIf ((angle >= 90 AndAlso angle < 180) Or (angle < -180 AndAlso Not angle < -270)) Then
            g.TranslateTransform(Me.ClientRectangle.Width, CInt(Width - Math.Sin(angleInRadians) * Width))
            Quad = eQuadtent.Quad2
        ElseIf ((angle >= 180 AndAlso angle < 270) Or (angle < -90 AndAlso Not angle < -180)) Then
            g.TranslateTransform(Me.ClientRectangle.Width + CInt(Math.Sin(angleInRadians) * Width), Me.ClientRectangle.Height)
            Quad = eQuadtent.Quad3
        Else
            g.TranslateTransform(0, Me.ClientRectangle.Height - CInt(Math.Cos(angleInRadians) * Width))
            Quad = eQuadtent.Quad4
        End If


        g.RotateTransform(angle)

    End Sub


    ''' <summary>
    ''' When AutoSize is off, disposes sf and builds a new one. It is NoWrap under AutoEllipsis,
    ''' with the TextAlign row mapped to LineAlignment and the column mapped to Alignment. For
    ''' example, BottomCenter gives Far and Center. Trimming and the hotkey prefix are set in every
    ''' case, including on the reused format under AutoSize.
    ''' </summary>
    Private Sub ResetSf()
        Dim rct As Rectangle = ClientRectangle

        If RotateAngle <> 0 Then
            rct = New Rectangle(DisplayRectangle.X, DisplayRectangle.Y, DisplayRectangle.Height, DisplayRectangle.Width)
            rct.X += TextOffset.X
            rct.Y += TextOffset.Y
        Else
            rct = RectText
        End If


        If Not AutoSize Then

            sf.Dispose()
            If AutoEllipsis Then
                sf = New StringFormat(StringFormatFlags.NoWrap)
            Else
                sf = New StringFormat()
            End If

            'V-Alignment
            Select Case TextAlign
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, _
                    ContentAlignment.BottomRight
                    sf.LineAlignment = StringAlignment.Far
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, _
                    ContentAlignment.MiddleRight
                    sf.LineAlignment = StringAlignment.Center
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, _
                   ContentAlignment.TopRight
                    sf.LineAlignment = StringAlignment.Near
            End Select

            'H-Alignment
            Select Case TextAlign
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, _
                    ContentAlignment.BottomRight
                    sf.Alignment = StringAlignment.Far
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, _
                   ContentAlignment.BottomCenter
                    sf.Alignment = StringAlignment.Center
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, _
                    ContentAlignment.BottomLeft
                    sf.Alignment = StringAlignment.Near
            End Select

        End If


        If AutoEllipsis Then
            sf.Trimming = StringTrimming.EllipsisCharacter
        Else
            sf.Trimming = StringTrimming.Word
        End If

        If UseMnemonic Then
            sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        Else
            sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        End If


    End Sub


    ''' <summary>
    ''' Custom draws a rounded path inset by 1 px, using the border's thickness, dash style and
    ''' colour (greyed when disabled). FixedSingle and Fixed3D use the ControlPaint helpers. Any
    ''' other style draws nothing.
    ''' </summary>
    Private Sub PaintBorder5(ByVal g As Graphics, rct As Rectangle)
        Select Case Border.BorderStyle
            Case eBorderStyle.Custom
                rct.Inflate(-1, -1)
                Dim cBlend As Color = IIf(Enabled, Border.Color, ColorDim.GrayTheColor(Border.Color))

                Using p As New Pen(cBlend, 1 * Border.Thick)
                    p.DashStyle = Border.LineStyle
                    Using gPath As GraphicsPath = AdjustRect.GetRoundedRectPath(rct, Corners)
                        g.DrawPath(p, gPath)
                    End Using
                End Using
            Case eBorderStyle.FixedSingle
                System.Windows.Forms.ControlPaint.DrawBorder(g, rct, Color.Black, ButtonBorderStyle.Solid)
            Case eBorderStyle.Fixed3D
                System.Windows.Forms.ControlPaint.DrawBorder3D(g, rct, Border3DStyle.SunkenOuter)
        End Select
    End Sub

    ''' <summary>
    ''' These public entry points let other code paint single layers onto its own Graphics.
    ''' </summary>
    Public Sub InvocPaintFillColor(ByVal g As Graphics)
        PaintFillColor(g)
    End Sub

    Public Sub InvocPaintBorder(ByVal e As PaintEventArgs)
        ' The border follows the event's clip rectangle, whereas OnPaint uses the full client
        ' rectangle.
        PaintBorder5(e.Graphics, e.ClipRectangle)
    End Sub

    Public Sub InvocPaintOpacity(ByVal e As PaintEventArgs)
        Opacity.PaintOpacity(e.Graphics, Me.ClientRectangle, Corners)
    End Sub

    <DefaultValue(GetType(eBackTransparent), "None")> _
    Public Property BackTransparent() As eBackTransparent
        Get
            Return BackTransparent_v
        End Get
        Set(ByVal value As eBackTransparent)
            BackTransparent_v = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Rendering quality is set first so every layer drawn below uses it.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.TextRenderingHint = RenderText
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality

        If Me.Visible Then
            Select Case BackTransparent
                Case eBackTransparent.Parent

                    ' In Parent mode an image obtained from Images.GetMyParent is drawn unscaled
                    ' at the origin as the backdrop. Other modes draw nothing here.
                    Dim tmpBitMap As Bitmap = Images.GetMyParent(Me)
                    e.Graphics.DrawImageUnscaled(tmpBitMap, 0, 0)
                Case Else

            End Select
        End If

        ' Unless the border clips by region, the region is set back to the full client rectangle.
        ' This drops any rounded region set at the end of an earlier paint.
        If Not Border.ClippedBy = eClipBorder.ByRegion Then
            If Me.Region Is New Region(Me.ClientRectangle) Then
            Else
                Me.Region = New Region(Me.ClientRectangle)
            End If
        End If

        PaintFillColor(e.Graphics)
        ' Errors while drawing the bar or glow are swallowed so the text and border are still
        ' painted.
        Try
            PaintProgressBar(e.Graphics, Me.ClientRectangle)
            PaintGlow(e.Graphics)
        Catch ex As Exception

        End Try


        If Appearance = eLabelTyp.Marquee Then
            ' Text that scrolls right restarts just left of the edge once it passes the right
            ' side. For example, with a 200 px label and 80 px text, position 201 becomes -80. In
            ' reverse, once position drops below -80 it jumps to 200.
            If MarqueeScrollAmount >= 0 Then
                'Left to Right ( normal )
                If position > Me.Width Then
                    position = -(CDbl(e.Graphics.MeasureString(Text, Me.Font).Width))
                End If

            Else
                '-VE] i.e. Right to Left ( reverse )
                If position < -CInt(e.Graphics.MeasureString(Text, Me.Font).Width) Then
                    position = Me.Width
                End If

            End If
        End If

        PaintText(e.Graphics)
        PaintBorder5(e.Graphics, Me.ClientRectangle)
        PaintDividerLine(e.Graphics)

        'Paint Opacity
        Opacity.PaintOpacity(e.Graphics, Me.ClientRectangle, Corners)


        ' With a Custom border clipped by region, the region becomes the rounded path, so pixels
        ' outside the corners are cut away.
        If Border.BorderStyle = eBorderStyle.Custom Then
            If Border.ClippedBy = eClipBorder.ByRegion Then
                Dim rctF As RectangleF
                If AutoSize Then
                    rctF = Me.ClientRectangle
                Else
                    rctF = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - Border.Thick, _
                                                  Me.Size.Height - Border.Thick), Padding)
                End If

                Using gPath As GraphicsPath = AdjustRect.GetRoundedRectPath(rctF, Corners)
                    Me.Region = New Region(gPath)
                End Using
            End If
        End If
    End Sub

    <DefaultValue(GetType(Drawing.Text.TextRenderingHint), "SystemDefault")> _
        Public Property RenderText() As System.Drawing.Text.TextRenderingHint
        Get
            Return RenderText_v
        End Get
        Set(ByVal Value As System.Drawing.Text.TextRenderingHint)
            If RenderText_v = Value Then Exit Property
            RenderText_v = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Content serialization makes the designer write the object's inner properties rather than the
    ''' object itself.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel. _
        DesignerSerializationVisibility.Content)> _
Public Property Opacity() As OpacityManager
        Get
            Return Opacity_v
        End Get
        Set(ByVal value As OpacityManager)
            Opacity_v = value
            Me.Refresh()
        End Set
    End Property

    Private Sub OpacityChanged()
        Me.Refresh()
    End Sub

    <Category("Soldalix"), _
   DesignerSerializationVisibilityAttribute(System.ComponentModel. _
       DesignerSerializationVisibility.Content)> _
Public Property Border() As BorderManager
        Get
            Return Border_v
        End Get
        Set(ByVal value As BorderManager)
            Border_v = value
            Me.Refresh()
        End Set
    End Property

    Private Sub onFillColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Refresh()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Forces the base border off so that only the border drawn by PaintBorder5 shows.
    ''' </summary>
    Private Sub BorderChanged()
        MyBase.BorderStyle = BorderStyle.None
        Me.Refresh()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Hidden from the property grid. The setter ignores every assignment, so border appearance is
    ''' controlled only through Border.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows Property BorderStyle() As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)

        End Set
    End Property

    <Category("Soldalix"), _
DesignerSerializationVisibilityAttribute(System.ComponentModel. _
    DesignerSerializationVisibility.Content)> _
    Public Property Blinking() As BlinkingOptions
        Get
            Return Blinking_v
        End Get
        Set(ByVal value As BlinkingOptions)
            Blinking_v = value
            Me.Refresh()
        End Set
    End Property

    Public ReadOnly Property BlinkColor() As Color
        Get
            Return _BlinkColor
        End Get
    End Property

    ''' <summary>
    ''' With ForeColorApply, the colour alternates between Blinking.ForeColor and BackColor.
    ''' Otherwise it alternates between ForeColor and BackColor. For example, starting from black
    ''' with red blink colour, the ticks give red, back colour, red, and so on.
    ''' </summary>
    Private Sub TimerBlinking_Tick(sender As System.Object, e As System.EventArgs)
        If Blinking.ForeColorApply Then 'TextBlink Red on Yellow
            _BlinkColor = IIf(_BlinkColor = Blinking.ForeColor, BackColor, Blinking.ForeColor)
        Else
            'Backblink Yellow on Red
            _BlinkColor = IIf(_BlinkColor = ForeColor, BackColor, ForeColor)

        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Copies the blink interval to the timer, which throws for values below 1, then starts or
    ''' stops it. Every options change also resets BackColor to transparent.
    ''' </summary>
    Private Sub BlinkOptionsChanged()
        TimerBlinking.Interval = Blinking.BlinkInterval

        With TimerBlinking
            If Blinking.BlinkingOn Then
                .Start()
            Else
                .Stop()
            End If
        End With

        BackColor = Color.Transparent
        Me.Invalidate()

    End Sub

    <Category("Soldalix"), _
    Description("True - Copy Text to BindingSource (useful to remove null after oBS.AddNew)"), _
    DefaultValue(True)> _
    Public Property CopyTextToBS() As Boolean
        Get
            Return CopyTextToBS_v
        End Get
        Set(value As Boolean)
            CopyTextToBS_v = value
        End Set
    End Property

    ''' <summary>
    ''' Sets Text and then pushes it into the bound BindingSource when CopyTextToBS allows it.
    ''' </summary>
    Public Sub ResetText(ByVal NewText As String)

        Text = NewText
        DoCopyTextToBS()
    End Sub

    ''' <summary>
    ''' Only the first data binding is considered, and only when its data source's type name
    ''' contains BindingSource. The current item is written late-bound through an Item indexer with
    ''' the bound field name, as a DataRowView allows. Any failure while reading or writing is
    ''' ignored.
    ''' </summary>
    Private Sub DoCopyTextToBS()
        If CopyTextToBS Then
            If DataBindings.Count > 0 Then
                If DataBindings.Item(0).DataSource.GetType.ToString.Contains("BindingSource") Then
                    Dim bs As BindingSource = CType(DataBindings.Item(0).DataSource, BindingSource)
                    If bs.Count > 0 Then 'DataBinding Wont work on an empty Data source
                        Dim fld As String = DataBindings.Item(0).BindingMemberInfo.BindingField.ToString.Trim
                        If fld <> "" Then
                            Try
                                Dim BSvalue As Object = bs.Current.Item(fld)
                                If BSvalue IsNot Text Then 'Avoid if same get Validated
                                    bs.Current.Item(fld) = Text 'Update the BindingSource
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    <DesignerSerializationVisibilityAttribute(System.ComponentModel. _
 DesignerSerializationVisibility.Content), Category("Soldalix"), Description("Get or Set the Corner Radii. Default 0.")> _
    Public Property Corners() As CornersProperty
        Get
            Return _Corners
        End Get
        Set(ByVal value As CornersProperty)
            _Corners = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Reset and ShouldSerialize follow the designer naming pattern. The property grid can
    ''' therefore reset Corners to radius 0 and skips writing it when it equals that default.
    ''' </summary>
    Private Function DefaultCorners() As CornersProperty
        Return New CornersProperty(0)
    End Function

    Public Sub ResetCorners()

        Corners = DefaultCorners()
    End Sub

    Private Function ShouldSerializeCorners() As Boolean
        Return Not _Corners.Equals(DefaultCorners)
    End Function

    <Category("Soldalix"), _
     DesignerSerializationVisibilityAttribute(System.ComponentModel. _
         DesignerSerializationVisibility.Content)> _
    Public Property FillColor() As FillColorManager
        Get
            Return FillColor_v
        End Get
        Set(ByVal value As FillColorManager)
            ' Unlike Corners, assigning a new fill object does not repaint.
            FillColor_v = value
        End Set
    End Property

    ''Divider Line Starts HERE...
    <Category("Soldalix"), _
        DesignerSerializationVisibilityAttribute(System.ComponentModel. _
            DesignerSerializationVisibility.Content)> _
    Public Property Divider() As DividerManager
        Get
            Return Divider_v
        End Get
        Set(ByVal value As DividerManager)
            Divider_v = value
        End Set
    End Property

    Private Sub DividerChanged()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws lines beside the text in Divider mode. With a 200 px label, 60 px text and gap 5: Left
    ''' draws 65..200, Right draws 0..135, and Center draws 0..65 plus 135..200.
    ''' GetHorizontalAlignment swaps Left and Right under RightToLeft.
    ''' </summary>
    Protected Sub PaintDividerLine(ByVal g As Graphics)
        If Appearance = eLabelTyp.Divider Then
            Dim TextSize As SizeF = g.MeasureString(Text, Me.Font)
            Dim xFrom As Integer = 0
            Dim xTo As Integer = Width

            Select Case GetHorizontalAlignment()
                Case HorizontalAlignment.Left
                    xFrom = CInt(TextSize.Width) + Divider.Gap
                Case HorizontalAlignment.Right
                    xTo = Width - CInt(TextSize.Width) - Divider.Gap
                Case HorizontalAlignment.Center
                    xTo = (Width - CInt(TextSize.Width)) / 2 - Divider.Gap
            End Select

            ' Top rows use half the text height, using integer division (15 gives 7). Middle rows
            ' use half the control height. Bottom rows use the height minus half the text minus 2.
            Dim y As Integer = TextSize.Height \ 2

            If TextAlign = ContentAlignment.MiddleLeft OrElse TextAlign = ContentAlignment.MiddleCenter OrElse TextAlign = ContentAlignment.MiddleRight Then
                y = Height / 2
            ElseIf TextAlign = ContentAlignment.BottomLeft OrElse TextAlign = ContentAlignment.BottomCenter OrElse TextAlign = ContentAlignment.BottomRight Then
                y = Height - CInt(TextSize.Height / 2) - 2
            End If
            Draw3DLine(g, xFrom, y, xTo, y)
            If TextAlign = ContentAlignment.TopCenter OrElse TextAlign = ContentAlignment.MiddleCenter OrElse TextAlign = ContentAlignment.BottomCenter Then
                xFrom = (Width + CInt(TextSize.Width)) / 2 + Divider.Gap
                xTo = Me.Width
                Draw3DLine(g, xFrom, y, xTo, y)
            End If
        End If
    End Sub

    Protected Sub Draw3DLine(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        If Not Divider.ColorApply Then
            g.DrawLine(SystemPens.ControlDark, x1, y1, x2, y2)
            g.DrawLine(SystemPens.ControlLightLight, x1, y1 + 1, x2, y2 + 1)
        Else
            Using p As New Pen(Divider.Color, Divider.Thick)
                p.DashStyle = Divider.LineStyle

                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Maps the TextAlign column to a horizontal alignment, flipping left and right when
    ''' RightToLeft is Yes. Centre columns stay Center.
    ''' </summary>
    Protected Function GetHorizontalAlignment() As HorizontalAlignment
        If TextAlign = ContentAlignment.TopLeft OrElse TextAlign = ContentAlignment.MiddleLeft OrElse TextAlign = ContentAlignment.BottomLeft Then

            If Me.RightToLeft = RightToLeft.Yes Then
                Return Windows.Forms.HorizontalAlignment.Right
            Else
                Return Windows.Forms.HorizontalAlignment.Left
            End If

        ElseIf TextAlign = ContentAlignment.TopRight OrElse TextAlign = ContentAlignment.MiddleRight OrElse TextAlign = ContentAlignment.BottomRight Then

            If Me.RightToLeft = RightToLeft.Yes Then
                Return Windows.Forms.HorizontalAlignment.Left
            Else
                Return Windows.Forms.HorizontalAlignment.Right
            End If
        Else
            Return Windows.Forms.HorizontalAlignment.Center
        End If
    End Function
    ''Division Line Ends Here..

    ''ProgessBar Starts HERE...
    <Category("Soldalix"), _
        DesignerSerializationVisibilityAttribute(System.ComponentModel. _
            DesignerSerializationVisibility.Content)> _
    Public Property ProgressBar() As ProgressBarManager
        Get
            Return ProgressBar_v
        End Get
        Set(ByVal value As ProgressBarManager)
            ProgressBar_v = value
        End Set
    End Property

    ''' <summary>
    ''' Restarts the auto-run timer only for the auto modes in ProgressBar appearance, using
    ''' AutoRunSpeed as the interval. It then caches the bar height and value and starts or stops
    ''' the glow timer to match GlowAnimate.
    ''' </summary>
    Private Sub ProgressBarChanged()
        With TimerAutoRun
            .Stop()
            .Enabled = False

            If (ProgressBar.RunMode = eProgressBarRunMode.AutoRunNormal Or _
            ProgressBar.RunMode = eProgressBarRunMode.AutoRunReverse) And Appearance = eLabelTyp.ProgressBar Then

                .Interval = ProgressBar.AutoRunSpeed
                .Enabled = True
                .Start()


            End If

        End With

        ' A height above the control or below 0 becomes the full control height and is written
        ' back to the options object.
        If ProgressBar.BarHeight > Size.Height OrElse ProgressBar.BarHeight < 0 Then
            mbarHeight = Size.Height
            ProgressBar.BarHeight = Size.Height
        Else
            mbarHeight = ProgressBar.BarHeight
        End If
        ' Clamps the value. For example, 130 gives 100 and -5 gives 0.
        mVal = IIf(ProgressBar.Value < 0, 0, IIf(ProgressBar.Value > 100, 100, ProgressBar.Value))

        If ProgressBar.GlowAnimate Then
            GlowAnimation.Start()
        Else
            GlowAnimation.Stop()
        End If

        Me.Invalidate()
    End Sub

    Private Sub PaintProgressBar(ByVal g As Graphics, ByVal rect As Rectangle)
        If Appearance = eLabelTyp.ProgressBar Then
            ' The zero test reads the raw value, not the clamped mVal.
            If ProgressBar.Value = 0 Then Exit Sub

            ' The width scales the rectangle passed in by OnPaint, which is the whole client area.
            ' For example, mVal 45 on a 200 px rectangle gives a 90 px bar.
            Dim percent = New Decimal(mVal / 100)
            Dim height As Integer = mbarHeight

            rect.Width = Decimal.Multiply(New Decimal(rect.Width), percent)

            If height = 0 Then
                height = rect.Height
            End If

            ' The bar is centred vertically. For example, a 30 px client with a 10 px bar gives Y
            ' = 10.
            rect.Y = CInt((rect.Height - height) / 2)
            rect.Height = height

            ' Solid uses BarColor on a square rectangle. The gradient types use a rounded path
            ' with Corners and take their colours from FillColor: GetFillBlend when the fill is
            ' Solid, otherwise MouseColor.DisabledBlend.
            Select Case ProgressBar.BarType

                Case eFillType.Solid
                    Using sb As SolidBrush = New SolidBrush(ProgressBar.BarColor)
                        g.FillRectangle(sb, rect)
                    End Using

                Case eFillType.GradientLinear
                    Using gp As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, Corners)
                        Using lgb As LinearGradientBrush = New LinearGradientBrush(rect, Color.White, _
                            Color.White, LinearGradientMode.Vertical)
                            Dim cb As ColorBlend = New ColorBlend
                            With cb
                                If FillColor.FillType = eFillType.Solid Then
                                    .Colors = FillColor.GetFillBlend
                                Else
                                    .Colors = FillColor.MouseColor.DisabledBlend
                                End If

                                .Positions = FillColor.FillColorBlend.iPoint
                            End With

                            lgb.InterpolationColors = cb

                            g.FillPath(lgb, gp)
                        End Using
                    End Using

                Case eFillType.GradientPath
                    Using gp As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, Corners)
                        Using pgb As PathGradientBrush = New PathGradientBrush(gp)
                            Dim cb As ColorBlend = New ColorBlend
                            With cb
                                If FillColor.FillType = eFillType.Solid Then
                                    .Colors = FillColor.GetFillBlend
                                Else
                                    .Colors = FillColor.MouseColor.DisabledBlend
                                End If

                                .Positions = FillColor.FillColorBlend.iPoint
                            End With
                            Dim FP As cFocalPoints = FillColor.FocalPoints

                            With pgb
                                .FocusScales = FP.FocusScales
                                .CenterPoint = New PointF(Width * FP.CenterPoint.X, Height * FP.CenterPoint.Y)
                                .InterpolationColors = cb
                            End With

                            g.FillPath(pgb, gp)
                        End Using
                    End Using
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Normal mode adds the stroke until the value reaches 100, then restarts at 0. With a stroke
    ''' of 30 this gives 0, 30, 60, 90, 120, 0. Values past 100 or below 0 are clamped into mVal by
    ''' ProgressBarChanged. Reverse mode mirrors this, counting down and restarting at 100.
    ''' </summary>
    Private Sub TimerAutoRun_Tick(sender As System.Object, e As System.EventArgs)
        With ProgressBar
            Select Case .RunMode
                Case eProgressBarRunMode.AutoRunNormal
                    If .Value < 100 Then
                        .Value += .AutoRunStroke
                    Else
                        .Value = 0
                    End If
                Case eProgressBarRunMode.AutoRunReverse
                    If .Value > 0 Then
                        .Value -= .AutoRunStroke
                    Else
                        .Value = 100
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' OnPaint calls this for every appearance. The 60 px band fades from transparent to GlowColor
    ''' between 50% and 60% of its width and back to transparent. It is clipped to a width scaled by
    ''' the progress value. For example, a value of 50 on 200 px clips it to 100 px starting at x =
    ''' 1.
    ''' </summary>
    Private Sub PaintGlow(ByVal g As Graphics)
        Dim glowRect As New Rectangle(_mGlowPosition, 0, 60, Me.Height)
        Dim lgb As New LinearGradientBrush(glowRect, Color.White, _
                  Color.White, LinearGradientMode.Horizontal)

        Dim cb As ColorBlend = New ColorBlend(4)
        cb.Colors = New Color() { _
            Color.Transparent, _
            ProgressBar.GlowColor, _
            ProgressBar.GlowColor, _
            Color.Transparent}
        cb.Positions = New Single() {0.0F, 0.5F, 0.6F, 1.0F}

        lgb.InterpolationColors = cb
        Dim rect As New Rectangle(1, 2, Me.Width - 3, Me.Height - 3)

        rect.Width = CInt(ProgressBar.Value * 1.0F / 100.0F * Me.Width)
        g.SetClip(rect)


        g.FillRectangle(lgb, glowRect)
        lgb.Dispose()

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Moves the band 4 px per tick. On a 200 px label, starting from -325, it passes the right
    ''' edge after 132 ticks, about 2 s at 15 ms, and then restarts at -300. Turning GlowAnimate off
    ''' stops the timer and parks the band at -320.
    ''' </summary>
    Private Sub GlowAnimation_Tick(sender As System.Object, e As System.EventArgs)
        If ProgressBar.GlowAnimate Then
            _mGlowPosition += 4
            If _mGlowPosition > Me.Width Then
                _mGlowPosition = -300
                Me.Invalidate()
            ElseIf Appearance = eLabelTyp.ProgressBar Then
                ' The band is meant for a progress bar, so only a progress bar repaints on every tick.
                Me.Invalidate()
            End If
        Else
            GlowAnimation.Stop()
            _mGlowPosition = -320
        End If
    End Sub

    <DesignerSerializationVisibilityAttribute(System.ComponentModel. _
     DesignerSerializationVisibility.Content), _
        Description("Choose options for StatusBar Text to be displayed.")> _
    Public Property StatusBarText() As StatusBarTextManager
        Get
            Return StatusBarText_v
        End Get
        Set(ByVal value As StatusBarTextManager)
            StatusBarText_v = value
        End Set
    End Property

    ''' <summary>
    ''' Set on mouse move and cleared on leave. PaintText darkens the text while it is True and
    ''' MouseAnimated is on.
    ''' </summary>
    Private bUnderMouse As Boolean = False

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        hover = True
    End Sub

    ''' <summary>
    ''' Clearing hover lets a stopped marquee resume. The status bar message is cleared, and the
    ''' label repaints only when mouse animation needs to remove the darkening.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        hover = False
        SystemData.HisabStatusBar.SetMsgText("", False)

        bUnderMouse = False
        If MouseAnimated_v Then
            Me.Invalidate()
        End If

    End Sub


    ''' <summary>
    ''' While ShowTipByMouse is on, the status bar shows the configured StatusBarText, or the
    ''' label's Text when IsEmpty reports the configured text empty. Mouse animation repaints here
    ''' only when that tip is off.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        If StatusBarText.ShowTipByMouse Then
            Dim Msg_v As String = ""
            Msg_v = Text.ToString()

            If Not IsEmpty(StatusBarText.StatusBarText) Then
                Msg_v = StatusBarText.StatusBarText
            End If

            SystemData.HisabStatusBar.SetMsgText(Msg_v, False)
        End If


        bUnderMouse = True
        If MouseAnimated_v Then

            If StatusBarText.ShowTipByMouse Then
            Else
                Me.Invalidate()
            End If

        End If
    End Sub
End Class
End Namespace
