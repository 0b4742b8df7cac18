' A group box that paints itself in one of three ways: a visual-style header holding an icon and
' text, the stock frame, or a custom look built from a rounded GraphicsPath. OnPaint picks the
' way. The themed way goes through PaintGroupBox, which sets up the shared m_Renderer and then
' draws the icon, the text and the frame background. The custom way draws three layers in order,
' each on top of the last: PaintXpBackground, PaintBorder, then PaintCaption. Settings live in
' GrpOptions and FillColor, whose change events both run OptionsChanged.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles

Namespace HisabSys.Controls

    <Global.System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox)), _
    Global.System.ComponentModel.ToolboxItem(True), _
    Global.System.ComponentModel.ToolboxItemFilter("System.Windows.Forms"), _
    Global.System.ComponentModel.DefaultProperty("GrpOptions"), _
    Global.System.ComponentModel.Description("The GroupBox control used by Soldalix Systems Pvt.")> _
    Public Class GrpBox
        Inherits System.Windows.Forms.GroupBox

        'WinForm
        Private Shadows m_Renderer As VisualStyleRenderer = Nothing
        'WinForm

        Public Sub New()
            ' The option objects come from field initializers, which run before this constructor
            ' body, so both events can be subscribed here.
            AddHandler GrpOptions.OptionsChanged, AddressOf OptionsChanged
            AddHandler FillColor.FillColorChanged, AddressOf OptionsChanged
        End Sub

        'XP Pub Props #Begin
        Private _Corners2 As New CornersProperty(2)
        ''' <summary>
        ''' The property is read-only, so its CornersProperty instance (built with argument 2)
        ''' cannot be replaced, though its contents can change. PaintXpBackground and PaintCaption
        ''' use these corners; PaintBorder uses GrpOptions.Corners instead.
        ''' </summary>
        <Description("Get or Set the Corner Radii")>
        Public ReadOnly Property Corners() As CornersProperty
            Get
                Return _Corners2
            End Get
        End Property

        ''' <summary>
        ''' Color.Empty means no extra fill. Any other color is painted into the rounded path
        ''' before, and therefore under, the FillColor fill.
        ''' </summary>
        Private BackColorOfGp_v As Color = Color.Empty
        <Description("Extra BackColor you may apply for GraphicsPath."),
         DefaultValue(GetType(Color), "Empty")>
        Public Property BackColorOfGp As Color
            Get
                Return BackColorOfGp_v
            End Get
            Set(value As Color)
                ' The early exit skips a needless repaint when the same color is assigned again.
                If BackColorOfGp_v = value Then Exit Property
                BackColorOfGp_v = value
                Invalidate()
            End Set
        End Property

        Private GrpOptions_v As New GrpBoxOptions
        ''' <summary>
        ''' Content serialization makes the designer write the nested option values into the
        ''' existing instance rather than create a new one.
        ''' </summary>
        <DesignerSerializationVisibility(
        DesignerSerializationVisibility.Content)>
        Public Property GrpOptions As GrpBoxOptions
            Get
                Return GrpOptions_v
            End Get
            Set(value As GrpBoxOptions)
                GrpOptions_v = value
                ' Refresh repaints at once so the new options show without waiting for another
                ' invalidation.
                Refresh()
            End Set
        End Property
        ''' <summary>
        ''' This one handler serves both GrpOptions and FillColor changes. It is the only place in
        ''' this class that writes the base padding, because the public Padding setter ignores
        ''' writes.
        ''' </summary>
        Private Sub OptionsChanged()
            MyBase.Padding = GrpOptions.Padding
            Refresh()
            Invalidate()
        End Sub
        ''' <summary>
        ''' The property is hidden from the property grid and its setter discards values, so padding
        ''' can only come from GrpOptions through OptionsChanged.
        ''' </summary>
        <Browsable(False)>
        Public Overloads Property Padding As Padding
            Get
                Return MyBase.Padding
            End Get
            Set(value As Padding)
                'do nothing Read-Only
            End Set
        End Property
        'XP Pub Props #End

        'WinForm Methods #Begin
