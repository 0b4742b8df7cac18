Namespace HisabSys
''' <summary>
''' DefaultProperty makes HisabForm the property the designer selects first, because nearly all
''' window behaviour is driven from that settings object rather than from the shadowed Form
''' properties.
''' </summary>
<System.ComponentModel.DefaultProperty("HisabForm")> Public Class oFormBase
    Inherits Form

    ''' <summary>
    ''' Fallback captions for the pseudo buttons, used whenever the matching HisabForm image is
    ''' Nothing; MaxBox_Click swaps C_MAX for C_RST while the form is maximized and back again when
    ''' it is restored.
    ''' </summary>
    Const C_MIN As String = "_"
    Const C_MAX As String = ChrW(15)
    Const C_RST As String = "="
    Const C_CLS As String = "X"
    ''' <summary>
    ''' Copies of the HisabForm caption images, refreshed in HisabFormChanged; MaxBox_Click reads
    ''' IMG_MAX and IMG_RST to switch the maximize button between its two looks without going back
    ''' to HisabForm.
    ''' </summary>
    Dim IMG_MIN As Image = Nothing
    Dim IMG_MAX As Image = Nothing
    Dim IMG_RST As Image = Nothing
    Dim IMG_CLS As Image = Nothing

    ''' <summary>
    ''' WithEvents lets the Handles clauses below wire each button's Click; MinMaxClose and
    ''' BorderlessFormSettings decide whether they are visible, which happens only for forms whose
    ''' border style is None.
    ''' </summary>
    Private WithEvents MinBox As New xPBtn
    Private WithEvents MaxBox As New xPBtn
    Private WithEvents CloseBox As New xPBtn
    ''' <summary>
    ''' Assigned in the constructor right after Opacity is set to 0, so the form starts fully
    ''' transparent when the fade-in helper is created.
    ''' </summary>
    Dim fader As ZENVAREX.FadeInManager

    ''' <summary>
    ''' Raised at the end of OnDE, which OnLoad calls only at run time, after the start position has
    ''' been applied.
    ''' </summary>
    Event DE()

    ''' <summary>
    ''' A real Button placed at x = -100, outside the client area, so it is never seen but can still
    ''' serve as the form's CancelButton; pressing Escape then clicks it and runs CloseBox_Click.
    ''' </summary>
    Dim oBtnCls As New Button

    ''' <summary>
    ''' The order matters: styles first, then InitializeComponent so designer values exist, then the
    ''' pseudo buttons, then the event handlers, and only after that the default caption images, so
    ''' any HisabFormChanged those assignments raise already finds its handler attached.
    ''' </summary>
    Sub New()
        ' Double buffering with UserPaint and AllPaintingInWmPaint lets OnPaint draw the whole
        ' surface in one pass without flicker, and ResizeRedraw repaints the gradients and borders
        ' at every size change.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.ResizeRedraw Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.DoubleBuffer Or _
                    ControlStyles.SupportsTransparentBackColor, True)
        InitializeComponent()

        ' Same icon rule as HisabFormChanged: if IconBlankSupport is off and HisabForm has no
        ' icon, the form falls back to SystemData.Master.Icon instead of showing none.
        MyBase.Icon = Me.HisabForm.Icon()
        If (Me.HisabForm.IconBlankSupport) = False AndAlso Me.HisabForm.Icon() Is Nothing Then MyBase.Icon() = SystemData.Master.Icon

        ' These red, yellow and dark-orange colours are the enabled look; ResetCloseBoxColo
        ' restores them or switches to grey when CloseButtonDisabled is set.
        With Me.CloseBox
            .Tag = "ZENVAREX"
            .Name = "CloseBox"
            .Cursor = Cursors.Hand
            .BackColor = Color.Red
            .BorderColorOuter = Color.Yellow
            .BorderColorInner = Color.DarkOrange
            .Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
            .Size = New System.Drawing.Size(31, 24)
            .Text = C_CLS
            .GlowColor = Color.Yellow
            .Radius.BorderInner = 1
            .Radius.BorderOuter = 1
            .SideImageAlign = ContentAlignment.MiddleCenter
        End With
        Me.Controls.Add(Me.CloseBox)

        ' MaxBox uses the same 31 x 24 size as the other two buttons; ResetMMC's placement
        ' arithmetic relies on the button widths to line them up from the right edge.
        With Me.MaxBox
            .Tag = "ZENVAREX"
            .Name = "MaxBox"
            .Cursor = Cursors.Hand
            .BackColor = Color.RoyalBlue
            .BorderColorOuter = Color.LightBlue
            .BorderColorInner = Color.LightSteelBlue
            .Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
            .Size = New System.Drawing.Size(31, 24)
            .Text = C_MAX
            .GlowColor = Color.Yellow
            .Radius.BorderInner = 1
            .Radius.BorderOuter = 1
            .SideImageAlign = ContentAlignment.MiddleCenter
        End With
        Me.Controls.Add(Me.MaxBox)

        ' MinBox is the only pseudo button given explicit white ShineColor and ForeColor here.
        With Me.MinBox
            .Tag = "ZENVAREX"
            .Name = "MinBox"
            .Cursor = Cursors.Hand
            ' Anchored top-left like the other buttons; ResetMMC places it after every resize.
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left
            .ShineColor = Color.White
            .ForeColor = Color.White
            .BackColor = Color.RoyalBlue
            .BorderColorOuter = Color.LightBlue
            .BorderColorInner = Color.LightSteelBlue
            .Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
            .Size = New System.Drawing.Size(31, 24)
            .Text = C_MIN
            .GlowColor = Color.Yellow
            .Radius.BorderInner = 1
            .Radius.BorderOuter = 1
            .SideImageAlign = ContentAlignment.MiddleCenter
        End With
        Me.Controls.Add(Me.MinBox)

        ' The Tag value matches the other pseudo buttons.
        With Me.oBtnCls
            .Tag = "ZENVAREX"
            .Location = New Point(-100, 0)
        End With
        Me.Controls.Add(Me.oBtnCls)
        ' The Click handler is attached only when EscCloseSupport is already true as the
        ' constructor runs; OnEscCloseSupportChanged later sets CancelButton or KeyPreview but
        ' does not attach this handler.
        If Me.HisabForm.EscCloseSupport() Then AddHandler oBtnCls.Click, AddressOf CloseBox_Click

        ' FillColor and ThemeCustom changes only need a repaint, so both feed BackgroundChanged,
        ' which just invalidates.
        AddHandler Me.FillColor.FillColorChanged, AddressOf Me.BackgroundChanged

        AddHandler Me.HisabForm.HisabFormChanged, AddressOf Me.HisabFormChanged
        ' Border changes go to BorderChanged, which refreshes immediately because PaintBorder also
        ' resets the window Region.
        AddHandler Me.Border.BorderChanged, AddressOf Me.BorderChanged

        AddHandler Me.HisabForm.ControlBoxShowChanged, AddressOf Me.ControlBoxShowChanged

        AddHandler Me.HisabForm.EscCloseSupportChanged, AddressOf Me.OnEscCloseSupportChanged
        AddHandler Me.ThemeCustom.FillColorChanged, AddressOf Me.BackgroundChanged

        ' Sets the initial visibility of the pseudo buttons from the base border style and base
        ' min/max flags before HisabForm has pushed its own values.
        Me.MinMaxClose()
        With Me.HisabForm
            .ImageCloseBox = My.Resources.Resources.Captions_Close
            .ImageMaxBox = My.Resources.Resources.Captions_Max
            .ImageMinBox = My.Resources.Resources.Captions_Min
            .ImageRestoreBox = My.Resources.Resources.Captions_restore
        End With

        '============================
        Me.Opacity = 0
        Me.fader = New ZENVAREX.FadeInManager(Me, 3)
        ' Skipped in the designer. With ShowWaitInForm the wait window starts here and OnShown
        ' stops it once the form is on screen; otherwise the reset flag is set instead.
        If oLIB.isInDesignMode = False Then
            If oLIB.Systems.ShowWaitInForm = True Then
                ZENVAREX.WaitWind.Start()
            Else
                oLIB.Systems.ShowWaitInFormReset = True
            End If
        End If
    End Sub

    Private Sub ControlBoxShowChanged()
        ' The base ControlBox mirrors HisabForm.CloseBox, then the system-menu close item is
        ' updated and, for borderless forms, the pseudo buttons are shown or hidden to match.
        MyBase.ControlBox = Me.HisabForm.CloseBox
        Me.DoCloseButtonDisabled()
        Me.BorderlessFormSettings()
    End Sub

    <System.ComponentModel.Browsable(False)> _
Public Shadows Property ControlBox() As Boolean
        Get
            ' The setter ignores its value, so the base ControlBox can only change through
            ' ControlBoxShowChanged; Browsable(False) keeps it out of the property grid.
            Return MyBase.ControlBox
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property


    'Shown---------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        ' Base OnShown runs first so Shown handlers see the form. Then any open form named "WWT2"
        ' is hidden and the wait window is stopped, which pairs with the WaitWind.Start calls in
        ' the constructor and OnDE.
        MyBase.OnShown(e)
        If Application.OpenForms().Item("WWT2") IsNot Nothing Then
            Application.OpenForms().Item("WWT2").Hide()
        End If
        ZENVAREX.WaitWind.Stop(Me)
    End Sub


    'DE [After load Completed]-------------------------------------------------------------------------------------------
    Protected Overridable Sub OnDE()
        ' With ShowWait set, the wait window starts and its progress jumps straight to 100 with
        ' empty text; DE is raised whether or not that happens, and derived forms overriding OnDE
        ' should call this base to keep the event.
        If Me.DesignMode = False Then
            If Me.HisabForm.ShowWait Then 'Style[2]
                ZENVAREX.WaitWind.Start()
                ZENVAREX.WaitWind.UpdateProgress(100, "")
            End If
        End If
        RaiseEvent DE()
    End Sub

    ''' <summary>
    ''' Raised by OnSkinChanged after a Theme change has invalidated the form.
    ''' </summary>
    Public Event AfterSkinChanged()


    ''' <summary>
    ''' Set at the start of OnLoad; before that it holds DateTime's default value, so the LoadTime
    ''' methods give meaningful results only after the form has loaded.
    ''' </summary>
    Private startTime As DateTime
    'Load---------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Captured before MyBase.OnLoad so the time spent in Load event handlers is counted by the
        ' LoadTime methods.
        startTime = DateTime.Now
        MyBase.OnLoad(e)
        If Me.DesignMode = False Then
            ' For Manual, only the base StartPosition is forced to Manual and the location comes
            ' from StartPositionPoint in HisabFormChanged; every other position is applied by
            ' SetFormPosition.
            If Me.HisabForm.StartPosition() = eFormPosition.Manual Then
                If Me.StartPosition() <> FormStartPosition.Manual Then MyBase.StartPosition() = FormStartPosition.Manual
            Else
                oLIB.Systems.SetFormPosition(Me, Me.HisabForm.StartPosition)
            End If
            Me.OnDE()
        End If
        ' Activate runs in the designer too, outside the DesignMode check.
        Me.Activate()
    End Sub

    Private Sub OnEscCloseSupportChanged()
        ' Nothing is changed when support is off or the close button is disabled. With a system
        ' close box, Escape goes through CancelButton to the hidden oBtnCls; without one,
        ' KeyPreview is turned on so OnKeyDown sees Escape even when a child control has focus.
        If Not Me.HisabForm.EscCloseSupport() Then GoTo tail
        If Me.HisabForm.CloseBox() Then
            If Me.HisabForm.CloseButtonDisabled() Then GoTo tail
            Me.CancelButton = oBtnCls
        Else
            If Me.HisabForm.CloseButtonDisabled() Then GoTo tail
            If Me.KeyPreview() = False Then Me.KeyPreview() = True
        End If
