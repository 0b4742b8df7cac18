' Draws a panel whose fill, image, border and opacity overlay are each handled by a manager
' object, and repaints whenever a manager raises its change event. OnPaint runs in a fixed order:
' colour fill, then fill image, then border, then opacity, then region reset, and finally base
' painting. Each manager's property setter moves the change handler from the old instance to the
' new one, so only the current manager triggers repaints. When AlphaByParentImage is on, the base
' background is replaced by drawings of overlapping sibling controls.
Imports System.ComponentModel

Namespace HisabSys.Controls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Panel)), ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), Description("The Panel control used by Soldalix Systems Pvt."), DefaultProperty("Background")> Public Class Panel
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        MyBase.New()
        ' UserPaint with double buffering lets OnPaint draw everything itself without flicker, and
        ' ResizeRedraw repaints on every resize so the fill path tracks the new size.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.ResizeRedraw, True)
        ' These subscribe to the default managers created by the field initializers; the property
        ' setters handle any later replacement.
        AddHandler Border.BorderChanged, AddressOf BorderChanged
        AddHandler Background.BackgroundChanged, AddressOf BackgroundChanged
        AddHandler Opacity.OpacityChanged, AddressOf OpacityChanged

    End Sub
    Private Opacity_v As New OpacityManager
    <ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property Opacity() As OpacityManager
        Get
            Return Opacity_v
        End Get
        Set(ByVal value As OpacityManager)
            ' Unsubscribing from the outgoing manager stops a discarded instance from still
            ' refreshing this panel.
            If Opacity_v IsNot Nothing Then RemoveHandler Opacity_v.OpacityChanged, AddressOf OpacityChanged
            Opacity_v = value
            If Opacity_v IsNot Nothing Then AddHandler Opacity_v.OpacityChanged, AddressOf OpacityChanged
            Me.Refresh()
        End Set
    End Property
    Private Sub OpacityChanged()
        Me.Refresh()
    End Sub

    Private Background_v As New BackgroundManager
    <ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property Background() As BackgroundManager
        Get
            Return Background_v
        End Get
        Set(ByVal value As BackgroundManager)
            If Background_v IsNot Nothing Then RemoveHandler Background_v.BackgroundChanged, AddressOf BackgroundChanged
            Background_v = value
            If Background_v IsNot Nothing Then AddHandler Background_v.BackgroundChanged, AddressOf BackgroundChanged
            Me.Refresh()
        End Set
    End Property
    Private Sub BackgroundChanged()
        Me.Refresh()
        Me.Invalidate()
    End Sub


    Private Sub PaintFillColor(ByVal g As Graphics)
        ' A base BackgroundImage suppresses the colour fill entirely; PaintFillImage still runs
        ' independently.
        If Me.BackgroundImage IsNot Nothing Then Exit Sub
        ' Width and height are first reduced by the border thickness and then adjusted with
        ' Padding, so a 200x100 panel with Thick 2 starts from 198x98.
        Dim mR As RectangleF = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - Border.Thick, Me.Size.Height - Border.Thick), Me.Padding)
        Dim mGP As Drawing2D.GraphicsPath
        ' Corners are applied to the fill only for the Custom border style; every other style gets
        ' CornersProperty(0) instead of Corners.
        If Border.BorderStyle <> eBorderStyle.Custom Then mGP = AdjustRect.GetRoundedRectPath(mR, New CornersProperty(0)) Else mGP = AdjustRect.GetRoundedRectPath(mR, Corners)
        Dim mColor As Color
        ' Color.Empty means no fill colour was chosen, so the control's BackColor is used.
        If Background.FillColor.FillColor = Color.Empty Then mColor = Me.BackColor Else mColor = Background.FillColor.FillColor
        ' The fill settings receive the path bounds before any brush is built from them.
        Background.FillColor.SetFillRectangle(mGP.GetBounds)
        Select Case Background.FillColor.FillType
            Case eFillType.Solid
                If Me.Enabled Then
                    Using br As Brush = New SolidBrush(mColor)
                        g.FillPath(br, mGP)
                    End Using
                Else
                    ' Only the solid fill reacts to Enabled; the gradient branches paint the same
                    ' way when disabled.
                    Using br As Brush = New SolidBrush(TheColo.GrayTheColor(mColor))
                        g.FillPath(br, mGP)
                    End Using
                End If
            Case eFillType.GradientPath
                Using mPathGr As New Drawing2D.PathGradientBrush(mGP)
                    Dim mC As New Drawing2D.ColorBlend()
                    mC.Colors = Background.FillColor.GetFillBlend
                    mC.Positions = Background.FillColor.FillColorBlend.iPoint
                    Dim mFp = Background.FillColor.FocalPoints
                    mPathGr.FocusScales = mFp.FocusScales
                    ' CenterPoint is stored as fractions of the control size, so (0.5, 0.5) on a
                    ' 200x100 panel gives (100, 50); it scales by Width and Height, not by mR.
                    mPathGr.CenterPoint = New PointF(Me.Width * mFp.CenterPoint.X, Me.Height * mFp.CenterPoint.Y)
                    mPathGr.InterpolationColors = mC
                    g.FillPath(mPathGr, mGP)
                End Using
            Case eFillType.GradientLinear
                Select Case Background.FillColor.LinearBrushType
                    Case eLinearBrushType.GradientLinear
                        ' Both white colours have no visible effect because setting
                        ' InterpolationColors replaces them with the blend.
                        Using mPathGr As New Drawing2D.LinearGradientBrush(mR, Color.White, Color.White, Background.FillColor.FillTypeLinear)
                            Dim mC As New Drawing2D.ColorBlend
                            mC.Colors = Background.FillColor.GetFillBlend
                            mC.Positions = Background.FillColor.FillColorBlend.iPoint
                            mPathGr.InterpolationColors = mC
                            g.FillPath(mPathGr, mGP)
                        End Using
                    Case eLinearBrushType.GradientRotation
                        ' Same as the linear case, but the direction comes from a rotation angle
                        ' instead of a LinearGradientMode.
                        Using mPathGr As New Drawing2D.LinearGradientBrush(mR, Color.White, Color.White, Background.FillColor.LinearRotation)
                            Dim mC As New Drawing2D.ColorBlend
                            mC.Colors = Background.FillColor.GetFillBlend
                            mC.Positions = Background.FillColor.FillColorBlend.iPoint
                            mPathGr.InterpolationColors = mC
                            g.FillPath(mPathGr, mGP)
                        End Using

                End Select
        End Select
        ' The path is not in a Using block, so it is released here after every branch.
        mGP.Dispose()
    End Sub
    Private Sub PaintFillImage(ByVal g As Graphics)
        If Background.FillImage.Image Is Nothing Then Exit Sub
        Dim mR As RectangleF = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - Border.Thick, Me.Size.Height - Border.Thick), Me.Padding)

        ' In this mode the image drawer also gets a path built from Corners whatever the border
        ' style, unlike the colour fill.
        If Background.FillImage.DrawByGpOnly = True Then
            Using Path As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(mR, Corners)
                Background.FillImage.DrawFillImage(Me, g, mR, Path)
            End Using
        Else
            Background.FillImage.DrawFillImage(Me, g, mR)
        End If

    End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Me.Visible = False Then Exit Sub
        Me.SuspendLayout()
        PaintFillColor(e.Graphics)
        PaintFillImage(e.Graphics)
        ' The border is drawn on the same padded rectangle as the fill, inset one more pixel on
        ' each side.
        Dim mR As RectangleF = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - Border.Thick, Me.Size.Height - Border.Thick), Me.Padding)
        mR.Inflate(-1, -1)
        Border.OnPaint(e.Graphics, mR, Corners, Me.Enabled)
        ' The opacity overlay covers the whole ClientRectangle, not the padded rectangle.
        Opacity.PaintOpacity(e.Graphics, Me.ClientRectangle, Corners)
        ' The region is reset on every paint, with DesignMode passed along.
        Border.OnResetRegion(Me, Corners, Me.DesignMode)
        MyBase.OnPaint(e)
        e.Dispose()
        Me.ResumeLayout()
    End Sub
    Protected Overrides Sub OnScroll(ByVal se As System.Windows.Forms.ScrollEventArgs)
        MyBase.OnScroll(se)
        Me.Invalidate()
    End Sub

    Private Border_v As New BorderManager
    <ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property Border() As BorderManager
        Get
            Return Border_v
        End Get
        Set(ByVal value As BorderManager)
            If Border_v IsNot Nothing Then RemoveHandler Border_v.BorderChanged, AddressOf BorderChanged
            Border_v = value
            If Border_v IsNot Nothing Then AddHandler Border_v.BorderChanged, AddressOf BorderChanged
        End Set
    End Property
    Private Sub BorderChanged()
        ' The border is drawn by BorderManager, so the base border is forced off whenever border
        ' settings change.
        MyBase.BorderStyle = BorderStyle.None
        Me.Refresh()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' This shadow hides BorderStyle from the property browser, and its setter ignores assignments;
    ''' only BorderChanged writes the base value.
    ''' </summary>
    <Browsable(False)> Public Shadows Property BorderStyle() As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            ' Don't delete this code, this code prevents to change borderstyle property to visible in property browser 

        End Set
    End Property

    ''' <summary>
    ''' The radius of 10 here must match DefaultCorners, because ResetCorners and
    ''' ShouldSerializeCorners compare against that method.
    ''' </summary>
    Private _Corners As New CornersProperty(10)
    <ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Appearance"), Description("Get or Set the Corner Radii")> Public Property Corners() As CornersProperty
        Get
            Return _Corners
        End Get
        Set(ByVal value As CornersProperty)
            _Corners = value
            Me.Invalidate()
        End Set
    End Property
    Private Function DefaultCorners() As CornersProperty
        Return New CornersProperty(10)
    End Function
    Public Sub ResetCorners()
        Corners = DefaultCorners()
    End Sub
    Private Function ShouldSerializeCorners() As Boolean
        ' This depends on CornersProperty.Equals, and it keeps the designer from serialising
        ' Corners while they equal the default.
        Return Not _Corners.Equals(DefaultCorners())
    End Function

    Private AlphaByParentImage_v As Boolean = False
    <System.ComponentModel.DefaultValueAttribute(False)> Public Property AlphaByParentImage() As Boolean
        Get
            Return AlphaByParentImage_v
        End Get
        Set(ByVal Value As Boolean)
            ' Changing this flag does not invalidate, so the new background mode appears on the
            ' next paint.
            If AlphaByParentImage_v = Value Then Exit Property
            AlphaByParentImage_v = Value
        End Set
    End Property
    Private Sub PaintBackgroundByParentImage(ByVal e As PaintEventArgs)
        If AlphaByParentImage = False Then Exit Sub
        If Me.Visible = False Then Exit Sub
        If Me.Parent Is Nothing Then Exit Sub
        ' Each visible sibling that overlaps the panel is drawn into a parent-sized bitmap at its
        ' own bounds, and the bitmap is then drawn offset by the panel's location. A panel at (50,
        ' 30) therefore draws the bitmap at (-50, -30), and sibling pixels land in panel
        ' coordinates. The parent's own background is not drawn.
        For Each ctl As Control In Me.Parent.Controls
            If ctl.Visible Then
                If ctl.Bounds.IntersectsWith(Me.Bounds) Then
                    ' Skipping itself keeps the panel from drawing itself into its own background.
                    If ctl Is Me Then Continue For
                    Using bmp As New Bitmap(Me.Parent.Width, Me.Parent.Height)
                        ctl.DrawToBitmap(bmp, ctl.Bounds)
                        e.Graphics.DrawImage(bmp, 0 - Me.Left, 0 - Me.Top)
                    End Using
                End If
            End If
        Next
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        If AlphaByParentImage = False Then
            MyBase.OnPaintBackground(pevent)
            Exit Sub
        End If
        PaintBackgroundByParentImage(pevent)
    End Sub

    ''' <summary>
    ''' The two scroll visibility flags are combined into one ScrollBars value; IIf returns Object,
    ''' which is converted back on return.
    ''' </summary>
    Public Function GetVisibleScrollbars() As ScrollBars
        Dim mH As Boolean = HorizontalScroll.Visible
        Dim mV As Boolean = VerticalScroll.Visible
        If mH Then
            Return IIf(mV = True, ScrollBars.Both, ScrollBars.Horizontal)
        Else
            Return IIf(mV = True, ScrollBars.Vertical, ScrollBars.None)
        End If
    End Function


End Class
End Namespace
