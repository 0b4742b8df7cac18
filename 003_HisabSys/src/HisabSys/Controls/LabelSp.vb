' Extends the Windows Forms Label with display modes chosen by Appearance: plain text, a divider
' with lines drawn beside the text, and a marquee that scrolls the text on a timer. Two Windows
' Forms timers drive the control. tmrScroll advances a shared position field that OnPaint wraps
' and PaintText draws at. TimerBlinking swaps ForeColor between a saved color and a dimmed or
' configured one. Mouse events set flags that pause the marquee, shade custom-painted text and
' push StatusBarText to the application status bar, while ResetText and the binding helpers tie
' the text to a BindingSource row.
Imports System.ComponentModel
Namespace HisabSys.Controls
<ToolboxBitmap(GetType(Label))> <ToolboxItem(True)> <ToolboxItemFilter("System.Windows.Forms")>
<System.ComponentModel.Description("The Label control used by Soldalix Systems Pvt.")>
Public Class LabelSp
    Inherits System.Windows.Forms.Label

    Public Sub New()
        ' Handlers are bound to the Blinking, Divider and timer instances held at construction;
        ' the Blinking and Divider setters do not rebind them to a new object.
        AddHandler Blinking.BlinkOptionsChanged, AddressOf Me.BlinkOptionsChanged
        AddHandler TimerBlinking.Tick, AddressOf Me.Timer1_Tick
        AddHandler Divider.DividerChanged, AddressOf Me.DividerChanged
        AddHandler tmrScroll.Tick, AddressOf tmrScroll_Tick
    End Sub
    ''' <summary>
    ''' Each timer is unhooked and stopped only if it was running, then disposed. The fields are
    ''' cleared even when disposing is False, before the base Label runs its own disposal.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Dispose of the TimerBlinking and other components
            If TimerBlinking IsNot Nothing Then
                If TimerBlinking.Enabled Then
                    RemoveHandler TimerBlinking.Tick, AddressOf Me.Timer1_Tick
                    TimerBlinking.Enabled = False
                End If
                TimerBlinking.Dispose()
            End If

            If tmrScroll IsNot Nothing Then
                If tmrScroll.Enabled Then
                    RemoveHandler tmrScroll.Tick, AddressOf tmrScroll_Tick
                    tmrScroll.Enabled = False
                End If
                tmrScroll.Dispose()
            End If
            If Tooltip_v IsNot Nothing Then Tooltip_v.Dispose()

        End If
        Tooltip_v = Nothing
        TimerBlinking = Nothing
        tmrScroll = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The color is kept in this field rather than the base property. The setter skips equal values
    ''' and raises BackColorChanged itself.
    ''' </summary>
    Private BackColor_v As Color = Color.Transparent
    <DefaultValue(GetType(Color), "Transparent")>
    <System.ComponentModel.Description("Color.Transparent - Make the Label fully transparent in run time.")>
    Public Overrides Property BackColor As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            If BackColor_v = value Then Exit Property
            BackColor_v = value
            Me.OnBackColorChanged(New System.EventArgs)
        End Set
    End Property

    Private Appearance_v As eLabelTyp = eLabelTyp.Label
    <DefaultValue(GetType(eLabelTyp), "Label")>
    Public Property Appearance() As eLabelTyp
        Get
            Return Appearance_v
        End Get
        Set(ByVal value As eLabelTyp)
            ' ProgressBar is accepted but stored as Label, so OnPaint never sees it.
            If value = eLabelTyp.ProgressBar Then value = eLabelTyp.Label
            If Appearance_v = value Then Exit Property
            Appearance_v = value
            ' Entering Marquee starts tmrScroll and any other value stops it. position is not
            ' reset, so a resumed marquee continues from where it stopped.
            If Appearance_v = eLabelTyp.Marquee Then MarqueeScroll(True) _
            Else MarqueeScroll(False)
            Invalidate()
        End Set
    End Property

    Private CopyTextToBS_v As Boolean = True
    <Category("Soldalix"), Description("True - Copy Text to BindingSource (useful to remove null after oBS.AddNew)"), DefaultValue(True)>
    Public Property CopyTextToBS() As Boolean
        Get
            Return CopyTextToBS_v
        End Get
        Set(ByVal value As Boolean)
            CopyTextToBS_v = value
        End Set
    End Property
    ''' <summary>
    ''' Sets Text and then pushes the new value into the bound row, for callers that change Text in
    ''' code.
    ''' </summary>
    Public Sub ResetText(NewText As String)
        Me.Text = NewText
        DoCopyTextToBS()
    End Sub
    ''' <summary>
    ''' Only the first binding counts, and only when its source's type name contains BindingSource
    ''' and the source has rows. The bound field name indexes oBS.Current, and any exception from
    ''' that lookup or assignment is swallowed, so an unknown field fails silently.
    ''' </summary>
    Private Sub DoCopyTextToBS()
        If CopyTextToBS Then
            If Me.DataBindings.Count > 0 Then
                If Me.DataBindings(0).DataSource.GetType.ToString.Contains("BindingSource") Then
                    Dim oBS As BindingSource = Me.DataBindings(0).DataSource
                    If oBS.Count > 0 Then
                        Dim cTable As String = Me.DataBindings(0).BindingMemberInfo.BindingField.ToString.Trim
                        If cTable <> "" Then
                            Try
                                Dim oDv As Object = oBS.Current(cTable)
                                If oDv IsNot Me.Text Then oBS.Current(cTable) = Me.Text
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#Region "Paint"

    ''' <summary>
    ''' In Label mode the base paints unless TextPaintCustom is set. Divider paints the base text
    ''' and then adds lines. Marquee wraps position before drawing. Any other Appearance gets only
    ''' the design-time outline.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Appearance = eLabelTyp.Label Then
            If TextPaintCustom = True Then
                PaintText(e.Graphics)
            Else
                MyBase.OnPaint(e)
            End If
        ElseIf Appearance = eLabelTyp.Divider Then
            MyBase.OnPaint(e)
            PaintDividerLine(e.Graphics)
        ElseIf Appearance = eLabelTyp.Marquee Then
            If Appearance = eLabelTyp.Marquee Then
                ' Example for a label 200 wide and text measuring 80: scrolling right, once
                ' position passes 200 it restarts at -80, just off the left edge; scrolling left,
                ' once it drops below -80 it restarts at 200.
                If MarqueeScrollAmount >= 0 Then
                    If position > Me.Width Then
                        position = -CInt(e.Graphics.MeasureString(Me.Text, Me.Font).Width)
                    End If
                Else
                    If position < -CInt(e.Graphics.MeasureString(Me.Text, Me.Font).Width) Then
                        position = Me.Width
                    End If
                End If
            End If
            PaintText(e.Graphics)
        End If

        ' A borderless, fixed-size label gets a gray dashed outline inset by one pixel so its
        ' bounds stay visible in the designer; it is never drawn at run time.
        If MyBase.DesignMode Then
            If BorderStyle = System.Windows.Forms.BorderStyle.None And AutoSize = False Then
                Dim rc As Rectangle = New Rectangle(ClientRectangle.X, ClientRectangle.Y, ClientRectangle.Width, ClientRectangle.Height)
                rc.Inflate(-1, -1)
                Using dashPen As Pen = New Pen(Color.Gray)
                    dashPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    e.Graphics.DrawRectangle(dashPen, rc)
                End Using
            End If
        End If
    End Sub