tail:
    End Sub

    'Skin---------------------------------------------------------------------------------------------------------------
    Dim Theme_v As eTheme = eTheme.System
    ''' <summary>
    ''' The setter returns early on an unchanged value, so OnSkinChanged and AfterSkinChanged fire
    ''' only on a real change.
    ''' </summary>
    <System.ComponentModel.Description("Inbuilt Theme to be used to form's skin.")> _
    <System.ComponentModel.DefaultValue(GetType(eTheme), "System")> _
    Public Property Theme() As eTheme
        Get
            Return Theme_v
        End Get
        Set(ByVal value As eTheme)
            If Theme_v = value Then Exit Property
            Theme_v = value
            Me.OnSkinChanged()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on every read. ThemeApply None takes the colours from FillColor, Theme Custom takes
    ''' them from ThemeCustom, and any other Theme goes to the built-in GetTheme; for example
    ''' ThemeApply Theme with Theme Custom yields the ThemeCustom colours. PaintFillColor reads this
    ''' only when ThemeApply is Theme.
    ''' </summary>
    Dim ThemeUsed_v As ThemeBase
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
       <System.ComponentModel.Description("The theme definition currently selected.")> _
    Public ReadOnly Property ThemeUsed() As ThemeBase
        Get
            If Me.ThemeApply = eThemeApply.None Then
                ThemeUsed_v = SystemData.Skins.Themes.GetMakeSimple(Me.FillColor.FillColorA, Me.FillColor.FillColorB, Me.FillColor.FillColorC, Me.FillColor.FillType)
            Else
                If Me.Theme = eTheme.Custom Then
                    ThemeUsed_v = SystemData.Skins.Themes.GetMakeSimple(Me.ThemeCustom.FillColorA, Me.ThemeCustom.FillColorB, Me.ThemeCustom.FillColorC, Me.ThemeCustom.FillType)
                Else
                    ThemeUsed_v = SystemData.Skins.Themes.GetTheme(Theme)
                End If
            End If
            Return ThemeUsed_v
        End Get
    End Property

    ''' <summary>
    ''' Theme makes PaintFillColor delegate to ThemeUsed.FormBack; None makes it paint from
    ''' FillColor directly. The setter only invalidates and does not raise AfterSkinChanged.
    ''' </summary>
    Dim ThemeApply_v As eThemeApply = eThemeApply.Theme
    <System.ComponentModel.Description("Determines how apply the selected Theme.")> _
    <System.ComponentModel.DefaultValue(GetType(eThemeApply), "Theme")> _
    Public Property ThemeApply() As eThemeApply
        Get
            Return ThemeApply_v
        End Get
        Set(ByVal value As eThemeApply)
            If ThemeApply_v = value Then Exit Property
            ThemeApply_v = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The constructor attaches BackgroundChanged to the FillColorChanged event of the instance
    ''' held here at that moment; an instance assigned later through the setter is not subscribed.
    ''' </summary>
    Dim ThemeCustom_v As New FillColorManager

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    <System.ComponentModel.Description("The specification of colors to be used when Theme = Custom.")> _
    Public Property ThemeCustom() As FillColorManager
        Get
            Return Me.ThemeCustom_v
        End Get
        Set(ByVal value As FillColorManager)
            Me.ThemeCustom_v = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Derived overrides should call this base so the repaint and AfterSkinChanged still happen.
    ''' </summary>
    Protected Overridable Sub OnSkinChanged()
        Me.Invalidate()
        RaiseEvent AfterSkinChanged()
    End Sub

    'What next [How to handle form-level changes (graded semi-smallest change to biggest change)]-----------------------
    Private Sub HisabFormChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The base FormBorderStyle and, below, the base MinimizeBox and MaximizeBox must be set
        ' before MinMaxClose runs, because MinMaxClose reads the base values through the shadowed
        ' properties, not HisabForm.
        MyBase.FormBorderStyle() = Me.HisabForm.FormBorderStyle()
        MyBase.Icon = Me.HisabForm.Icon()
        If (Me.HisabForm.IconBlankSupport) = False AndAlso Me.HisabForm.Icon() Is Nothing Then MyBase.Icon = SystemData.Master.Icon

        ' The value 0 maps to CenterScreen and every other eFormPosition value maps to Manual, so
        ' any placement other than centring comes from OnLoad's SetFormPosition or from
        ' StartPositionPoint at the end of this method.
        Select Case Me.HisabForm.StartPosition()
            Case 0
                MyBase.StartPosition() = FormStartPosition.CenterScreen
            Case Else
                MyBase.StartPosition() = FormStartPosition.Manual
        End Select
        MyBase.ShowInTaskbar() = Me.HisabForm.ShowInTaskbar()
        MyBase.MinimizeBox() = Me.HisabForm.MinimizeBox()
        MyBase.MaximizeBox() = Me.HisabForm.MaximizeBox()
        Me.IMG_MIN = Me.HisabForm.ImageMinBox()
        Me.IMG_MAX = Me.HisabForm.ImageMaxBox()
        Me.IMG_RST = Me.HisabForm.ImageRestoreBox()
        Me.IMG_CLS = Me.HisabForm.ImageCloseBox()

        ' A non-Nothing image clears the caption text and shows the image; a Nothing image puts
        ' the fallback character back as text.
        If Me.IMG_MIN IsNot Nothing Then
            Me.MinBox.Text = ""
            Me.MinBox.SideImage = Me.IMG_MIN
        Else
            Me.MinBox.Text = C_MIN
        End If
        If Me.IMG_MAX IsNot Nothing Then
            Me.MaxBox.Text = ""
            Me.MaxBox.SideImage = Me.IMG_MAX
        Else
            Me.MaxBox.Text = C_MAX
        End If
        If Me.IMG_CLS IsNot Nothing Then
            Me.CloseBox.Text = ""
            Me.CloseBox.SideImage = Me.IMG_CLS
        Else
            Me.CloseBox.Text = C_CLS
        End If
        ' Transparency is settled first, then button visibility, then button placement, then
        ' borderless visibility and colours, and finally one Refresh repaints the result.
        Me.MkTransparent()
        Me.MinMaxClose()
        Me.ResetMMC()
        Me.BorderlessFormSettings()
        Me.Refresh()
        ' In the designer the form is pinned at (15, 15) and StartPositionPoint is not applied.
        If Me.DesignMode() Then
            MyBase.Location = New Point(15, 15)
            GoTo tail
        End If

        ' Because every non-zero start position became Manual above, StartPositionPoint is applied
        ' for all of them here.
        If Me.StartPosition() = FormStartPosition.Manual Then MyBase.Location() = Me.HisabForm.StartPositionPoint()
tail:
    End Sub

    Private Sub ResetCloseBoxColo()
        ' Grey tones mark a disabled close button; the enabled branch repeats the constructor's
        ' colours, so toggling CloseButtonDisabled back returns the original look.
        With Me.CloseBox
            If Me.HisabForm.CloseButtonDisabled() Then
                .BackColor() = Color.Gray
                .BorderColorOuter() = Color.LightGray
                .BorderColorInner() = Color.Transparent
            Else
                .BackColor() = Color.Red
                .BorderColorOuter() = Color.Yellow
                .BorderColorInner() = Color.DarkOrange
            End If

        End With
    End Sub

    Private Sub BorderlessFormSettings()
        ' Acts only when HisabForm's border style is None, since the pseudo buttons exist only for
        ' borderless forms; the close button stays visible but disabled when CloseButtonDisabled
        ' is set.
        If Me.HisabForm.FormBorderStyle() = Windows.Forms.FormBorderStyle.None Then
            Me.CloseBox.Visible() = Me.HisabForm.CloseBox()
            Me.CloseBox.Enabled() = Not (Me.HisabForm.CloseButtonDisabled())
            Me.MinBox.Visible() = Me.HisabForm.MinimizeBox()
            Me.MaxBox.Visible() = Me.HisabForm.MaximizeBox()
            Me.ResetCloseBoxColo()
        End If
    End Sub

    Private Sub BackgroundChanged()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Color.Empty means that no background colour is saved. MkTransparent saves the real BackColor
    ''' only once, so repeated calls while transparent never overwrite it with the transparency key;
    ''' e.g. a Control-coloured form with a Magenta key saves Control, paints Magenta, and gets
    ''' Control back when Transparent is turned off.
    ''' </summary>
    Dim old_backcolor As Color = Color.Empty
    Private Sub MkTransparent()
        If Me.HisabForm.Transparent() Then '=============================================(stage-1)
            ' Opacity is forced to 1 so the transparency key works on a fully drawn form.
            Me.Opacity = 1
            Me.TransparencyKey = Me.HisabForm.TransparencyKey()
            If old_backcolor = Color.Empty Then old_backcolor = MyBase.BackColor()
            ' Setting BackColor to the key makes every background pixel of that colour
            ' see-through.
            Me.BackColor() = Me.HisabForm.TransparencyKey()
        Else
            Me.TransparencyKey() = Color.Empty
            If old_backcolor <> Color.Empty Then
                Me.BackColor() = old_backcolor
                old_backcolor = Color.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' As with ThemeCustom, only the instance held during construction is subscribed to
    ''' BackgroundChanged.
    ''' </summary>
    Dim FillColor_v As New FillColorManager
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property FillColor() As FillColorManager
        Get
            Return Me.FillColor_v
        End Get
        Set(ByVal value As FillColorManager)
            Me.FillColor_v = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub PaintFillColor(ByVal g As System.Drawing.Graphics)
        ' A BackgroundImage takes over the whole background, so nothing is filled and the path is
        ' never created.
        If Me.BackgroundImage IsNot Nothing Then GoTo l1
        ' The fill path covers the whole form, not only the client area.
        Dim r As New RectangleF(0, 0, CSng(Me.Width), CSng(Me.Height))
        Dim go As New System.Drawing.Drawing2D.GraphicsPath()
        go.AddRectangle(r)
        Select Case Me.ThemeApply()
            Case eThemeApply.Theme
                Me.ThemeUsed.FormBack.OnPaint(g, Me.Size(), Me.ClientRectangle(), go, Me.BackColor(), Me.Enabled)
                GoTo tail
            Case eThemeApply.None
                Dim FillColor As Color
                ' An empty FillColor falls back to the form's BackColor.
                If Me.FillColor.FillColor() = Color.Empty Then
                    FillColor = Me.BackColor()
                Else
                    FillColor = Me.FillColor.FillColor()
                End If
                ' The fill settings get the path bounds before any brush is built, since the
                ' gradient blends are tied to that rectangle.
                Me.FillColor.SetFillRectangle(go.GetBounds())

                Select Case Me.FillColor.FillType()
                    Case eFillType.Solid 'Solid
                        If Me.Enabled() Then
                            Using backgroundColor As Brush = New SolidBrush(FillColor)
                                g.FillPath(backgroundColor, go)
                            End Using
                        Else
                            ' A disabled form is painted with a grey version of the fill colour
                            ' from TheColo.GrayTheColor.
                            Using backgroundColor As Brush = New SolidBrush(TheColo.GrayTheColor(FillColor))
                                g.FillPath(backgroundColor, go)
                            End Using
                        End If
                    Case eFillType.GradientPath
                        Using pthGrBrush As New System.Drawing.Drawing2D.PathGradientBrush(go)
                            Dim colors As New Drawing2D.ColorBlend()
                            ' ColorBlend needs Colors and Positions of equal length, with
                            ' positions starting at 0 and ending at 1; GDI+ rejects any other
                            ' blend when it is assigned to InterpolationColors.
                            colors.Colors() = Me.FillColor.GetFillBlend()
                            colors.Positions() = Me.FillColor.FillColorBlend.iPoint()
                            Dim tmpFocalPoints As cFocalPoints = Me.FillColor.FocalPoints()
                            pthGrBrush.FocusScales() = tmpFocalPoints.FocusScales()
                            ' The focal centre is stored as fractions of the form size; with a 400
                            ' x 300 form and a CenterPoint of (0.5, 0.25) the brush centre is
                            ' (200, 75).
                            pthGrBrush.CenterPoint() = New PointF(CSng(Me.Width * tmpFocalPoints.CenterPoint().X), CSng(Me.Height * tmpFocalPoints.CenterPoint().Y))
                            pthGrBrush.InterpolationColors() = colors
                            g.FillPath(pthGrBrush, go)
                        End Using

                    Case eFillType.GradientLinear
                        Select Case Me.FillColor.LinearBrushType()
                            Case eLinearBrushType.GradientLinear
                                ' The two White end colours are placeholders; InterpolationColors
                                ' below replaces them with the real blend. FillTypeLinear gives
                                ' the gradient mode, while the GradientRotation case uses the
                                ' LinearRotation angle.
                                Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(r, Color.White, Color.White, Me.FillColor.FillTypeLinear)
                                    Dim ColorBlend As New Drawing2D.ColorBlend()
                                    ColorBlend.Colors() = Me.FillColor.GetFillBlend()
                                    ColorBlend.Positions() = Me.FillColor.FillColorBlend.iPoint()
                                    gr.InterpolationColors() = ColorBlend
                                    g.FillPath(gr, go)
                                End Using
                            Case eLinearBrushType.GradientRotation
                                Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(r, Color.White, Color.White, Me.FillColor.LinearRotation)
                                    Dim ColorBlend As New Drawing2D.ColorBlend()
                                    ColorBlend.Colors() = Me.FillColor.GetFillBlend()
                                    ColorBlend.Positions() = Me.FillColor.FillColorBlend.iPoint()
                                    gr.InterpolationColors() = ColorBlend
                                    g.FillPath(gr, go)
                                End Using
                        End Select
                        GoTo tail
                End Select
        End Select
tail:
        go.Dispose()
l1:
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Antialiasing smooths the rounded border paths. The background is painted before the
        ' borders so the borders end up on top; PaintBorder also paints the inner border.
        e.Graphics.SmoothingMode() = Drawing2D.SmoothingMode.AntiAlias
        Me.PaintFillColor(e.Graphics())
        Me.PaintBorder(e.Graphics())
        e.Dispose()
    End Sub

    Private Sub PrintPsedoButtons(ByVal btn As xPBtn, ByVal g As System.Drawing.Graphics)
        ' Draws only in the designer and returns at once at run time.
        If Me.DesignMode() = False Then GoTo l1
        Dim myrect As Rectangle = btn.ClientRectangle()
        Dim myFrect As New RectangleF(myrect.Y, myrect.X, CSng(myrect.Width), CSng(myrect.Height))
        ' The button is drawn as a rounded path filled with its BackColor, outlined in white, with
        ' its Text on top.
        Dim GraphicPath As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(myFrect, New CornersProperty(6))
        Using myBrush As Brush = New SolidBrush(btn.BackColor())
            g.FillPath(myBrush, GraphicPath)
        End Using
        Using myPen As New Pen(Color.White)
            g.DrawPath(myPen, GraphicPath)
        End Using
        g.DrawString(btn.Text, btn.Font(), New SolidBrush(btn.ForeColor), myrect, New StringFormat())
L1:
    End Sub

    'Overrides-----------------------------------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(False)> _
        Public Shadows Property StartPosition() As FormStartPosition
        Get
            ' The setter ignores its value; the base StartPosition is set only by OnLoad and
            ' HisabFormChanged.
            Return MyBase.StartPosition
        End Get
        Set(ByVal Value As FormStartPosition)
        End Set
    End Property
    ''' <summary>
    ''' Hidden and effectively read-only: programmatic moves go through MyBase.Location in
    ''' HisabFormChanged or through Top and Left while dragging.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Location() As Point
        Get
            Return MyBase.Location()
        End Get
        Set(ByVal Value As Point)
        End Set
    End Property

    Public Function LoadTimeSpan(Optional ByVal bMsgBox As Boolean = False, Optional ByVal bClipText As Boolean = True) As TimeSpan
        ' The result is measured from startTime; if 1.25 s have passed, res is 1250 and the
        ' clipboard receives "1250 Milliseconds".
        Dim res As Double = 0
        Dim cTime As DateTime = DateTime.Now()
        Dim dT As TimeSpan = cTime.Subtract(startTime)
        res = dT.TotalMilliseconds()
        If bMsgBox Then
            Dim sMsg As String = ""
            ' The message box shows the start time, the current time and the elapsed milliseconds.
            sMsg = System.Math.Ceiling(New System.Decimal(dT.Hours())).ToString() + " Hours " + System.Math.Ceiling(New System.Decimal(dT.Minutes())).ToString() + " Minutes " + dT.Seconds().ToString() + " Sec."
            sMsg = res.ToString() + " Milliseconds"
            MessageBox.Show(startTime.ToString() + vbCrLf + cTime.ToString() + vbCrLf + vbCrLf + sMsg)
        End If
        If bClipText Then oLIB.copyToClip(res.ToString() + " Milliseconds")
        Return dT
    End Function

    Public Function LoadTimeSpanString(Optional ByVal bMsgBox As Boolean = False, Optional ByVal bClipText As Boolean = True) As String
        ' Uses the TimeSpan "g" format, so 1.25 s becomes "0:00:01.25".
        Return Me.LoadTimeSpan(bMsgBox, bClipText).ToString("g")
    End Function

    Public Function LoadTime(Optional ByVal bMsgBox As Boolean = False, Optional ByVal bClipText As Boolean = True) As Double
        ' Same measurement as LoadTimeSpan, but it returns plain milliseconds and copies the bare
        ' number without a unit.
        Dim res As Double = 0
        Dim cTime As DateTime = DateTime.Now()
        Dim dT As TimeSpan = cTime.Subtract(startTime)
        res = dT.TotalMilliseconds()
        If bMsgBox Then
            Dim sMsg As String = ""
            sMsg = System.Math.Ceiling(dT.TotalMinutes()).ToString() + " Minutes " + System.Math.Ceiling(dT.TotalSeconds()).ToString() + " Sec."
            sMsg = res.ToString() + " Milliseconds"
            MessageBox.Show(startTime.ToString() + vbCrLf + cTime.ToString() + vbCrLf + vbCrLf + sMsg)
        End If
        If bClipText Then oLIB.copyToClip(res.ToString())
        Return res
    End Function

    'Close(Calculator#1)_Start
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape (key code 27) closes the form unless the close button is disabled. The form
        ' receives keystrokes here only while it has focus itself or has KeyPreview on, which
        ' OnEscCloseSupportChanged turns on for forms without a system close box.
        MyBase.OnKeyDown(e)
        If Me.HisabForm.EscCloseSupport() = True Then
            Dim intkey As Short = CType(e.KeyCode(), Short)
            Dim shift_d As Short = CType(CInt(e.KeyData()) \ &H10000, Short)
            If intkey = 27 AndAlso Not Me.HisabForm.CloseButtonDisabled() Then Me.Close()
        End If
        ' KeyCode carries no modifier bits, so with the default F12, Ctrl+F12 and Shift+F12 also
        ' open the calculator.
        If e.KeyCode() = Me.CalculatorKey() Then
            ' The calculator gets a linear gradient ending in dark grey and black.
            Dim oCalc As New CalculatorCustomizer
            With oCalc
                With .FillColor
                    .FillColorB = Color.DarkGray
                    .FillColorC = Color.Black
                    .FillType = eFillType.GradientLinear
                End With
            End With
            ZENVAREX.Dialog.Calculator(0, oCalc, 0, 0, True)
        End If
    End Sub
    'Close(Calculator#1)_End

    Dim Border_v As New FormBorderManager
    ''' <summary>
    ''' The setter refreshes right away because PaintBorder rebuilds the window Region from these
    ''' settings.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Border() As FormBorderManager
        Get
            Return Me.Border_v
        End Get
        Set(ByVal value As FormBorderManager)
            Me.Border_v = value
            Me.Refresh()
        End Set
    End Property

    Private Sub PaintBorder(ByVal g As System.Drawing.Graphics)
        ' With the outer border off, only the inner border is attempted.
        If Not (Me.Border.ModeOn()) Then GoTo tailBorder
        Using PBw As New Pen(Me.Border.Color(), Me.Border.Thick())
            ' The border rectangle starts at Border.Location and shrinks by the pen thickness and
            ' that offset, then AdjustRect.Rect applies Padding; a 400 x 300 form with Location
            ' (0, 0) and Thick 2 gives 398 x 298 before padding.
            Dim PanelArea As RectangleF = AdjustRect.Rect(New RectangleF(Me.Border.Location.X(), Me.Border.Location.Y(), Me.Size.Width() - Me.Border.Thick() - Me.Border.Location().X(), Me.Size.Height() - Me.Border.Thick() - Me.Border.Location.Y()), Me.Padding())
            Dim RegionX As RectangleF = PanelArea
            ' The Region rectangle is 0.5 wider and 0.3 taller than the drawn outline, and the
            ' Region is reassigned on every paint, so the window's clipped shape always follows
            ' the current border settings.
            RegionX.Width = RegionX.Width + 0.5
            RegionX.Height = RegionX.Height + 0.3
            Me.Region = New Region(AdjustRect.GetRoundedRectPath(RegionX, Me.Border.Corners()))
            Dim RoundedRect As System.Drawing.Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(PanelArea, Me.Border.Corners())
            g.DrawPath(PBw, RoundedRect)
            ' The fill helper receives the rectangle grown by 1 pixel on each side and uses it as
            ' the linear gradient area; the outline is drawn first and the fill second.
            PanelArea.Inflate(1, 1)
            PaintBorderOutFillColor(g, RoundedRect, PanelArea)
            RoundedRect.Dispose()
        End Using
tailBorder:
        Me.PaintInnerBorder(g)
    End Sub

    Private Sub PaintBorderOutFillColor(ByVal g As System.Drawing.Graphics, ByVal gp As System.Drawing.Drawing2D.GraphicsPath, ByVal PanelArea As System.Drawing.RectangleF) 'g -> Graphics gp-> Graphics Path
        Dim FillColor As Color
        ' An empty border fill colour falls back to the form's BackColor.
        If Me.Border.FillColor.FillColor() = Color.Empty Then
            FillColor = Me.BackColor()
        Else
            FillColor = Me.Border.FillColor.FillColor()
        End If
        Me.Border.FillColor.SetFillRectangle(gp.GetBounds())
        Select Case Me.Border.FillColor.FillType()
            Case eFillType.Solid 'Solid
                If Me.Enabled() Then
                    Using backgroundColor As Brush = New SolidBrush(FillColor)
                        g.FillPath(backgroundColor, gp)
                    End Using
                Else
                    Using backgroundColor As Brush = New SolidBrush(TheColo.GrayTheColor(FillColor))
                        g.FillPath(backgroundColor, gp)
                    End Using
                End If
            Case eFillType.GradientPath
                Using pthGrBrush As New System.Drawing.Drawing2D.PathGradientBrush(gp)
                    Dim colors As New Drawing2D.ColorBlend()
                    ' Unlike the linear cases, the path gradient takes its colours from
                    ' MouseColor().ClickColorBlend() and not from GetFillBlend(), and its centre
                    ' is scaled to the whole form size, not to the border rectangle.
                    colors.Colors() = Me.Border.FillColor.MouseColor().ClickColorBlend()
                    colors.Positions() = Me.Border.FillColor.FillColorBlend.iPoint()
                    Dim tmpFocalPoints As cFocalPoints = Me.Border.FillColor.FocalPoints()
                    pthGrBrush.FocusScales() = tmpFocalPoints.FocusScales()
                    pthGrBrush.CenterPoint() = New PointF(CSng(Me.Width * tmpFocalPoints.CenterPoint().X), CSng(Me.Height * tmpFocalPoints.CenterPoint().Y))
                    pthGrBrush.InterpolationColors() = colors
                    g.FillPath(pthGrBrush, gp)
                End Using
            Case eFillType.GradientLinear
                Select Case Me.Border.FillColor.LinearBrushType()
                    Case eLinearBrushType.GradientLinear
                        ' PanelArea arrives already inflated by 1 pixel from PaintBorder.
                        Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(PanelArea, Color.White, Color.White, Me.Border.FillColor.FillTypeLinear)
                            Dim ColorBlend As New Drawing2D.ColorBlend()
                            ColorBlend.Colors() = Me.Border.FillColor.GetFillBlend()
                            ColorBlend.Positions() = Me.Border.FillColor.FillColorBlend.iPoint()
                            gr.InterpolationColors() = ColorBlend
                            g.FillPath(gr, gp)
                        End Using
                    Case eLinearBrushType.GradientRotation
                        Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(PanelArea, Color.White, Color.White, Me.Border.FillColor.LinearRotation)
                            Dim ColorBlend As New Drawing2D.ColorBlend()
                            ColorBlend.Colors() = Me.Border.FillColor.GetFillBlend()
                            ColorBlend.Positions() = Me.Border.FillColor.FillColorBlend.iPoint()
                            gr.InterpolationColors() = ColorBlend
                            g.FillPath(gr, gp)
                        End Using
                End Select
        End Select
    End Sub

    Private Sub PaintInnerBorder(ByVal g As System.Drawing.Graphics)
        ' Runs on every paint whether or not the outer border is on.
        If Not (Me.Border.InnerBorderModeOn()) Then GoTo tailBorder
        Using PBw As New Pen(Me.Border.InnerBorderColor(), Me.Border.InnerBorderThick())
            ' The inner rectangle is offset by Border.Location plus InnerBorderLocation and shrunk
            ' by InnerBorderSizeAdjust, thickness and InnerBorderLocation; a 400 x 300 form with
            ' Location (0, 0), InnerBorderLocation (5, 5), SizeAdjust (10, 10) and Thick 1 gives
            ' (5, 5, 384, 284), with no padding applied.
            Dim PanelArea As RectangleF = AdjustRect.Rect(New RectangleF(Me.Border.Location.X() + Me.Border.InnerBorderLocation().X(), Me.Border.Location().Y() + Me.Border.InnerBorderLocation().Y(), Me.Size.Width() - Me.Border.InnerBorderSizeAdjust().Width() - Me.Border.InnerBorderThick() - Me.Border.InnerBorderLocation().X(), Me.Size.Height() - Me.Border.InnerBorderSizeAdjust.Height() - Me.Border.InnerBorderThick() - Me.Border.InnerBorderLocation.Y()), New System.Windows.Forms.Padding(0, 0, 0, 0))
            Dim RoundedRect As System.Drawing.Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(PanelArea, Me.Border.Corners())
            ' The outer border's corners are used unless InnerBorderCornersUse asks for the inner
            ' border's own corners, in which case the first path is disposed before it is
            ' replaced.
            If Me.Border.InnerBorderCornersUse() = True Then
                RoundedRect.Dispose()
                RoundedRect = AdjustRect.GetRoundedRectPath(PanelArea, Me.Border.InnerBorderCorners())
            End If
            g.DrawPath(PBw, RoundedRect)
            PanelArea.Inflate(1, 1)
            Me.PaintBorderInnerFillColor(g, RoundedRect, PanelArea)
            RoundedRect.Dispose()
        End Using
tailBorder:
    End Sub

    Private Sub PaintBorderInnerFillColor(ByVal g As System.Drawing.Graphics, ByVal gp As System.Drawing.Drawing2D.GraphicsPath, ByVal PanelArea As System.Drawing.RectangleF) 'g -> Graphics gp-> Graphics Path
        Dim FillColor As Color
        ' Unlike the outer fill, an empty inner fill colour falls back to White and not to the
        ' form's BackColor.
        If Me.Border.InnerFillColor.FillColor() = Color.Empty Then
            FillColor = Color.White
        Else
            FillColor = Me.Border.InnerFillColor.FillColor()
        End If
        Me.Border.InnerFillColor.SetFillRectangle(gp.GetBounds())
        Select Case Me.Border.InnerFillColor.FillType()
            Case eFillType.Solid 'Solid
                If Me.Enabled() Then
                    Using backgroundColor As Brush = New SolidBrush(FillColor)
                        g.FillPath(backgroundColor, gp)
                    End Using
                Else
                    Using backgroundColor As Brush = New SolidBrush(TheColo.GrayTheColor(FillColor))
                        g.FillPath(backgroundColor, gp)
                    End Using
                End If
            Case eFillType.GradientPath
                Using pthGrBrush As New System.Drawing.Drawing2D.PathGradientBrush(gp)
                    Dim colors As New Drawing2D.ColorBlend()
                    ' As in the outer fill, the path gradient colours come from ClickColorBlend,
                    ' and the centre is scaled to the whole form size.
                    colors.Colors() = Me.Border.InnerFillColor.MouseColor().ClickColorBlend()
                    colors.Positions() = Me.Border.InnerFillColor.FillColorBlend.iPoint()
                    Dim tmpFocalPoints As cFocalPoints = Me.Border.InnerFillColor.FocalPoints()
                    pthGrBrush.FocusScales() = tmpFocalPoints.FocusScales()
                    pthGrBrush.CenterPoint() = New PointF(CSng(Me.Width * tmpFocalPoints.CenterPoint().X), CSng(Me.Height * tmpFocalPoints.CenterPoint().Y))
                    pthGrBrush.InterpolationColors() = colors
                    g.FillPath(pthGrBrush, gp)
                End Using
            Case eFillType.GradientLinear
                Select Case Me.Border.InnerFillColor.LinearBrushType()
                    Case eLinearBrushType.GradientLinear
                        Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(PanelArea, Color.White, Color.White, Me.Border.InnerFillColor.FillTypeLinear)
                            Dim ColorBlend As New Drawing2D.ColorBlend()
                            ColorBlend.Colors() = Me.Border.InnerFillColor.GetFillBlend()
                            ColorBlend.Positions() = Me.Border.InnerFillColor.FillColorBlend.iPoint()
                            gr.InterpolationColors() = ColorBlend
                            g.FillPath(gr, gp)
                        End Using
                    Case eLinearBrushType.GradientRotation
                        Using gr As New System.Drawing.Drawing2D.LinearGradientBrush(PanelArea, Color.White, Color.White, Me.Border.InnerFillColor.LinearRotation)
                            Dim ColorBlend As New Drawing2D.ColorBlend()
                            ColorBlend.Colors() = Me.Border.InnerFillColor.GetFillBlend()
                            ColorBlend.Positions() = Me.Border.InnerFillColor.FillColorBlend.iPoint()
                            gr.InterpolationColors() = ColorBlend
                            g.FillPath(gr, gp)
                        End Using
                End Select
        End Select
    End Sub

    Private Sub BorderChanged()
        ' Refresh repaints at once so the Region set in PaintBorder is updated immediately.
        Me.Refresh()
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Every HisabForm event handler is attached in the constructor to the instance held at that
    ''' time; an instance assigned through the setter is not subscribed.
    ''' </summary>
    Dim HisabForm_v As New HisabFormManager
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property HisabForm() As HisabFormManager
        Get
            Return Me.HisabForm_v
        End Get
        Set(ByVal value As HisabFormManager)
            Me.HisabForm_v = value
            Me.Refresh()
        End Set
    End Property

    '1. BorderStyle.
    '2. MinimumBox
    '3. MaximumBox
    '4. Icon
    '5. ShowInTaskbar
    <System.ComponentModel.Browsable(False)> _
Public Shadows Property Icon() As System.Drawing.Icon
        Get
            ' The getter returns the base icon and the setter ignores its value; the icon changes
            ' only where the constructor or HisabFormChanged write MyBase.Icon.
            Return MyBase.Icon()
        End Get
        Set(ByVal value As System.Drawing.Icon)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value; HisabFormChanged copies HisabForm.ShowInTaskbar to the base.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property ShowInTaskbar() As Boolean
        Get
            Return MyBase.ShowInTaskbar()
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value. MinMaxClose reads this base value to decide whether MinBox is
    ''' visible.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property MinimizeBox() As Boolean
        Get
            Return MyBase.MinimizeBox()
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value. MinMaxClose reads this base value to decide whether MaxBox is
    ''' visible.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property MaximizeBox() As Boolean
        Get
            Return MyBase.MaximizeBox()
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value. MinMaxClose compares this base value with None, so it must
    ''' already have been updated from HisabForm.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property FormBorderStyle() As FormBorderStyle
        Get
            Return MyBase.FormBorderStyle()
        End Get
        Set(ByVal value As FormBorderStyle)
        End Set
    End Property