#Region "Rendering GroupBox ... [Themes]"
        ''' <summary>
        ''' The renderer is created on first use and reused afterwards, with only its state
        ''' parameter changed. The state is the GroupBoxState value passed as an integer.
        ''' </summary>
        Private Sub InitializeRenderer(ByVal state As Integer)
            Dim element As VisualStyleElement = VisualStyleElement.Button.GroupBox.Normal
            If (m_Renderer Is Nothing) Then
                m_Renderer = New VisualStyleRenderer(element.ClassName, element.Part, state)
            Else
                m_Renderer.SetParameters(element.ClassName, element.Part, state)
            End If
        End Sub

        Private Sub PaintIcon(g As Graphics,
            icon As System.Drawing.Icon,
            rc As Rectangle,
            state As GroupBoxState)
            ' When disabled, the icon is turned into a bitmap and grayed at rc's top-left corner
            ' at the bitmap's own size. When enabled, the icon is scaled into rc.
            If state = GroupBoxState.Disabled Then
                Using image = GrpOptions.Icon.ToBitmap
                    ControlPaint.DrawImageDisabled(g, image, rc.Left, rc.Top, Color.Empty)
                End Using
            Else : g.DrawIcon(icon, rc)
            End If
        End Sub

        Private Sub PaintText(g As Graphics,
            text As String,
            font As Font,
            bounds As Rectangle,
            txtcolor As Color,
            backcolor As Color,
            txtflags As TextFormatFlags)
            TextRenderer.DrawText(g, text, font, bounds, txtcolor, backcolor, txtflags)
        End Sub

        ''' <summary>
        ''' The frame area is split into three strips so the theme background never draws behind the
        ''' header. The strips are a 7-pixel strip on the leading side, a strip below the icon and
        ''' text, and the rest. Each DrawBackground call gets the full bounds and is clipped to one
        ''' strip. Example, left to right, with bounds 0..200, header width 50 and icon width 16:
        ''' backleft covers 0..7, backheader covers 7..73 (66 wide) and backright covers 73..200.
        ''' </summary>
        Private Sub PaintBackground(g As Graphics,
            bounds As Rectangle,
            headerrect As Rectangle,
            iconwidth As Integer,
            txtflags As TextFormatFlags)
            Dim backleft As New Rectangle(bounds.Location, New Size(7, bounds.Height))
            Dim backheader As New Rectangle(bounds.Location, New Size(Math.Max(0, headerrect.Width + iconwidth), bounds.Height))
            Dim backright As Rectangle = bounds

            'adjust rectangles for RightToLeft
            If (txtflags And TextFormatFlags.Right) = TextFormatFlags.Right Then
                ' Right-to-left mirrors the same strips. With the same numbers, backleft starts at
                ' 193, backheader at 193-66=127, and backright covers 0..127.
                backleft.X = bounds.Right - 7
                backheader.X = backleft.Left - backheader.Width
                backright.Width = backheader.X - bounds.X
            Else
                backheader.X = backleft.Right
                backright.X = backheader.Right
                backright.Width = bounds.Right - backright.X
            End If

            'avoid painting over the groupbox header
            backheader.Y = headerrect.Bottom
            ' Starting the header strip at the header's bottom and shrinking its height by the
            ' same amount keeps its bottom edge on bounds.Bottom.
            backheader.Height -= (headerrect.Bottom - bounds.Top)

            m_Renderer.DrawBackground(g, bounds, backleft)
            m_Renderer.DrawBackground(g, bounds, backheader)
            m_Renderer.DrawBackground(g, bounds, backright)
        End Sub

        ''' <summary>
        ''' This is the themed path. It measures the text, takes the header height as the larger of
        ''' the icon and text heights, puts the icon at x=9 and the text right after it, centers
        ''' both vertically in the header, and starts the frame halfway down the header.
        ''' </summary>
        Private Sub PaintGroupBox(g As Graphics)
            Dim state As GroupBoxState = IIf(Enabled, GroupBoxState.Normal, GroupBoxState.Disabled)
            Dim txtflags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoClipping
            If Not ShowKeyboardCues Then txtflags = (txtflags Or TextFormatFlags.HidePrefix)
            ' Adding TextFormatFlags.Right here is what the later mirroring checks in this method
            ' and in PaintBackground test for.
            If RightToLeft = Windows.Forms.RightToLeft.Yes Then txtflags = (txtflags Or TextFormatFlags.Right Or TextFormatFlags.RightToLeft)

            'calculate text size
            Dim rctemp As New Rectangle(0, 0, Width, Height)
            InitializeRenderer(state)

            ' The text is measured against the control width less 14 pixels, so long captions wrap
            ' or are cut at that width.
            Dim sztext As Size = TextRenderer.MeasureText(g, Text, Font, New Size(rctemp.Width - 14, rctemp.Height))
            Dim headerheight As Integer = Math.Max(GrpOptions.Icon.Height, sztext.Height)

            'calculate & set rectangles
            Dim rcicon = New Rectangle(New Point(9, (headerheight - GrpOptions.Icon.Height) / 2), GrpOptions.Icon.Size)
            ' Example: a 32-pixel icon and 15-pixel text give a header height of 32. The text then
            ' starts at Y = CInt(17/2) = 8, which uses banker's rounding, and at X = 9+32 = 41.
            Dim rctext As New Rectangle(New Point(rcicon.Right, CInt((headerheight - sztext.Height) / 2)), sztext)

            'adjust icon / text rectangles for right to left
            If (txtflags And TextFormatFlags.Right) = TextFormatFlags.Right Then
                ' These lines mirror the icon and text positions across the control width. For a
                ' 200-wide control the icon's X becomes 200-41-1 = 158.
                rcicon.X = rctemp.Right - rcicon.Right - 1
                rctext.X = rctemp.Right - rctext.Right - 1
            End If

            'avoid painting over the groupbox header
            Dim rctemp2 As Rectangle = rctemp
            ' Moving the frame's top down by half the header height makes the themed border line
            ' run through the middle of the header. A 32-pixel header gives Y = 16.
            rctemp2.Y += (headerheight / 2)
            rctemp2.Height -= (headerheight / 2)

            PaintIcon(g, GrpOptions.Icon, rcicon, state)
            ' The text color comes from the theme element, while the fill behind the text is the
            ' control's BackColor.
            PaintText(g, Text, [Font], rctext, m_Renderer.GetColor(ColorProperty.TextColor), BackColor, txtflags)
            PaintBackground(g, rctemp2, rctext, GrpOptions.Icon.Width, txtflags)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then g.Dispose() ' Mono paints a transparent child's background on the child's Graphics
        End Sub