#Region "Paint Text"
    Private TextPaintCustom_v As Boolean = False
    <DefaultValue(False), Description("True - Paint text using normal ForeColor when not Enabled.")>
    Public Property TextPaintCustom As Boolean
        Get
            Return TextPaintCustom_v
        End Get
        Set(ByVal value As Boolean)
            TextPaintCustom_v = value
        End Set
    End Property
    ''' <summary>
    ''' Uses ForeColor, except while MouseAnimated is on and the pointer is over the control. In
    ''' that case colors with brightness 0.5 or more go through DarkerColor and darker ones through
    ''' LighterColor, each with 50. With AutoSize the text is drawn from a point, at x = position
    ''' for a marquee. Otherwise the client rectangle is used, shifted to x = position for a
    ''' marquee, with the format StringAlign.SF returns for TextAlign.
    ''' </summary>
    Private Sub PaintText(ByVal g As Graphics)
        Dim paintColor As System.Drawing.Color = Me.ForeColor
        If MouseAnimated_v And bUnderMouse = True Then
            If paintColor.GetBrightness >= 0.5 Then
                paintColor = DarkerColor(paintColor, 50.0F)
            Else
                paintColor = LighterColor(paintColor, 50.0F)
            End If
        End If

        Using br As System.Drawing.SolidBrush = New SolidBrush(paintColor)
            If Me.AutoSize = True Then
                g.DrawString(Me.Text, Me.Font, br, If(Appearance = eLabelTyp.Marquee, position, 0), 0, New System.Drawing.StringFormat())
            Else
                Dim r As Rectangle = ClientRectangle

                If Appearance = eLabelTyp.Marquee Then
                    r.X = position
                End If

                g.DrawString(Me.Text, Me.Font, br, r, StringAlign.SF(Me.TextAlign))
            End If
        End Using
    End Sub
#End Region

#Region "Marquee"
    Private _MarqueeHoverStop As Boolean = True
    <Description("Controls marquee will be running or not if mouse hover is there."), DefaultValue(True)>
    Public Property MarqueeHoverStop() As Boolean
        Get
            Return _MarqueeHoverStop
        End Get
        Set(ByVal value As Boolean)
            If _MarqueeHoverStop = value Then Exit Property
            _MarqueeHoverStop = value
        End Set
    End Property

    'Speed of marquee
    <Description("Speed of marquee."), DefaultValue(100)>
    Public Property MarqueeInterval() As Integer
        Get
            ' Reads and writes the scroll timer's interval directly, in milliseconds per step.
            Return tmrScroll.Interval
        End Get
        Set(ByVal value As Integer)
            tmrScroll.Interval = value
            Me.Invalidate()
        End Set
    End Property

    ' Left to Right, or Right to left appearance.
    <Description("Left to Right marquee: +ve value, and -ve for reverse."), DefaultValue(1)>
    Public Property MarqueeScrollAmount() As Integer
        Get
            Return _scrollAmount
        End Get
        Set(ByVal value As Integer)
            _scrollAmount = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Pixels added to position on each tick. The sign sets the direction, and zero keeps the text
    ''' still while the timer keeps running.
    ''' </summary>
    Private _scrollAmount As Integer = 1

    ''' <summary>
    ''' Shared x offset in pixels: tmrScroll_Tick advances it, OnPaint wraps it and PaintText draws
    ''' at it.
    ''' </summary>
    Private position As Integer = 0
    Private tmrScroll As System.Windows.Forms.Timer = New Timer()
    Public Sub MarqueeScroll(ByVal state As Boolean)
        tmrScroll.Enabled = state
    End Sub
    ''' <summary>
    ''' While MarqueeHoverStop is on and the pointer is inside, the tick does nothing, which pauses
    ''' the marquee without stopping the timer.
    ''' </summary>
    Private Sub tmrScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If _MarqueeHoverStop = True AndAlso hover Then
            Return
        Else
            position += MarqueeScrollAmount
            Me.Invalidate()
        End If
    End Sub
#End Region

#Region "Blinking"
    ''' <summary>
    ''' Content serialization makes the designer write the option object's members rather than
    ''' replace the object. Setting it only refreshes the control; the timer follows
    ''' BlinkOptionsChanged.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Blinking() As BlinkingOptions
        Get
            Return Blinking_v
        End Get
        Set(ByVal value As BlinkingOptions)
            Blinking_v = value
            Me.Refresh()
        End Set
    End Property
    Private Blinking_v As New BlinkingOptions
    Private TimerBlinking As Timer = New Timer
    ''' <summary>
    ''' Color restored in the off phase. It is saved again when blinking starts from stopped and at
    ''' every tick that begins a dim phase.
    ''' </summary>
    Private _TextColor As Color = Me.ForeColor
    Private bBlnk As Boolean = False
    ''' <summary>
    ''' With bBlnk True, the tick saves ForeColor and shows the Dimmer result for 150, or
    ''' Blinking.ForeColor when ForeColorApply is set. On the next tick it restores the saved color.
    ''' Each ForeColor assignment makes the label repaint.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        If bBlnk = True Then
            _TextColor = Me.ForeColor
            Me.ForeColor = Dimmer(_TextColor, 150)

            If Blinking.ForeColorApply Then Me.ForeColor = Blinking.ForeColor
            bBlnk = False
        Else
            Me.ForeColor = _TextColor
            bBlnk = True
        End If
    End Sub
    Private Sub BlinkOptionsChanged()
        ' The interval is copied on every option change, even while blinking stays off.
        TimerBlinking.Interval = Blinking.BlinkInterval
        With TimerBlinking
            ' Starting saves the current ForeColor, and stopping restores the saved color only when
            ' the timer was running.
            If Blinking.BlinkingOn = True Then
                ' Setting bBlnk when starting from stopped makes the first tick save the normal
                ' color and then dim it.
                If Not .Enabled Then _TextColor = Me.ForeColor : bBlnk = True
                .Start()
            Else
                If .Enabled Then Me.ForeColor = _TextColor
                .Stop()
            End If
        End With
        Me.Invalidate()
    End Sub
#End Region

#Region "Divider"
    ''' <summary>
    ''' Same designer serialization as Blinking. Changes to the divider options reach the label only
    ''' through DividerChanged, which just invalidates.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Divider() As DividerManager
        Get
            Return Divider_v
        End Get
        Set(ByVal value As DividerManager)
            Divider_v = value
        End Set
    End Property
    Private Divider_v As New DividerManager
    Private Sub DividerChanged()
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' The measured text width sets where the lines stop. Example: width 300, text 100 wide, Gap 5.
    ''' Left draws from 105 to 300 and Right from 0 to 195. Center draws from 0 to 95 and, for the
    ''' centered TextAlign values, adds a second line from 205 to 300.
    ''' </summary>
    Protected Sub PaintDividerLine(ByVal g As Graphics)
        If Appearance = eLabelTyp.Divider Then
            Dim sz As SizeF = g.MeasureString(Me.Text, Me.Font)
            Dim x1 As Integer = 0
            Dim x2 As Integer = Me.Width
            Dim halign As HorizontalAlignment = GetHorizontalAlignment()
            Select Case halign
                Case HorizontalAlignment.Left : x1 = CInt(sz.Width) + Divider.Gap
                Case HorizontalAlignment.Right : x2 = Me.Width - CInt(sz.Width) - Divider.Gap
                Case HorizontalAlignment.Center : x2 = CInt((Me.Width - CInt(sz.Width)) / 2 - Divider.Gap)
            End Select

            ' Top alignments use half the text height, middle ones half the control height, and
            ' bottom ones the control height less half the text height less 2. For a label 40 high
            ' with text 14 high that gives 7, 20 and 31.
            Dim y As Integer = CInt(sz.Height) \ 2
            Select Case TextAlign
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight : y = CInt(Me.Height / 2)
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : y = Me.Height - CInt(sz.Height / 2) - 2
            End Select

            Draw3DLine(g, x1, y, x2, y)

            ' If the text is centered we need to draw the second line.
            Select Case TextAlign
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    x1 = CInt((Me.Width + CInt(sz.Width)) / 2 + Divider.Gap)
                    x2 = Me.Width
                    Draw3DLine(g, x1, y, x2, y)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Without ColorApply it draws an etched pair: a dark system line with a light one a pixel
    ''' below. With ColorApply it draws a single line in the divider's color, thickness and dash
    ''' style.
    ''' </summary>
    Protected Sub Draw3DLine(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        If Divider.ColorApply = False Then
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
    ''' Maps the nine ContentAlignment values to three, swapping left and right when RightToLeft is
    ''' Yes. Every center-column value falls through to Center.
    ''' </summary>
    Protected Function GetHorizontalAlignment() As HorizontalAlignment
        If TextAlign = ContentAlignment.TopLeft OrElse TextAlign = ContentAlignment.MiddleLeft OrElse TextAlign = ContentAlignment.BottomLeft Then
            If RightToLeft = System.Windows.Forms.RightToLeft.Yes Then Return HorizontalAlignment.Right
            Return HorizontalAlignment.Left
        ElseIf TextAlign = ContentAlignment.TopRight OrElse TextAlign = ContentAlignment.MiddleRight OrElse TextAlign = ContentAlignment.BottomRight Then
            If RightToLeft = System.Windows.Forms.RightToLeft.Yes Then Return HorizontalAlignment.Left
            Return HorizontalAlignment.Right
        End If
        Return HorizontalAlignment.Center
    End Function
#End Region

#End Region

#Region "MouseEvents"

    Private MouseAnimated_v As Boolean = False
    <DefaultValue(False)>
    Public Property MouseAnimated() As Boolean
        Get
            Return MouseAnimated_v
        End Get
        Set(ByVal value As Boolean)
            If MouseAnimated_v = value Then Exit Property
            MouseAnimated_v = value
            ' Turning it on forces plain Label appearance and custom text painting, since only
            ' PaintText applies hover shading. The fields are set directly, so the Appearance
            ' setter's timer handling and Invalidate do not run. Turning it off leaves both values
            ' as they are.
            If MouseAnimated_v Then
                If Appearance_v <> eLabelTyp.Label Then Appearance_v = eLabelTyp.Label
                If TextPaintCustom_v = False Then TextPaintCustom_v = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set on enter and cleared on leave; it only pauses the marquee, while bUnderMouse drives the
    ''' hover shading.
    ''' </summary>
    Private hover As Boolean = False
    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        hover = True
    End Sub
    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        hover = False
        ' Leaving always clears the status bar message, even when this label never set one.
        SystemData.HisabStatusBar.SetMsgText("", False)
        bUnderMouse = False
        If MouseAnimated_v = True Then Invalidate()
    End Sub

    Private bUnderMouse As Boolean = False
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Each mouse move sends StatusBarText again, whenever it is not empty.
        If Not IsEmpty(StatusBarText) Then
            Dim cTxt As String = ""
            cTxt = StatusBarText
            SystemData.HisabStatusBar.SetMsgText(cTxt, False)
        End If
        bUnderMouse = True
        ' Repaints only when MouseAnimated is on, since only then does PaintText read bUnderMouse.
        If MouseAnimated_v = True Then Invalidate()
    End Sub

#End Region

#Region "StatusBarText"
    Private StatusBarText_v As String = ""
    <Description("Choose options for StatusBar Text to be displayed."), DefaultValue("")>
    Public Property StatusBarText As String
        Get
            Return StatusBarText_v
        End Get
        Set(value As String)
            StatusBarText_v = value
        End Set
    End Property
#End Region

#Region "Tooltip"
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Tooltip() As TipManager
        Get
            Return Tooltip_v
        End Get
        Set(ByVal value As TipManager)
            Tooltip_v = value
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Created with a reference to this label. TooltipText and TooltipOn read and write through
    ''' whatever TipManager Tooltip currently holds.
    ''' </summary>
    Private Tooltip_v As New TipManager(Me)
    <DefaultValue("")>
    Public Property TooltipText() As String
        Get
            Return Tooltip.Text
        End Get
        Set(ByVal value As String)
            Tooltip.Text = value
        End Set
    End Property
    <DefaultValue(False)>
    Public Property TooltipOn() As Boolean
        Get
            Return Tooltip.ModeOn
        End Get
        Set(ByVal value As Boolean)
            Tooltip.ModeOn = value
        End Set
    End Property

    Private Sub TooltipChanged()
        Me.Refresh()
    End Sub
#End Region

#Region "BINDING"
    ''' <summary>
    ''' Both overloads pass this control, the source, the field and bClear to
    ''' oLIB.DataManage.SetBIND; the shorter overload passes Nothing for the bound property name.
    ''' </summary>
    <System.ComponentModel.Description("DataBinding")>
    Sub SetBind(ByRef oBS As BindingSource, fld As String, cBndProp As String, Optional bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub
    <System.ComponentModel.Description("DataBinding")>
    Sub SetBind(ByRef oBS As BindingSource, fld As String, Optional bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, Nothing, bClear)
    End Sub
#End Region

End Class
End Namespace