#Region " ============== DISABLED CLOSE BOX ========== "
    Private Const MF_BYPOSITION As Int32 = &H400
    ''' <summary>
    ''' Handle creates the window handle if none exists yet. MF_BYPOSITION makes RemoveMenu take a
    ''' zero-based position, so noMenus - 1 is the last system menu item. Each call with the flag on
    ''' first resets the menu to its defaults, then removes the last item.
    ''' </summary>
    Private Sub DoCloseButtonDisabled()
        If Me.HisabForm.CloseButtonDisabled() Then 'Disable the X button
            SafeNativeMethods.GetSystemMenu(Me.Handle(), True)
            Dim sysmenu As IntPtr = SafeNativeMethods.GetSystemMenu(Me.Handle(), False)
            Dim noMenus As Int32 = SafeNativeMethods.GetMenuItemCount(sysmenu)
            SafeNativeMethods.RemoveMenu(sysmenu, noMenus - 1, MF_BYPOSITION)
            ' Focus returns to the form after its system menu has been changed.
            Me.Focus()
        Else 'revert it back
            ' Re-enabling needs only the reset, which brings back the removed close item.
            SafeNativeMethods.GetSystemMenu(Me.Handle(), True)
            Me.Focus()
        End If
    End Sub
#End Region

    '6. Set default all the pseudo button events
    Private Sub MinMaxClose()
        ' Each pseudo button is shown only when the base border style is None. CloseBox then
        ' follows HisabForm.CloseBox, while MaxBox and MinBox follow the base MaximizeBox and
        ' MinimizeBox that HisabFormChanged copies over.
        With Me.CloseBox '=================================================================================================(4)
            .Visible() = True
            If Me.FormBorderStyle() = Windows.Forms.FormBorderStyle.None Then
                .Visible() = Me.HisabForm.CloseBox()
            Else
                .Visible() = False
            End If
        End With
        '========================================================================================================================

        With Me.MaxBox '=================================================================================================(4)
            .Visible() = False
            If Me.FormBorderStyle() = Windows.Forms.FormBorderStyle.None Then
                .Visible() = Me.MaximizeBox
            End If
        End With
        '========================================================================================================================
        '========================================================================================================================
        With Me.MinBox '=================================================================================================(4)
            .Visible() = False
            If Me.FormBorderStyle() = Windows.Forms.FormBorderStyle.None Then
                .Visible() = Me.MinimizeBox
            End If
        End With
        '========================================================================================================================
    End Sub

    Private Sub ResetMMC()
        ' The buttons are placed leftward from the right edge, each slot assuming the ones to its
        ' right are present even when hidden; with Width 500, BoxRightOffset (4, 2) and 31-pixel
        ' buttons, Close lands at x 465, Max at 434 and Min at 403, all at y 2.
        Me.CloseBox.Location() = New Point(Me.Width() - Me.CloseBox.Width() - Me.HisabForm.BoxRightOffset().X(), Me.HisabForm.BoxRightOffset().Y())
        Me.MaxBox.Location() = New Point(Me.Width() - Me.MaxBox.Width() - Me.CloseBox.Width() - Me.HisabForm.BoxRightOffset().X(), Me.HisabForm.BoxRightOffset().Y())
        Me.MinBox.Location() = New Point(Me.Width() - Me.MinBox.Width() - Me.MaxBox.Width() - Me.CloseBox.Width() - Me.HisabForm.BoxRightOffset().X(), Me.HisabForm.BoxRightOffset().Y())
    End Sub

    Private Sub MaxBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxBox.Click
        ' The caption shows the restore look while maximized and the maximize look otherwise,
        ' using the cached image if there is one or the fallback character.
        If Me.WindowState() = Windows.Forms.FormWindowState.Maximized Then '==============================================(stage-2)
            Me.WindowState() = Windows.Forms.FormWindowState.Normal
            If Me.IMG_MAX IsNot Nothing Then
                Me.MaxBox.Text() = ""
                Me.MaxBox.SideImage = Me.IMG_MAX
            Else
                Me.MaxBox.Text() = C_MAX
            End If
        Else
            Me.WindowState() = Windows.Forms.FormWindowState.Maximized
            If Me.IMG_RST IsNot Nothing Then
                Me.MaxBox.Text() = ""
                Me.MaxBox.SideImage = Me.IMG_RST
            Else
                Me.MaxBox.Text() = C_RST
            End If
        End If
    End Sub

    Private Sub CloseBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseBox.Click
        ' Also reached through oBtnCls when Escape triggers the CancelButton.
        Me.Close()
    End Sub

    Private Sub oFormBase_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the pseudo buttons pinned to the top-right corner at every size.
        Me.ResetMMC()
    End Sub

    Private Sub MinBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinBox.Click
        Me.WindowState() = Windows.Forms.FormWindowState.Minimized
    End Sub

    '10. Allow user to drag the form (if borderless).
    'http://www.codeproject.com/Articles/5932/Moving-a-borderless-form
    'http://support.microsoft.com/kb/320397
    Private mouseX, mouseY As Integer
    ''' <summary>
    ''' mouseX and mouseY hold the cursor's offset from the form's top-left corner, taken in screen
    ''' coordinates when dragging starts, and drag is true only between a qualifying mouse-down and
    ''' the next mouse-up.
    ''' </summary>
    Private drag As Boolean
    ''' <summary>
    ''' Dragging starts only for a left-button press on the form surface of a borderless form with
    ''' MoveBorderlessForm set; presses on child controls go to those controls instead.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If Me.HisabForm.FormBorderStyle <> Windows.Forms.FormBorderStyle.None Then Exit Sub
        If Me.HisabForm.MoveBorderlessForm = False Then Exit Sub
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        drag = True 'Sets the variable True
        ' With the cursor at (300, 200) and the form at (250, 180), the stored offset is (50, 20).
        mouseX = (Windows.Forms.Cursor.Position.X - Me.Left)
        mouseY = (Windows.Forms.Cursor.Position.Y - Me.Top)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        drag = False 'Sets the variable False
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If drag Then 'If the variable is True
            ' Keeping that offset makes the form follow the cursor; moving the cursor to (400,
            ' 260) puts the form at (350, 240).
            Me.Top = (Windows.Forms.Cursor.Position.Y - mouseY) 'Sets the location of form
            Me.Left = (Windows.Forms.Cursor.Position.X - mouseX) 'Sets the location of form
        End If
    End Sub


    Dim ImageDummy_v As Image = Nothing
    <System.ComponentModel.Description("The image displayed in the PictureBox. -Rk")> _
    <System.ComponentModel.DefaultValue(GetType(Image), "Nothing")> _
        Public Property ImageDummy() As Image
        Get
            Return Me.ImageDummy_v
        End Get
        Set(ByVal value As Image)
            ' The same reference is ignored; a new image re-runs the design-image logic so it can
            ' become the designer background.
            If Me.ImageDummy_v Is value Then Exit Property
            Me.ImageDummy_v = value
            RaiseEvent LocInDesignChange()
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Private event used only to run oFormBase_LocInDesignChange whenever one of the three image
    ''' properties is set.
    ''' </summary>
    Private Event LocInDesignChange()

    Private Sub oFormBase_LocInDesignChange() Handles Me.LocInDesignChange
        ' An empty path leaves BackgroundImage as it is. In the designer, ImageLocInRemove swaps
        ' the loaded image for ImageDummy (or nothing); otherwise, and always at run time, the
        ' image is loaded from ImageLocInDesign. A BackgroundImage makes PaintFillColor skip the
        ' background fill.
        If Me.ImageLocInDesign.Length <= 0 Then GoTo L2
        If Me.DesignMode Then
            If Me.ImageLocInRemove Then
                Me.BackgroundImage = Nothing
                If Me.ImageDummy IsNot Nothing Then Me.BackgroundImage = Me.ImageDummy
            Else
                Me.BackgroundImage = ZENVAREX.Images.GetImage(Me.ImageLocInDesign, True)
            End If
        Else
            Me.BackgroundImage = ZENVAREX.Images.GetImage(Me.ImageLocInDesign, True)
        End If
        Exit Sub
L2:
    End Sub

    Private IsDesignImgRun As Boolean = False
    Dim ImageLocInRemove_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
   Public Property ImageLocInRemove() As Boolean
        Get
            Return Me.ImageLocInRemove_v
        End Get
        Set(ByVal value As Boolean)
            ' Unlike ImageDummy, this setter and the path setter below have no equality check, so
            ' every assignment reloads or clears the background image.
            Me.ImageLocInRemove_v = value
            RaiseEvent LocInDesignChange()
            Me.Invalidate()
        End Set
    End Property

    Dim ImageLocInDesign_v As String = ""
    <System.ComponentModel.DefaultValue("")> _
    Public Property ImageLocInDesign() As String
        Get
            Return Me.ImageLocInDesign_v
        End Get
        Set(ByVal value As String)
            Me.ImageLocInDesign_v = value
            RaiseEvent LocInDesignChange()
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' OnKeyDown compares this with KeyCode, so only the key itself matters and modifiers are
    ''' ignored.
    ''' </summary>
    Dim CalculatorKey_v As Keys = Keys.F12
    <System.ComponentModel.Description("Call the calculator by pressing this key.")> _
 <System.ComponentModel.DefaultValue(GetType(Keys), "F12")> _
 Public Property CalculatorKey() As Keys
        Get
            Return Me.CalculatorKey_v
        End Get
        Set(ByVal value As Keys)
            Me.CalculatorKey_v = value
        End Set
    End Property
End Class
End Namespace