#End Region

        ''' <summary>
        ''' The fill rectangle is the control size less the border thickness, placed at the caption
        ''' location and adjusted by AdjustRect.Rect with Padding. It becomes a rounded path using
        ''' Corners. Only the three listed fill types paint anything.
        ''' </summary>
        Private Sub PaintXpBackground(ByVal g As Graphics)
            Dim rect As RectangleF = AdjustRect.Rect(New RectangleF(GrpOptions.CaptionLocation.X, GrpOptions.CaptionLocation.Y,
                                                     Size.Width - GrpOptions.Border.Thick, Size.Height - GrpOptions.Border.Thick), Padding)

            Dim grPath As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, Corners)

            If BackColorOfGp <> Color.Empty Then
                Using brExtraBG As New SolidBrush(BackColorOfGp)
                    g.FillPath(brExtraBG, grPath)
                End Using
            End If

            Select Case FillColor.FillType
                Case eFillType.Solid
                    Using br As Brush = New SolidBrush(FillColor.FillColor)
                        g.FillPath(br, grPath)
                    End Using
                Case eFillType.GradientLinear
                    ' The white end colors are placeholders: setting InterpolationColors replaces
                    ' them with the blend. GDI+ requires the blend's Colors and Positions arrays
                    ' to be the same length, with positions running from 0 to 1.
                    Using br As New LinearGradientBrush(rect, Color.White, Color.White, FillColor.FillTypeLinear)
                        Dim mBlend As New ColorBlend
                        With mBlend
                            .Colors = FillColor.GetFillBlend
                            .Positions = FillColor.FillColorBlend.iPoint
                        End With
                        br.InterpolationColors = mBlend
                        g.FillPath(br, grPath)
                    End Using
                Case eFillType.GradientPath
                    Using br As New PathGradientBrush(grPath)
                        Dim mBlend As New ColorBlend
                        With mBlend
                            .Colors = FillColor.GetFillBlend
                            .Positions = FillColor.FillColorBlend.iPoint
                        End With
                        Dim fpoint As cFocalPoints = FillColor.FocalPoints
                        With br
                            .FocusScales = fpoint.FocusScales
                            ' The focal center is a fraction of the control size. For example,
                            ' (0.5, 0.3) on a 200x100 control gives the point (100, 30).
                            .CenterPoint = New PointF(Me.Width * fpoint.CenterPoint.X,
                                                   Me.Height * fpoint.CenterPoint.Y)
                            .InterpolationColors = mBlend
                        End With
                        g.FillPath(br, grPath)
                    End Using
            End Select
        End Sub

        ''' <summary>
        ''' A border is drawn only for the Custom style. Disabled controls gray the border color.
        ''' The pen width is the border thickness rounded by CInt. Because this path uses
        ''' GrpOptions.Corners, its rounding can differ from the background's.
        ''' </summary>
        Private Sub PaintBorder(ByVal g As Graphics)
            If GrpOptions.Border.BorderStyle = eBorderStyle.Custom Then
                Dim borderColor As Color = IIf(Enabled, GrpOptions.Border.Color,
                                               ColorDim.GrayTheColor(GrpOptions.Border.Color))
                Using bPen As New Pen(borderColor, CInt(GrpOptions.Border.Thick))
                    bPen.DashStyle = GrpOptions.Border.LineStyle
                    Dim rect As RectangleF = AdjustRect.Rect(New RectangleF(GrpOptions.CaptionLocation.X, GrpOptions.CaptionLocation.Y,
                                                         Size.Width - GrpOptions.Border.Thick, Size.Height - GrpOptions.Border.Thick), Padding)

                    Dim grPath As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, GrpOptions.Corners)
                    g.DrawPath(bPen, grPath)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' The rectangle shrinks by 2 pixels on each side and is filled with ImageBackColor. The
        ''' image is then drawn 1 pixel up and left at the shrunk size. Example: rc (0,0,20,20)
        ''' becomes (2,2,16,16), and the image lands at (1,1) at 16x16.
        ''' </summary>
        Private Sub PaintImage(ByVal g As Graphics, ByVal rc As Rectangle)
            If GrpOptions.Image IsNot Nothing Then
                Using br As New SolidBrush(GrpOptions.ImageBackColor)
                    rc.Inflate(-2, -2)
                    g.FillRectangle(br, rc)
                End Using
                If Enabled Then
                    g.DrawImage(GrpOptions.Image, rc.Left - 1, rc.Top - 1, rc.Width, rc.Height)
                Else
                    ControlPaint.DrawImageDisabled(g, New Bitmap(GrpOptions.Image, rc.Width, rc.Height), rc.Left - 1, rc.Top - 1, Color.Empty)
                End If
            End If
        End Sub

        ''' <summary>
        ''' The text rectangle's X is chosen by CaptionAlign. A caption band as tall as the text
        ''' plus 10 is filled according to the fill type and enabled state. Then a square image as
        ''' tall as the band is drawn at the band's origin, and the text is drawn last so it sits on
        ''' top.
        ''' </summary>
        Private Sub PaintCaption(ByVal g As Graphics)
            Dim tSize As Size = TextRenderer.MeasureText(g, Text, Font, New Size(Bounds.Width - 14, Bounds.Height))
            Dim tY As Integer = 2
            Dim tRect As Rectangle
            Select Case GrpOptions.CaptionAlign
                Case eGrpBoxCaptionAlign.Left
                    tRect = New Rectangle(6, tY, Width, tSize.Height)
                    If GrpOptions.Image IsNot Nothing Then
                        ' With an image, left-aligned text moves right by the text height plus 4
                        ' so it starts after the image square.
                        tRect = New Rectangle(tRect.X + tSize.Height + 4, tRect.Y, tRect.Width, tRect.Height)
                    End If
                Case eGrpBoxCaptionAlign.Center
                    ' Centered example: a 200-wide control with 60-wide text puts the text at X =
                    ' 70.
                    tRect = New Rectangle(CInt((Width - tSize.Width) / 2), tY, Width, tSize.Height)
                Case eGrpBoxCaptionAlign.Right
                    tRect = New Rectangle(Width - tSize.Width, tY, Width, tSize.Height)
            End Select
            Using tBrush As Brush = New SolidBrush(GrpOptions.CaptionColor)
                Dim rect As RectangleF = AdjustRect.Rect(New RectangleF(GrpOptions.CaptionLocation.Y, GrpOptions.CaptionLocation.X,
                                       Size.Width - GrpOptions.Border.Thick - 10, tSize.Height + 10), Padding)

                ' The band uses the same corner radii as the background path, not the border's.
                Dim grPath As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, _Corners2)
                'fill-backgro-und -start-------------------
                Select Case GrpOptions.FillColor.FillType
                    Case eFillType.Solid
                        If Enabled Then
                            ' An empty or transparent fill paints white only behind the measured
                            ' text, not across the rounded band.
                            If GrpOptions.FillColor.FillColor = Color.Empty _
                            Or GrpOptions.FillColor.FillColor = Color.Transparent Then
                                Using br As Brush = New SolidBrush(Color.White)
                                    g.FillRectangle(br, New Rectangle(tRect.X, tRect.Y, tSize.Width, tSize.Height))
                                End Using
                            Else
                                Using br As Brush = New SolidBrush(GrpOptions.FillColor.FillColor)
                                    g.FillPath(br, grPath)
                                End Using
                            End If
                        Else
                            ' When ApplyMe is set, the disabled fill color is used, falling back
                            ' to Gainsboro if it is empty or transparent. Otherwise the enabled
                            ' color is grayed.
                            If GrpOptions.FillColorDisabled.ApplyMe Then
                                Dim aSolidColor As Color = GrpOptions.FillColorDisabled.FillColor
                                If aSolidColor = Color.Empty _
                                    Or aSolidColor = Color.Transparent Then
                                    aSolidColor = Color.Gainsboro
                                End If
                                Using br As Brush = New SolidBrush(aSolidColor)
                                    g.FillPath(br, grPath)
                                End Using
                            Else
                                Using br As Brush = New SolidBrush(ColorDim.GrayTheColor(GrpOptions.FillColor.FillColor))
                                    g.FillPath(br, grPath)
                                End Using
                            End If
                        End If
                    Case eFillType.GradientLinear
                        Using br As New LinearGradientBrush(rect, Color.White, Color.White, GrpOptions.FillColor.FillTypeLinear)
                            Dim mBlend As New ColorBlend
                            With mBlend
                                ' Positions always come from the enabled FillColor blend, so
                                ' whichever Colors array is chosen must have as many entries as
                                ' those positions.
                                If Enabled Then
                                    .Colors = GrpOptions.FillColor.GetFillBlend
                                Else
                                    If GrpOptions.FillColorDisabled.ApplyMe Then
                                        .Colors = GrpOptions.FillColorDisabled.FillColorBlend.iColor
                                    Else
                                        .Colors = GrpOptions.FillColor.MouseColor.DisabledBlend
                                    End If
                                End If
                                .Positions = GrpOptions.FillColor.FillColorBlend.iPoint
                            End With
                            br.InterpolationColors = mBlend
                            g.FillPath(br, grPath)
                        End Using
                    Case eFillType.GradientPath
                        Using br As New PathGradientBrush(grPath)
                            Dim mBlend As New ColorBlend
                            With mBlend
                                If Enabled Then
                                    .Colors = GrpOptions.FillColor.GetFillBlend
                                Else
                                    If GrpOptions.FillColorDisabled.ApplyMe Then
                                        .Colors = GrpOptions.FillColorDisabled.FillColorBlend.iColor
                                    Else
                                        .Colors = GrpOptions.FillColor.MouseColor.DisabledBlend
                                    End If
                                End If
                                .Positions = GrpOptions.FillColor.FillColorBlend.iPoint
                            End With
                            Dim fpoint As cFocalPoints = GrpOptions.FillColor.FocalPoints
                            With br
                                .FocusScales = fpoint.FocusScales
                                .CenterPoint = New PointF(Me.Width * fpoint.CenterPoint.X,
                                                       Me.Height * fpoint.CenterPoint.Y)
                                .InterpolationColors = mBlend
                            End With
                            g.FillPath(br, grPath)
                        End Using
                End Select
                'fill-backgro-und -End---------------------
                PaintImage(g, New Rectangle(rect.X, rect.Y, rect.Height, rect.Height))
                ' The caption is drawn with GDI+ DrawString, unlike the TextRenderer text in the
                ' themed path.
                g.DrawString(Text, Me.Font, tBrush, tRect)
            End Using
        End Sub

        ''' <summary>
        ''' The call order sets the layers: fill first, border over the fill, then caption band and
        ''' text on top.
        ''' </summary>
        Private Sub PaintXpGroupBox(ByVal g As Graphics)
            PaintXpBackground(g)
            PaintBorder(g)
            PaintCaption(g)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then g.Dispose() ' Mono paints a transparent child's background on the child's Graphics
        End Sub

        ''' <summary>
        ''' The themed header is used only when an icon is set, visual styles are on and the control
        ''' is at least 10x10. Otherwise the WindowsFrame style falls back to base painting and any
        ''' other style gets the custom drawing.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            If GrpOptions.Icon IsNot Nothing _
               And Application.RenderWithVisualStyles _
               And Me.Width >= 10 _
               And Me.Height >= 10 Then
                PaintGroupBox(e.Graphics)
            Else
                If GrpOptions.GroupBoxStyle = eGrpBoxStyle.WindowsFrame Then
                    MyBase.OnPaint(e)
                Else : PaintXpGroupBox(e.Graphics)
                End If
            End If
        End Sub
        'WinForm Methods #End

        'Fill-Color-#Begin
        Private FillColor_v As New FillColorNoMouseManager
        ''' <summary>
        ''' Content serialization stores the fill settings inside the existing manager. Assigning a
        ''' new manager repaints at once.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property FillColor As FillColorNoMouseManager
            Get
                Return FillColor_v
            End Get
            Set(ByVal value As FillColorNoMouseManager)
                FillColor_v = value
                Refresh()
            End Set
        End Property
        'Fill-Color-#End

    End Class

End Namespace
