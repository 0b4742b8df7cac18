' Draws a Windows Forms button entirely in its own paint code, stacking these layers: a shaped
' background, optional cached glass bitmaps with an animated glow, a border, a side image, the
' image, shadowed text, a click overlay and a small colour box. OnPaint calls its helpers in a
' fixed order, and they share per-paint fields: ButtonArea, TextArea and Imagept. SetImageAndText
' therefore has to run before the image and text are painted. Glass backgrounds are rendered ahead
' of time into a list of bitmaps indexed by state constants, and a 30 ms timer steps through the
' glow frames while the pointer hovers. Checked and click-maintained modes swap fore colour, image
' and text, and they coordinate with sibling xButton controls on the same parent, including
' building a combined filter string from their checked states.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace HisabSys.Controls
#Region " xButton "
    ''' <summary>
    ''' The control derives from Button but takes over all painting, and it borrows Button's toolbox
    ''' bitmap. The FlatAppearance, FlatStyle and UseVisualStyleBackColor members are hidden from
    ''' the designer further down.
    ''' </summary>
    <ToolboxBitmap(GetType(Button))> _
    <ToolboxItem(True)> _
    <ToolboxItemFilter("System.Windows.Forms")> _
    <Description("The Button control used by Soldalix Systems Pvt.")> _
    Public Class xButton
        Inherits Button
        '
        ' ================================================================= xButton " Fields Region "
        '
        '========================================================= Draw
        Private MouseDrawState As FillColorManager.eMouseDrawState = FillColorManager.eMouseDrawState.Up
        ''' <summary>
        ''' Set to 1 by SetImageAndText while MouseDrawState is Down and added to the Y of both text
        ''' and image, so the content sinks one pixel; otherwise it is 0.
        ''' </summary>
        Private PressedOffset As Integer = 0
        ''' <summary>
        ''' Top-left point where PaintImage draws the Image when ImageSizeApply is on.
        ''' SetImageAndText recomputes it on every paint.
        ''' </summary>
        Private Imagept As PointF
        ''' <summary>
        ''' Recomputed at the start of each OnPaint from the client size minus one pixel, adjusted
        ''' by Padding. GetPath, PaintBorder, the glow rectangle and CreateBackgroundFrame all read
        ''' it, so a CreateFrames call made from a property setter uses the value left by the last
        ''' paint. Before the first paint that value is empty, and the bitmap size is then clamped
        ''' to 1x1.
        ''' </summary>
        Private ButtonArea As RectangleF
        ''' <summary>
        ''' Rectangle the text and its shadow are drawn into. SetImageAndText derives it from
        ''' ButtonArea, TextMargin, the image/text relation and TextAlignAdjust.
        ''' </summary>
        Private TextArea As RectangleF
        ''' <summary>
        ''' Intermediate image slot that SetImageAndText uses only to size the image alignment for
        ''' the before/after relations.
        ''' </summary>
        Private ImageArea As RectangleF
        ''' <summary>
        ''' Space reserved for the image during layout: ImageSize when an Image is set, otherwise
        ''' 0x0, so a button without an image lays its text out across the full width.
        ''' </summary>
        Private ImageSizeUse As Size
        ''' <summary>
        ''' Holds the side image bounds from the alignment step, before PaintSideImage adds
        ''' SideImageAlignAdjust.
        ''' </summary>
        Private rectSideImage As Rectangle
        '========================================================= Button
        Private _Corners As New CornersProperty(CShort(framesCount))
        ''' <summary>
        ''' The fill manager receives this control. Its FillColorChanged event is wired to OnChanged
        ''' in the constructor, so fill edits repaint the control and, with glass on, rebuild the
        ''' cached frames.
        ''' </summary>
        Private FillColor_v As New FillColorManager(Me)
        ''' <summary>
        ''' The border settings read by PaintBorder. Its BorderChanged event is also routed to
        ''' OnChanged.
        ''' </summary>
        Private Border_v As New BorderManagerxButton
        ''' <summary>
        ''' Selects the outline used by GetPath, the glass background, the glow clip and the shine
        ''' shape; any change has to rebuild the glass frames.
        ''' </summary>
        Private _Shape As ZENVAREX.eShape = ZENVAREX.eShape.Rectangle
        ''' <summary>
        ''' Inset applied to ButtonArea to produce TextArea in every text/image relation.
        ''' </summary>
        Private _TextMargin As New Padding(2)
        Private _TextImageRelation As TextImageRelation = TextImageRelation.Overlay
        Private _TextShadowShow As Boolean = True
        Private _TextShadow As Color = Color.MidnightBlue
        ''' <summary>
        ''' Offset added to TextArea after all layout, as the last step of SetImageAndText. Positive
        ''' X moves text right and positive Y moves it down.
        ''' </summary>
        Private TextAlignAdjust_v As New Point(0, 0)
        ''' <summary>
        ''' Used for layout whenever an Image exists. The image is only drawn at this size when
        ''' ImageSizeApply is on; otherwise the helper button draws it at its natural size.
        ''' </summary>
        Private _ImageSize As New Size(16, 16)
        ''' <summary>
        ''' Disposed together with the control, so an Image assigned here should not be shared with
        ''' other controls that outlive it.
        ''' </summary>
        Private _SideImage As Image = Nothing
        ''' <summary>
        ''' Overwritten with the image's own size whenever a non-null SideImage is assigned, so a
        ''' custom size must be set after the image.
        ''' </summary>
        Private _SideImageSize As New Size(48, 48)
        ''' <summary>
        ''' True paints the side image before the glass foreground and text; false paints it after
        ''' the text, on top.
        ''' </summary>
        Private _SideImageBehindText As Boolean = True
        ''' <summary>
        ''' Alignment of the side image within the whole control size, not within ButtonArea.
        ''' </summary>
        Private _SideImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
        ''' <summary>
        ''' Added to the aligned side image position. ColorBoxAlignAdjust, by contrast, is
        ''' subtracted.
        ''' </summary>
        Private SideImageAlignAdjust_v As New Point(0, 0)
        '========================================================= Tooltip
        Private Tooltip_v As New TooltipManager
        '============================================================== xButton - Glass Effect
        Private GlassEffect_v As Boolean = True
        ''' <summary>
        ''' Chooses which colour GetGlassColor returns as the base tint of the glass background and
        ''' of the non-glass fallback fill.
        ''' </summary>
        Private GlassColor_v As eGlassColor = eGlassColor.FillColorC

        '-- ColorBox
        Private ColorBox_v As Boolean = False
        ''' <summary>
        ''' Pen colour for the colour box outline and for the cross drawn when checked.
        ''' </summary>
        Private ColorBoxBorder_v As Color = Color.Black
        ''' <summary>
        ''' Width and height of the colour box. PaintColorBox raises a value of zero or below by one
        ''' when drawing but still aligns with the original size.
        ''' </summary>
        Private ColorBoxSize_v As New Size(10, 10)
        ''' <summary>
        ''' Corner or edge of the whole control where the colour box is placed.
        ''' </summary>
        Private _ColorBoxAlign As ContentAlignment = ContentAlignment.BottomRight
        ''' <summary>
        ''' Subtracted from the aligned position, so (3, 2) moves the box 3 pixels left and 2 pixels
        ''' up.
        ''' </summary>
        Private ColorBoxAlignAdjust_v As New Point(0, 0)
        ''' <summary>
        ''' When true, a checked button shows a cross over its colour box.
        ''' </summary>
        Private ColorBoxChecked_v As Boolean = True
        ''' <summary>
        ''' Number of pixels each cross line extends past the box corners; 0 keeps the cross inside
        ''' the box.
        ''' </summary>
        Private ColorBoxExtend_v As Integer = 0
        ''' <summary>
        ''' Source colour for the box fill, resolved through GetGlassColor. It is kept equal to
        ''' GlassColor while GlassAndColorBoxMatched is on.
        ''' </summary>
        Private ColorBoxFill_v As eGlassColor = eGlassColor.FillColorC
        ''' <summary>
        ''' Only takes effect when GlassColor or ColorBoxFill selects eGlassColor.ColorBoxColor.
        ''' </summary>
        Private ColorBoxColor_v As Color = Color.Empty

        ''' <summary>
        ''' When not Empty, the shape path is filled with this colour before any glass or gradient
        ''' layer. A disabled button uses a lightened version.
        ''' </summary>
        Private BackColorOfGp_v As Color = Color.Empty
        ''' <summary>
        ''' Switches image drawing between PaintImage (scaled to ImageSize) and the helper button
        ''' (natural size).
        ''' </summary>
        Private ImageSizeApply_v As Boolean = False

        ''' <summary>
        ''' Serves both as the default side image opacity and as the upper bound the setter accepts;
        ''' the value is treated as a percentage.
        ''' </summary>
        Private Const BT_ALPHA As Byte = 100
        ''' <summary>
        ''' Percentage opacity for the side image; PaintSideImage divides it by 100 into the colour
        ''' matrix alpha.
        ''' </summary>
        Private SideImageAlpha_v As Byte = BT_ALPHA
        ''' <summary>
        ''' Extra string drawn at TextSideLoc with TextSideFont and TextSideColor on every paint,
        ''' independent of the main text layout.
        ''' </summary>
        Private TextSide_v As String = ""
        ''' <summary>
        ''' Disposed with the control, like any font later assigned to TextSideFont.
        ''' </summary>
        Private TextSideFont_v As New Font("Arial", 8, FontStyle.Regular)
        Private TextSideColor_v As Color = Color.DarkKhaki
        Private TextSideLoc_v As New Point(0, 0)
        ''' <summary>
        ''' The neutral fore colour restored when neither a remembered colour nor a click or check
        ''' colour applies. The constructor copies it into ForeColor.
        ''' </summary>
        Private ForeColorStandard_v As Color = Color.White
        ''' <summary>
        ''' When true, clicking keeps the button in the IsClicked state and clears IsClicked on
        ''' sibling xButtons that also have this flag, giving radio-like exclusivity.
        ''' </summary>
        Private IsClickMaintain_v As Boolean = False
        ''' <summary>
        ''' Fore colour applied while IsClicked is true.
        ''' </summary>
        Private IsClickForeColor_v As Color = Color.Red
        ''' <summary>
        ''' Colour of the translucent overlay filled over the shape while IsClicked is true.
        ''' </summary>
        Private IsClickBackColor_v As Color = Color.Red
        ''' <summary>
        ''' Default opacity for the click overlay, on the 0 to 255 alpha scale that Color.FromArgb
        ''' uses.
        ''' </summary>
        Private Const DEFAULT_ALPHA As Byte = 50
        Private IsClickBackAlpha_v As Byte = DEFAULT_ALPHA
        ''' <summary>
        ''' The click-maintained state. Only its property setter reacts to changes, recolouring the
        ''' text and clearing siblings.
        ''' </summary>
        Private IsClicked_v As Boolean = False
        '---- Checked
        Private CheckedSupport_v As Boolean = False
        ''' <summary>
        ''' Can only become true while CheckedSupport is on. Turning CheckedSupport off forces it
        ''' back to false.
        ''' </summary>
        Private Checked_v As Boolean = False
        ''' <summary>
        ''' Fore colour applied while checked. It takes priority over the click colour when
        ''' IsClicked is cleared.
        ''' </summary>
        Private CheckedForeColor_v As Color = Color.YellowGreen
        ''' <summary>
        ''' Assigned to Image when the button becomes checked, if it is set.
        ''' </summary>
        Private CheckedImage_v As Image = Nothing
        ''' <summary>
        ''' Assigned to Image when the button becomes unchecked. If it is Nothing, Image is cleared
        ''' instead.
        ''' </summary>
        Private CheckedImageNot_v As Image = Nothing
        ''' <summary>
        ''' When on, checking replaces Text with CheckedText and unchecking restores the saved
        ''' original text.
        ''' </summary>
        Private CheckedTextSupport_v As Boolean = False
        Private CheckedText_v As String = ""
        ''' <summary>
        ''' Join word placed before this button's filter when GetMultiFilter appends it after
        ''' another filter.
        ''' </summary>
        Private CheckedFilterJoin_v As eFilterJoin = eFilterJoin.OR
        ''' <summary>
        ''' Filter fragment this button contributes to GetMultiFilter while it is checked; an empty
        ''' value contributes nothing.
        ''' </summary>
        Private CheckedFilter_v As String = ""
        ''' <summary>
        ''' Despite its name, holds a ForeColor value remembered the first time the button is
        ''' checked or clicked. Once it is non-Empty it is never overwritten, so it keeps the
        ''' earliest colour.
        ''' </summary>
        Private _BeforeCheckedColor As Color = Color.Empty
        ''' <summary>
        ''' Original Text saved before CheckedText replaces it. It is written only while it is still
        ''' empty.
        ''' </summary>
        Private _Text2 As String = ""

        '
        ' ================================================================= xButton " Addition Region "
        '
        '============================================================== xButton - Dispose
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Only on explicit disposal are the owned images, tooltip manager, side font, helper
            ' button with its parent, timer and cached frames disposed.
            If (disposing) Then
                ' Release managed resources here
                If Not _SideImage Is Nothing Then _SideImage.Dispose()
                If Not Tooltip_v Is Nothing Then Tooltip_v.Dispose()
                If Not TextSideFont_v Is Nothing Then TextSideFont_v.Dispose()
                If Not CheckedImage_v Is Nothing Then CheckedImage_v.Dispose()
                If Not CheckedImageNot_v Is Nothing Then CheckedImageNot_v.Dispose()
                ' The helper button's TransparentControl parent is disposed first, and disposing a
                ' parent control also disposes its child controls.
                If Not _imageButton Is Nothing AndAlso Not _imageButton.Parent Is Nothing Then _imageButton.Parent.Dispose()
                If Not _imageButton Is Nothing Then _imageButton.Dispose()
                If Not timer Is Nothing Then timer.Dispose()
                ' Disposes every cached glass bitmap but keeps the empty list.
                DestroyFrames()
            End If
            ' Release unmanaged resources here
            _SideImage = Nothing
            ' Cleared on both the disposing and finalizer paths so the control no longer
            ' references these objects after disposal.
            Tooltip_v = Nothing
            TextSideFont_v = Nothing
            CheckedImage_v = Nothing
            CheckedImageNot_v = Nothing
            _imageButton = Nothing
            MyBase.Dispose(disposing)
        End Sub
        '
        ' ================================================================= xButton " Initialization Region "
        '
        '============================================================== xButton - New
        Public Sub New()
            MyBase.New()

            ' UserPaint with AllPaintingInWmPaint makes OnPaint the only painter. The
            ' double-buffer flags avoid flicker, ResizeRedraw repaints on every size change, and
            ' SupportsTransparentBackColor allows a transparent BackColor.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            Me.SetStyle(ControlStyles.Opaque, False)

            ' Default size 90x25; OnPaint then starts from an 89x24 ButtonArea before Padding.
            Me.Size = New Size(90, 25)
            ' Goes through the ForeColorStandard property, so the initial colour is white.
            Me.ForeColor = Me.ForeColorStandard

            Me.Font = New Font("Arial", 10, FontStyle.Bold)

            ' Goes through the Corners setter. Its CreateFrames call returns early because no
            ' window handle exists yet, so no bitmaps are built during construction.
            Me.Corners = New CornersProperty(2)
            ' Fill and border edits both funnel into OnChanged, which repaints and, with glass on,
            ' rebuilds the frames.
            AddHandler FillColor.FillColorChanged, New FillColorManager.FillColorChangedEventHandler(AddressOf OnChanged)
            AddHandler Border.BorderChanged, New BorderManager.BorderChangedEventHandler(AddressOf OnChanged)
            ' Reapplies the tooltip to this control whenever the tooltip manager reports a change.
            AddHandler Tooltip.TooltipChanged, New TooltipManager.TooltipChangedEventHandler(AddressOf TooltipChanged)

            ' At 30 ms per tick, a full fade across the 10 animation frames takes about 300 ms,
            ' matching animationLength.
            Me.timer.Interval = 30
        End Sub

        '
        ' ================================================================= xButton " Public Properties "
        '
        '============================================================== xButton - Corners
        <Description("Get or Set the Corner Radii")> _
        <Category("Appearance")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Shadows Property Corners() As CornersProperty
            Get
                ' Returns the live object, so edits made inside it do not pass through the setter
                ' and do not rebuild the frames.
                Return _Corners
            End Get
            Set(ByVal value As CornersProperty)
                ' Compares references only. Reassigning the same instance after changing it inside
                ' does nothing.
                If _Corners Is value Then Exit Property
                _Corners = value
                Me.Invalidate()
                ' The cached glass bitmaps embed the shape outline, so new radii require
                ' rebuilding them.
                CreateFrames()
            End Set
        End Property

        ''' <summary>
        ''' A fresh instance per call, so the Equals check in ShouldSerializeCorners compares by
        ''' value rather than identity.
        ''' </summary>
        Private Function DefaultCorners() As CornersProperty
            Return New CornersProperty(CShort(framesCount))
        End Function

        ''' <summary>
        ''' The designer calls ResetCorners and ShouldSerializeCorners by naming convention to
        ''' decide what to reset and write out.
        ''' </summary>
        Public Sub ResetCorners()
            Corners = DefaultCorners()
        End Sub

        Private Function ShouldSerializeCorners() As Boolean
            ' Relies on CornersProperty.Equals comparing the radii; only a value differing from
            ' the framesCount-based default is serialized.
            Return Not _Corners.Equals(DefaultCorners())
        End Function

        '============================================================== xButton - FillColor
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property FillColor() As FillColorManager
            Get
                Return FillColor_v
            End Get
            Set(ByVal value As FillColorManager)
                ' Only the manager created with the control is wired to OnChanged in the
                ' constructor; this setter just refreshes.
                FillColor_v = value
                Me.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Refresh paints immediately, Invalidate queues another paint, and the glass frames are
        ''' rebuilt only when GlassEffect is on, since otherwise OnPaint draws the fill directly.
        ''' </summary>
        Private Sub OnChanged()
            Me.Refresh()
            Me.Invalidate()
            If (GlassEffect) Then CreateFrames()
        End Sub

        '============================================================== xButton - Border
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Shadows Property Border() As BorderManagerxButton
            Get
                Return Border_v
            End Get
            Set(ByVal value As BorderManagerxButton)
                ' Replaces the border manager and repaints at once.
                Border_v = value
                Me.Refresh()
            End Set
        End Property

        '============================================================== xButton - Shape
        <Category("Appearance CButton"), Description("The Shape of the Button as eShape choices (Ellipse, Rectangle, and Triangles)"), _
        DefaultValue(GetType(ZENVAREX.eShape), "Rectangle")> _
        Public Property Shape() As ZENVAREX.eShape
            Get
                Return _Shape
            End Get
            Set(ByVal value As ZENVAREX.eShape)
                ' Invalidate runs before CreateFrames, but the queued paint happens after the
                ' setter returns, so it sees the rebuilt frames.
                _Shape = value
                Me.Invalidate()
                If (GlassEffect) Then CreateFrames()
            End Set
        End Property

        '============================================================== xButton - Text Margins
        <Category("Appearance CButton"), Description("Get or Set the margion between the text and the button edge"), _
         DefaultValue(GetType(Padding), "2,2,2,2")> _
         Public Property TextMargin() As Padding
            Get
                Return _TextMargin
            End Get
            Set(ByVal value As Padding)
                ' Padding is a structure, so a copy is stored; changing a member of the returned
                ' value has no effect until it is assigned back.
                _TextMargin = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - TextImageRelation
        <Category("Appearance CButton"), Description("Get or Set the Relationship of the Text to the Image"), _
         DefaultValue(GetType(TextImageRelation), "Overlay")> _
         Public Property TextImageRelation() As TextImageRelation
            Get
                Return _TextImageRelation
            End Get
            Set(ByVal value As TextImageRelation)
                ' Read by SetImageAndText to pick a layout and copied to the helper button each
                ' glass paint.
                _TextImageRelation = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - TextShadowShow
        <Category("Appearance CButton"), Description("Get or Set if the Text has a shadow"), _
         DefaultValue(True)> _
        Public Property TextShadowShow() As Boolean
            Get
                Return _TextShadowShow
            End Get
            Set(ByVal value As Boolean)
                ' Read by PaintTextShadow; false skips the offset shadow pass entirely.
                _TextShadowShow = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - TextShadow
        <Category("Appearance CButton"), Description("Get or Set the color of the Shadow Text"), _
         DefaultValue(GetType(Color), "MidnightBlue")> _
         Public Property TextShadow() As Color
            Get
                Return _TextShadow
            End Get
            Set(ByVal value As Color)
                ' Used as is when enabled; a disabled button draws the shadow in FillColor's
                ' greyed version of it.
                _TextShadow = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - TextAlignAdjust
        <DefaultValue(GetType(Point), "0, 0")> _
        Public Property TextAlignAdjust() As Point
            Get
                Return TextAlignAdjust_v
            End Get
            Set(ByVal value As Point)
                ' Skips the repaint when the offset is unchanged.
                If TextAlignAdjust_v = value Then Exit Property
                TextAlignAdjust_v = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - ImageSize
        <Description("Get or Set the Size of the Image"), _
         DefaultValue(GetType(Size), "16, 16")> _
        Public Property ImageSize() As Size
            Get
                Return _ImageSize
            End Get
            Set(ByVal value As Size)
                ' Changes only the layout reservation and PaintImage's scaling; the helper button
                ' ignores it.
                _ImageSize = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - SideImage: Image
        <Description("Get or Set the Side Image"), _
         DefaultValue(GetType(Image), "Nothing")> _
         Public Property SideImage() As Image
            Get
                Return _SideImage
            End Get
            Set(ByVal value As Image)
                ' The previous side image is not disposed here; Dispose only releases the image
                ' assigned at that time.
                _SideImage = value
                If Not value Is Nothing Then
                    ' Replaces SideImageSize with the image's natural size, e.g. a 64x64 image
                    ' resets a previous 32x32 setting.
                    _SideImageSize = value.Size
                End If
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - SideImageSize: Size
        <Description("Get or Set the Size of the Side Image"), _
         DefaultValue(GetType(Size), "48, 48")> _
        Public Property SideImageSize() As Size
            Get
                Return _SideImageSize
            End Get
            Set(ByVal value As Size)
                ' PaintSideImage scales the whole source image into this size.
                _SideImageSize = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - SideImageBehindText: Boolean
        <Description("Get or Set if the Side Image is in front or behind the Text"), _
        DefaultValue(True)> _
        Public Property SideImageBehindText() As Boolean
            Get
                Return _SideImageBehindText
            End Get
            Set(ByVal value As Boolean)
                ' Decides whether PaintSideImage runs before the glass foreground or after the
                ' text.
                _SideImageBehindText = value
                Me.Invalidate()
            End Set
        End Property
        '============================================================== xButton - SideImageAlign: ContentAlignment
        <Description("Get or Set the Side Image Alignment"), _
        DefaultValue(GetType(ContentAlignment), "MiddleLeft")> _
        Public Property SideImageAlign() As ContentAlignment
            Get
                Return _SideImageAlign
            End Get
            Set(ByVal value As ContentAlignment)
                ' Fed to the alignment helper together with the full control size and
                ' SideImageSize on every paint.
                _SideImageAlign = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - SideImageAlignAdjust
        <DefaultValue(GetType(Point), "0, 0")> _
        Public Property SideImageAlignAdjust() As Point
            Get
                Return SideImageAlignAdjust_v
            End Get
            Set(ByVal value As Point)
                ' Skips the repaint when the offset is unchanged.
                If SideImageAlignAdjust_v = value Then Exit Property
                SideImageAlignAdjust_v = value
                Me.Invalidate()
            End Set
        End Property

        '============================================================== xButton - Tooltip
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Tooltip() As TooltipManager
            Get
                Return Tooltip_v
            End Get
            Set(ByVal value As TooltipManager)
                ' Replaces the manager without reconnecting TooltipChanged, then repaints.
                Tooltip_v = value
                Me.Refresh()
            End Set
        End Property
        <DefaultValue("")> _
        Public Property TooltipText() As String
            Get
                ' Reads through to whatever manager Tooltip currently holds.
                Return Tooltip.Text
            End Get
            Set(ByVal value As String)
                ' Skips the write when unchanged.
                If Tooltip.Text = value Then Exit Property
                Tooltip.Text = value
            End Set
        End Property

        <DefaultValue(False)> _
         Public Property TooltipOn() As Boolean
            Get
                ' Mirrors the manager's ModeOn flag.
                Return Tooltip.ModeOn
            End Get
            Set(ByVal value As Boolean)
                ' Skips the write when unchanged.
                If Tooltip.ModeOn = value Then Exit Property
                Tooltip.ModeOn = value
            End Set
        End Property

        Private Sub TooltipChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Lets the manager attach its current text and mode to this control.
            Tooltip.SetToolTip(Me)
        End Sub
        '
        ' ================================================================= xButton " Drawings Region "
        '
        '================================================================== xButton - ColorBox
        '-- GlassEffect
        <DefaultValue(True)> _
        Public Property GlassEffect() As Boolean
            Get
                Return GlassEffect_v
            End Get
            Set(ByVal value As Boolean)
                ' The setter does not rebuild frames. OnPaint destroys them when glass is off and
                ' DrawButtonBackgroundFromBuffer recreates them when the list is empty.
                If GlassEffect_v = value Then Exit Property
                GlassEffect_v = value
                Me.Invalidate()
            End Set
        End Property

        ' -- GlassColor
        <DefaultValue(GetType(eGlassColor), "FillColorC")> _
         Public Property GlassColor() As eGlassColor
            Get
                Return GlassColor_v
            End Get
            Set(ByVal value As eGlassColor)
                ' Skips the work when the value is unchanged.
                If GlassColor_v = value Then Exit Property
                GlassColor_v = value
                ' While matched, changing GlassColor to FillColorA also sets ColorBoxFill to
                ' FillColorA, through ColorBoxFill's own setter.
                If GlassAndColorBoxMatched Then
                    If Me.GlassColor <> Me.ColorBoxFill Then
                        Me.ColorBoxFill = Me.GlassColor
                    End If
                End If
                Me.Invalidate()
                ' The base tint is baked into the cached bitmaps, so they are rebuilt.
                CreateFrames()
            End Set
        End Property

        '-- ColorBox
        <DefaultValue(False)> _
        Public Property ColorBox() As Boolean
            Get
                Return ColorBox_v
            End Get
            Set(ByVal value As Boolean)
                ' Skips the repaint when unchanged.
                If ColorBox_v = value Then Exit Property
                ColorBox_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Color), "Black")> _
        Public Property ColorBoxBorder() As Color
            Get
                Return ColorBoxBorder_v
            End Get
            Set(ByVal value As Color)
                ' Skips the repaint when unchanged.
                If ColorBoxBorder_v = value Then Exit Property
                ColorBoxBorder_v = value
                Me.Invalidate()
            End Set
        End Property
        <DefaultValue(GetType(Size), "10, 10")> _
         Public Property ColorBoxSize() As Size
            Get
                Return ColorBoxSize_v
            End Get
            Set(ByVal value As Size)
                ' Skips the repaint when unchanged.
                If ColorBoxSize_v = value Then Exit Property
                ColorBoxSize_v = value
                Me.Invalidate()
            End Set
        End Property

        <Description("Get or Set the ColorBox Alignment"), _
        DefaultValue(GetType(ContentAlignment), "BottomRight")> _
        Public Property ColorBoxAlign() As ContentAlignment
            Get
                Return _ColorBoxAlign
            End Get
            Set(ByVal value As ContentAlignment)
                ' PaintColorBox reads this on every paint; no frames depend on it.
                _ColorBoxAlign = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Point), "0, 0")> _
        Public Property ColorBoxAlignAdjust() As Point
            Get
                Return ColorBoxAlignAdjust_v
            End Get
            Set(ByVal value As Point)
                ' Skips the repaint when unchanged.
                If ColorBoxAlignAdjust_v = value Then Exit Property
                ColorBoxAlignAdjust_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(True)> _
        Public Property ColorBoxChecked() As Boolean
            Get
                Return ColorBoxChecked_v
            End Get
            Set(ByVal value As Boolean)
                ' Skips the repaint when unchanged.
                If ColorBoxChecked_v = value Then Exit Property
                ColorBoxChecked_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(0)> _
        Public Property ColorBoxExtend() As Integer
            Get
                Return ColorBoxExtend_v
            End Get
            Set(ByVal value As Integer)
                ' Skips the repaint when unchanged.
                If ColorBoxExtend_v = value Then Exit Property
                ColorBoxExtend_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(eGlassColor), "FillColorC")> _
        Public Property ColorBoxFill() As eGlassColor
            Get
                Return ColorBoxFill_v
            End Get
            Set(ByVal value As eGlassColor)
                ' While matched, any requested value is replaced by GlassColor. Setting
                ' ColorBoxFill to BackColor with GlassColor at FillColorC therefore stores
                ' FillColorC.
                If GlassAndColorBoxMatched Then
                    If Me.GlassColor <> value Then
                        value = Me.GlassColor
                    End If
                End If
                ColorBoxFill_v = value
                Me.Invalidate()
                ' Rebuilds the frames, although GetGlassColor is called with GlassColor for the
                ' glass and ColorBoxFill only feeds the box.
                CreateFrames()
            End Set
        End Property

        <DefaultValue(GetType(Color), "Empty")> _
         Public Property ColorBoxColor() As Color
            Get
                Return ColorBoxColor_v
            End Get
            Set(ByVal value As Color)
                ' Skips the work when unchanged; otherwise repaints and rebuilds the frames, which
                ' matter when GlassColor selects ColorBoxColor.
                If ColorBoxColor_v = value Then Exit Property
                ColorBoxColor_v = value
                Me.Invalidate()
                CreateFrames()
            End Set
        End Property

        '================================================================== Multi Selection
        Public Function GetControlsChecked() As Control()
            ' Two passes over the parent's controls: the first counts visible controls whose exact
            ' type is xButton (this one included) with CheckedSupport on, and the second fills an
            ' array of that size in Controls order. It returns Nothing, not an empty array, when
            ' there is no parent or no match. Subclasses of xButton fail the exact type test.
            Dim allControls As Control() = Nothing
            If Me.Parent IsNot Nothing Then
                Dim setCC As Integer = 0
                Dim ctrl As Control
                For i As Integer = 0 To Me.Parent.Controls.Count - 1
                    ctrl = Me.Parent.Controls(i)
                    If ctrl.Visible Then
                        If ctrl.GetType Is (New xButton).GetType Then
                            If CType(ctrl, xButton).CheckedSupport = True Then
                                setCC += 1
                            End If
                        End If
                    End If

                Next
                ' The array is sized from the first pass and the counter is reused as the write
                ' index in the second.
                If setCC > 0 Then
                    ReDim allControls(setCC - 1)
                    setCC = 0
                    For i As Integer = 0 To Me.Parent.Controls.Count - 1
                        ctrl = Me.Parent.Controls(i)
                        If ctrl.Visible Then
                            If ctrl.GetType Is (New xButton).GetType Then
                                If CType(ctrl, xButton).CheckedSupport = True Then
                                    allControls(setCC) = ctrl
                                    setCC += 1
                                End If
                            End If
                        End If
                    Next
                End If

            End If
            Return allControls
        End Function

        '================================================================== xButton - GetPath
        Private Function GetPath() As GraphicsPath
            ' Builds the outline from the current ButtonArea, so it is only accurate after OnPaint
            ' has set that field. Each call returns a new path the caller must dispose.
            Return AdjustRect.GetShapedPath(_Shape, ButtonArea, Corners)
        End Function

        '================================================================== xButton - GetMeAsImage
        Public Function GetMeAsImage() As Image
            ' Delegates to a shared helper that renders this control into an image.
            Dim meImage As Image = ZENVAREX.Images.CreateBackgroundFrame(Me)
            Return meImage
        End Function

        '================================================================== xButton - OnPaint
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The region is reset to the full client rectangle on a paint when it differs. PaintBorder may
            ' narrow it again to the shape when the border clips by region.
            Using fullRegion As New Region(Me.ClientRectangle)
                ' A new Region is assigned only when the current one differs; fullRegion is
                ' disposed at End Using and cannot be kept.
                If Me.Region Is Nothing OrElse Not Me.Region.Equals(fullRegion, e.Graphics) Then Me.Region = New Region(Me.ClientRectangle)
            End Using
            '
            '--------------------------------------------------------------------------- Initialize and Calculate CButton
            '
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' ClearType grid fitting applies to the DrawString calls for the shadow, side text and
            ' main text.
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            ' Starts from the client size minus one pixel in each dimension, e.g. (0, 0, 89, 24)
            ' for the default 90x25 button, and is then adjusted by Padding through
            ' AdjustRect.Rect.
            ButtonArea = AdjustRect.Rect(New RectangleF(0, 0, Me.Size.Width - 1, Me.Size.Height - 1), Me.Padding)
            '
            Dim mainPath As GraphicsPath = GetPath()
            ' Gives the fill manager the shape bounds for the current paint.
            FillColor.SetFillRectangle(mainPath.GetBounds)
            ' The extra background goes under everything else and is skipped entirely while
            ' BackColorOfGp is Empty.
            If BackColorOfGp <> Color.Empty Then
                If Me.Enabled Then
                    Using fillBrush = New SolidBrush(BackColorOfGp)
                        e.Graphics.FillPath(fillBrush, mainPath)
                    End Using
                Else
                    ' A disabled button fills with a lightened variant of BackColorOfGp.
                    Using fillBrush = New SolidBrush(LighterColor(BackColorOfGp, 100))
                        e.Graphics.FillPath(fillBrush, mainPath)
                    End Using
                End If
            End If
            ' The glass path blits a cached bitmap for the current state. The non-glass path
            ' destroys any cached frames and renders the FillColor fill anew on every paint.
            If GlassEffect Then
                DrawButtonBackgroundFromBuffer(e.Graphics)
            Else
                DestroyFrames()
                NoGlassEffectBackgroundFrame(e.Graphics)
            End If
            '
            '--------------------------------------------------------------------------- Draw CButton
            '
            PaintBorder(e.Graphics)
            '
            Dim sideImageRect As PointF = StringAlign.GetPointF(SideImageAlign, Me.Size, SideImageSize)
            rectSideImage = New Rectangle(sideImageRect.X, sideImageRect.Y, SideImageSize.Width, SideImageSize.Height)
            ' Behind-text mode draws the side image before the glass foreground, so the helper
            ' button's image and the text paint over it.
            If SideImageBehindText Then PaintSideImage(e.Graphics, sideImageRect)
            '
            If GlassEffect Then
                ' Lets a hidden standard Button paint its image with the same alignment rules,
                ' then draws the focus rectangle.
                DrawForegroundFromButton(e)
                DrawButtonForeground(e.Graphics)
            End If

            ' The remaining helpers run in a fixed order. SetImageAndText computes TextArea and
            ' Imagept, PaintImage and the shadow depend on them, and the main text is drawn last
            ' so it sits on top of its shadow.
            SetImageAndText(e.Graphics)
            PaintImage(e.Graphics)
            PaintTextShadow(e.Graphics)
            PaintText(e.Graphics)
            If SideImageBehindText = False Then
                PaintSideImage(e.Graphics, sideImageRect)
            End If
            ' The click overlay fills the same path at IsClickBackAlpha opacity. The Using block
            ' disposes mainPath in this branch and the Else disposes it explicitly, so it is
            ' released exactly once either way.
            If IsClicked Then
                Using TemppenB As GraphicsPath = mainPath
                    Dim opacity_A As Integer = IsClickBackAlpha
                    Using TempBrush As System.Drawing.Brush = New SolidBrush(Color.FromArgb(opacity_A, IsClickBackColor))
                        e.Graphics.FillPath(TempBrush, TemppenB)
                    End Using
                End Using
            Else
                mainPath.Dispose()
            End If
            ' Drawn last so the colour box and its cross sit above every other layer.
            PaintColorBox(e.Graphics)

        End Sub

        <Description("Extra BackColor you may apply for GraphicsPath."), _
         DefaultValue(GetType(Color), "Empty")> _
        Public Property BackColorOfGp() As Color
            Get
                Return BackColorOfGp_v
            End Get
            Set(ByVal value As Color)
                ' Skips the repaint when unchanged.
                If BackColorOfGp_v = value Then Exit Property
                BackColorOfGp_v = value
                Me.Invalidate()
            End Set
        End Property

        '=================== Image Properties
        <DefaultValue(False)> _
        Public Property ImageSizeApply() As Boolean
            Get
                Return ImageSizeApply_v
            End Get
            Set(ByVal value As Boolean)
                ' Skips the repaint when unchanged.
                If ImageSizeApply_v = value Then Exit Property
                ImageSizeApply_v = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Draws only when ImageSizeApply is on, scaling Image to ImageSize at Imagept. With the
        ''' flag off, the helper button draws the image at natural size instead.
        ''' </summary>
        Private Sub PaintImage(ByVal g As System.Drawing.Graphics)
            If ImageSizeApply Then
                If Me.Image IsNot Nothing Then
                    If Me.Enabled Then
                        g.DrawImage(Me.Image, Imagept.X, Imagept.Y, ImageSize.Width, ImageSize.Height)
                    Else
                        ' A disabled image is cut down through CropImage using Imagept and
                        ' ImageSize, then drawn greyed at Imagept. The CType requires Image to be
                        ' a Bitmap.
                        Dim croppedImage As Image = ZENVAREX.Images.CropImage(CType(Me.Image, Bitmap), Imagept.X, Imagept.Y, ImageSize.Width, ImageSize.Height)

                        ControlPaint.DrawImageDisabled(g, croppedImage, Imagept.X, Imagept.Y, Me.BackColor)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Fills a small rectangle in the colour chosen by ColorBoxFill, outlines it with
        ''' ColorBoxBorder, and adds a cross when the button is checked.
        ''' </summary>
        Private Sub PaintColorBox(ByVal g As Graphics)
            If ColorBox Then
                Dim tempSize As Size = ColorBoxSize
                ' A width or height of 0 becomes 1 so the box stays visible; a negative value is
                ' raised by only one.
                If tempSize.Width <= 0 Then tempSize.Width += 1 'Fixing visibility
                If tempSize.Height <= 0 Then tempSize.Height += 1 'Fixing visibility
                ' Alignment uses ColorBoxSize, not the adjusted tempSize, and the adjust offset is
                ' subtracted afterwards.
                Dim tempLoc As Point = StringAlign.GetPoint(ColorBoxAlign, Me.Size, ColorBoxSize)
                tempLoc = New Point(tempLoc.X - ColorBoxAlignAdjust.X, tempLoc.Y - ColorBoxAlignAdjust.Y)
                Dim CBR As New Rectangle(tempLoc, tempSize)
                Using CBRBrush As New SolidBrush(GetGlassColor(ColorBoxFill))
                    g.FillRectangle(CBRBrush, CBR)
                End Using
                Using CBRPen As New Pen(ColorBoxBorder)
                    g.DrawRectangle(CBRPen, CBR)
                End Using
                ' The cross only appears when the button is checked and ColorBoxChecked allows it.
                If Checked Then
                    If ColorBoxChecked Then
                        ' Both diagonals grow by ColorBoxExtend at each end. A 10x10 box at (76,
                        ' 11) with extend 2 draws (74, 9) to (88, 23) and (74, 23) to (88, 9).
                        Dim eAD As Integer = ColorBoxExtend
                        Using CBRPen As New Pen(ColorBoxBorder)
                            g.DrawLine(CBRPen, CInt(CBR.Left - eAD), CInt(CBR.Top - eAD), CInt(CBR.Left + CBR.Width + eAD), CInt(CBR.Top + CBR.Height + eAD))
                            g.DrawLine(CBRPen, CInt(CBR.Left - eAD), CInt(CBR.Top + CBR.Height + eAD), CInt(CBR.Left + CBR.Width + eAD), CInt(CBR.Top - eAD))
                        End Using
                    End If

                End If
            End If
        End Sub

        ''' <summary>
        ''' Shifts the aligned point by SideImageAlignAdjust, then draws the side image scaled to
        ''' SideImageSize, translucent when enabled or greyed when disabled.
        ''' </summary>
        Private Sub PaintSideImage(ByVal g As System.Drawing.Graphics, ByVal ipt As PointF)
            If Not Me.SideImage Is Nothing Then
                ipt = New PointF(ipt.X + SideImageAlignAdjust.X, ipt.Y + SideImageAlignAdjust.Y)
                If Me.Enabled Then
                    Dim cMatrix As New ColorMatrix()
                    ' SideImageAlpha is a Byte divided by the Integer 100, which in Visual Basic
                    ' yields a Double, so 50 gives 0.5 rather than 0. The default of 100 gives a
                    ' fully opaque 1.0.
                    cMatrix.Matrix33 = CSng(SideImageAlpha / 100)

                    Dim iAttr As New ImageAttributes()
                    iAttr.SetColorMatrix(cMatrix)
                    ' The destination is SideImageSize at the adjusted point; the source rectangle
                    ' is the whole image, so it is scaled rather than cropped.
                    Dim point3 As Rectangle = New Rectangle(CInt(ipt.X), CInt(ipt.Y), Me.SideImageSize.Width, Me.SideImageSize.Height)

                    g.DrawImage( _
                            Me.SideImage, _
                            point3, _
                            0, 0, _
                            Me.SideImage.Width, _
                            Me.SideImage.Height, _
                            GraphicsUnit.Pixel, _
                        iAttr)
                Else
                    ' The disabled path scales a temporary copy to SideImageSize and draws it
                    ' greyed; SideImageAlpha is not applied here.
                    Using scaledImage As New Bitmap(SideImage, SideImageSize.Width, SideImageSize.Height)
                        ControlPaint.DrawImageDisabled(g, scaledImage, CInt(ipt.X), CInt(ipt.Y), Me.BackColor)
                    End Using
                End If
            End If
        End Sub
        <DefaultValue(BT_ALPHA), Description("Sets the alpha value (0 to 255) applied to the image.")> _
        Public Property SideImageAlpha() As Byte
            Get
                Return SideImageAlpha_v
            End Get
            Set(ByVal Value As Byte)
                ' Only 0 to 100 is accepted, since the value is used as a percentage; the Byte
                ' type already excludes negatives.
                If Value < 0 OrElse Value > 100 Then
                    Throw New Exception("Valid value 0 to " + BT_ALPHA.ToString)
                End If
                ' Skips the repaint when unchanged.
                If SideImageAlpha_v = Value Then Exit Property
                SideImageAlpha_v = Value
                Me.Invalidate()
            End Set
        End Property

        '' ---------------------------------------------------------- PaintImageAndText
        Private Sub SetImageAndText(ByVal g As System.Drawing.Graphics)
            ' Positions TextArea and Imagept for the current TextImageRelation and TextAlign.
            ' Later steps read the stored fields rather than a return value.
            PressedOffset = 0
            If MouseDrawState = FillColorManager.eMouseDrawState.Down Then PressedOffset = 1
            ' Without an Image, a 0x0 reservation makes the before/after layouts degrade to text
            ' placement alone.
            If Me.Image IsNot Nothing Then
                ImageSizeUse = Me.ImageSize
            Else
                ImageSizeUse = New Size(0, 0)
            End If
            Select Case TextImageRelation
                ' Overlay and both above/below relations share one layout: the text fills the
                ' margin-inset ButtonArea and the image is aligned by ImageAlign over the same
                ' area, so the two may overlap.
                Case TextImageRelation.Overlay, TextImageRelation.ImageAboveText, TextImageRelation.TextAboveImage
                    TextArea = AdjustRect.Rect(Me.ButtonArea, Me.TextMargin)
                    ImageArea = Me.ButtonArea
                    TextArea.Y += PressedOffset
                    ' Alignment is computed in ButtonArea-relative coordinates; X is shifted by
                    ' ButtonArea.X here and Y at the end of the method.
                    Me.Imagept = StringAlign.GetPointF(Me.ImageAlign, Me.ButtonArea.Size, ImageSizeUse)
                    Me.Imagept.X += Me.ButtonArea.X
                Case TextImageRelation.ImageBeforeText
                    ' The measured text width decides where the image sits for centred and far
                    ' alignment.
                    Dim txtSize As SizeF = g.MeasureString(Me.Text, Me.Font)
                    TextArea = AdjustRect.Rect(Me.ButtonArea, Me.TextMargin)
                    ' Narrows the text area by the image width minus 4, so a 16-pixel image makes
                    ' it 12 pixels narrower.
                    TextArea.Width -= ImageSizeUse.Width - 4
                    TextArea.Y += PressedOffset
                    ' The image slot sits just left of the text area and is used only to size the
                    ' alignment call below.
                    ImageArea = New RectangleF(TextArea.X - ImageSizeUse.Width, Me.ButtonArea.Y, ImageSizeUse.Width, ImageSizeUse.Height)
                    Me.Imagept = StringAlign.GetPointF(Me.ImageAlign, Me.ButtonArea.Size, ImageArea.Size)
                    ' The horizontal alignment of the text format decides the image and text X
                    ' positions; the vertical position still comes from ImageAlign.
                    Select Case (Me.GetStringFormat.Alignment)
                        Case StringAlignment.Center
                            ' Centres image plus text together. With ButtonArea at X 0 and width
                            ' 89, text width 40 and a 16-pixel image, the image X is (89 - 40 -
                            ' 16) / 2 = 16.5 and the text starts at 16.
                            Imagept.X = (Me.ButtonArea.X + (((Me.ButtonArea.Width - txtSize.Width) - ImageSizeUse.Width) / 2))
                            TextArea.X = (Me.ButtonArea.X + ImageSizeUse.Width)
                        Case StringAlignment.Near
                            ' The near layout puts the image 4 pixels in and starts the text 4
                            ' pixels after it, e.g. text at 20 for a 16-pixel image.
                            Imagept.X = (Me.ButtonArea.X + 4)
                            TextArea.X = (Me.ButtonArea.X + (ImageSizeUse.Width + 4))
                        Case StringAlignment.Far
                            ' The far layout places the image 12 pixels before the measured text
                            ' start at the right edge of TextArea, with the text area itself
                            ' shifted by image width minus 8.
                            Imagept.X = ((Me.ButtonArea.X + TextArea.Width) - txtSize.Width) - 12
                            TextArea.X = (Me.ButtonArea.X + (ImageSizeUse.Width - 8))
                    End Select
                Case TextImageRelation.TextBeforeImage
                    Dim txtSize As SizeF = g.MeasureString(Me.Text, Me.Font)
                    TextArea = AdjustRect.Rect(Me.ButtonArea, Me.TextMargin)
                    ' Narrows the text area by the image width minus 8, so a 16-pixel image makes
                    ' it 8 pixels narrower.
                    TextArea.Width -= ImageSizeUse.Width - 8
                    TextArea.Y += PressedOffset
                    ImageArea = New RectangleF(TextArea.X, Me.ButtonArea.Y, ImageSizeUse.Width, ImageSizeUse.Height)
                    Me.Imagept = StringAlign.GetPointF(Me.ImageAlign, Me.ButtonArea.Size, ImageArea.Size)
                    Select Case (Me.GetStringFormat.Alignment)
                        Case StringAlignment.Center
                            ' Puts the image right after the centred text. With TextArea width 81
                            ' and text width 40 it lands at 20.5 + 40 = 60.5. These X values are
                            ' not offset by ButtonArea.X.
                            Me.Imagept.X = (((TextArea.Width - txtSize.Width) / 2) + txtSize.Width)
                            Me.TextArea.X = -4
                        Case StringAlignment.Near
                            ' The near layout places the image 8 pixels after the measured text,
                            ' with the text starting at X 4.
                            Me.Imagept.X = (txtSize.Width + 8)
                            Me.TextArea.X = 4
                        Case StringAlignment.Far
                            ' The far layout pins the image 12 pixels before the text area's right
                            ' edge and pulls the text 16 pixels left.
                            Me.Imagept.X = (Me.TextArea.Width - 12)
                            Me.TextArea.X = -16
                    End Select
            End Select
            ' Applied to every relation: the pressed offset plus the ButtonArea top converts the
            ' aligned Y to control coordinates.
            Me.Imagept.Y += PressedOffset + Me.ButtonArea.Y

            ' TextAlignAdjust is added after layout, so it shifts text the same way regardless of
            ' relation.
            Me.TextArea = New RectangleF(TextArea.X + TextAlignAdjust.X, TextArea.Y + TextAlignAdjust.Y, TextArea.Width, TextArea.Height)
        End Sub

        '================================================================== xButton - PaintTextShadow
        Private Sub PaintTextShadow(ByVal g As Graphics)
            ' Draws the text one pixel right and down in the shadow colour, then moves TextArea
            ' back. TextArea is a structure field, so Offset changes it in place, and PaintText
            ' would inherit the shift without the reverse offset.
            If TextShadowShow Then
                Dim textColor As Color
                If Me.Enabled Then
                    textColor = _TextShadow
                Else
                    ' A disabled shadow uses the fill manager's greyed version of the shadow
                    ' colour.
                    textColor = FillColor.GrayTheColor(_TextShadow)
                End If
                Me.TextArea.Offset(1, 1)
                ' Uses the same alignment and hotkey format as the main text so the shadow lines
                ' up exactly; the format is disposed when the Using block ends.
                Using shadowBrush As New SolidBrush(textColor), shadowFormat As StringFormat = Me.GetStringFormat
                    g.DrawString(Me.Text, Me.Font, shadowBrush, Me.TextArea, shadowFormat)
                End Using
                Me.TextArea.Offset(-1, -1)
            End If
        End Sub

        '================================================================== StringFormat
        Private Function GetStringFormat() As StringFormat
            ' Maps TextAlign to a StringFormat through the alignment helper. UseMnemonic then
            ' decides whether an ampersand underlines the next character (Show) or is drawn
            ' literally (None).
            Dim sf As StringFormat

            sf = StringAlign.GetStringFormat(TextAlign)
            If Me.UseMnemonic Then
                sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            Else
                sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
            End If
            Return sf
        End Function

        '============================================================== xButton - PaintText
        Protected Overridable Sub PaintText(ByVal g As Graphics)
            ' Get text color
            Dim textColor As Color
            ' A disabled button always draws silver text, whatever ForeColor holds.
            If Me.Enabled Then
                textColor = Me.ForeColor
            Else
                textColor = Color.Silver
            End If
            '
            Dim D As New PointF(0, 0)
            Dim shiftTextArea As New RectangleF(TextArea.X + D.X, TextArea.Y + D.Y, TextArea.Width, TextArea.Height)
            Dim textSideFontDefault As New Font("Arial", 8, FontStyle.Regular)

            ' Draw side text
            Using sideBrush As New SolidBrush(Me.TextSideColor), sideFormat As New StringFormat()
                ' Side text is drawn at a fixed point with a default format on every paint,
                ' unclipped and unaffected by the main layout.
                g.DrawString(Me.TextSide, Me.TextSideFont, sideBrush, Me.TextSideLoc, sideFormat)
            End Using

            ' Draw text
            Using textBrush As New SolidBrush(textColor), textFormat As StringFormat = Me.GetStringFormat
                ' The main text is drawn into TextArea after the shadow so it covers it.
                g.DrawString(Me.Text, Me.Font, textBrush, TextArea, textFormat)
            End Using
            textSideFontDefault.Dispose()

        End Sub

        <DefaultValue("")> _
        Public Property TextSide() As String
            Get
                Return TextSide_v
            End Get
            Set(ByVal value As String)
                ' The setter repaints the control so the new side text shows at once.
                TextSide_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Font), "Arial,8")> _
        Public Property TextSideFont() As Font
            Get
                Return TextSideFont_v
            End Get
            Set(ByVal value As Font)
                ' The previous font is not disposed here; only the font held at Dispose time is
                ' released.
                TextSideFont_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Color), "DarkKhaki")> _
        Public Property TextSideColor() As Color
            Get
                Return TextSideColor_v
            End Get
            Set(ByVal value As Color)
                ' The setter repaints the control with the new side text colour.
                TextSideColor_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Point), "0,0")> _
        Public Property TextSideLoc() As Point
            Get
                Return TextSideLoc_v
            End Get
            Set(ByVal value As Point)
                ' The point is in control coordinates and is used without any alignment.
                TextSideLoc_v = value
                Me.Invalidate()
            End Set
        End Property

        '
        ' ================================================================= Boarders " Properties "
        '
        '============================================================== xButton - PaintBorder
        Private Sub PaintBorder(ByVal g As Graphics)
            ' Draws the outline with an inset pen in the border colour, greyed when disabled. In
            ' ByRegion mode it also clips the control's window region to the shape.
            If Border.ModeOn Then
                Dim borderColor As Color
                If Me.Enabled Then
                    borderColor = Border.Color
                Else
                    borderColor = FillColor.GrayTheColor(Border.Color)
                End If

                Using p As New Pen(borderColor)
                    ' An inset pen keeps the stroke inside the path so it is not cut off at the
                    ' control edge.
                    p.Alignment = Drawing2D.PenAlignment.Inset
                    p.DashStyle = Border.LineStyle
                    Using path As GraphicsPath = GetPath()
                        g.DrawPath(p, path)
                        ' ByRegion grows ButtonArea by one pixel, builds the region from that
                        ' path, then shrinks it back. With the default 90x25 size the region path
                        ' covers 90x25 while drawing keeps using 89x24.
                        Select Case Border.ClippedBy
                            Case eClipBorder.ByRegion
                                If Border.ClippedBy = eClipBorder.ByRegion Then
                                    ButtonArea.Width += 1
                                    ButtonArea.Height += 1
                                End If
                                Using regionPath As GraphicsPath = GetPath()
                                    ' Assigning Region during paint clips the control to its
                                    ' shape; the start of the next OnPaint resets it to the full
                                    ' client rectangle when they differ.
                                    Me.Region = New Region(regionPath)
                                End Using
                                If Border.ClippedBy = eClipBorder.ByRegion Then
                                    ButtonArea.Width -= 1
                                    ButtonArea.Height -= 1
                                End If
                        End Select
                    End Using
                End Using
            End If
        End Sub

        <DefaultValue(GetType(Color), "White")> _
         Public Property ForeColorStandard() As Color
            Get
                Return ForeColorStandard_v
            End Get
            Set(ByVal value As Color)
                ' Changes only the fallback value; ForeColor is not updated until a click or check
                ' change reapplies colours.
                ForeColorStandard_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(False)> _
         Public Property IsClickMaintain() As Boolean
            Get
                Return IsClickMaintain_v
            End Get
            Set(ByVal value As Boolean)
                ' Skips the write when unchanged; the flag is read when the button is next
                ' clicked.
                If IsClickMaintain_v = value Then Exit Property
                IsClickMaintain_v = value
            End Set
        End Property

        <DefaultValue(GetType(Color), "Red")> _
         Public Property IsClickForeColor() As Color
            Get
                Return IsClickForeColor_v
            End Get
            Set(ByVal value As Color)
                ' Not repainted here; it takes effect the next time IsClicked becomes true.
                IsClickForeColor_v = value
            End Set
        End Property

        <DefaultValue(GetType(Color), "Red")> _
         Public Property IsClickBackColor() As Color
            Get
                Return IsClickBackColor_v
            End Get
            Set(ByVal value As Color)
                ' No repaint here; the overlay uses the new colour at the next paint while
                ' clicked.
                IsClickBackColor_v = value
            End Set
        End Property

        <DefaultValue(DEFAULT_ALPHA)> _
        Public Property IsClickBackAlpha() As Byte
            Get
                Return IsClickBackAlpha_v
            End Get
            Set(ByVal value As Byte)
                ' Alpha on the 0 to 255 scale for the click overlay; the change shows at the next
                ' paint.
                IsClickBackAlpha_v = value
            End Set
        End Property

        <DefaultValue(False)> _
        Public Property IsClicked() As Boolean
            Get
                Return IsClicked_v
            End Get
            Set(ByVal value As Boolean)
                ' Only a real change runs OnIsClicked, so setting the same value twice does not
                ' recolour or clear siblings again.
                If IsClicked_v = value Then Exit Property
                IsClicked_v = value
                OnIsClicked()
            End Set
        End Property

        ''' <summary>
        ''' Records the pre-highlight fore colour once. If ForeColor already equals the click or
        ''' checked colour, e.g. Red when IsClickForeColor is Red, ForeColorStandard is recorded
        ''' instead so a highlight is never kept as the original.
        ''' </summary>
        Private Sub StoreOriginalBackColor()
            If _BeforeCheckedColor = Color.Empty Then
                If Not Me.ForeColor = IsClickForeColor AndAlso Not Me.ForeColor = CheckedForeColor Then
                    _BeforeCheckedColor = Me.ForeColor
                Else
                    _BeforeCheckedColor = Me.ForeColorStandard
                End If
            End If
        End Sub
        ''' <summary>
        ''' Applies the click colour and clears siblings when clicked. When unclicked, it picks the
        ''' checked colour first, then the remembered colour, then ForeColorStandard.
        ''' </summary>
        Private Sub OnIsClicked()
            If IsClicked Then
                StoreOriginalBackColor()
                If Not Me.ForeColor = IsClickForeColor Then
                    Me.ForeColor = IsClickForeColor
                End If
                ' Runs on every transition to clicked, so maintained siblings lose their clicked
                ' state.
                AfterIsClicked()
            Else
                If Checked Then
                    Me.ForeColor = CheckedForeColor
                Else
                    If Not _BeforeCheckedColor = Color.Empty Then
                        Me.ForeColor = _BeforeCheckedColor
                    Else
                        Me.ForeColor = Me.ForeColorStandard
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Does nothing unless this button maintains clicks. It then clears IsClicked on every
        ''' other visible sibling of exact type xButton whose IsClickMaintain is true; siblings
        ''' without the flag are left alone.
        ''' </summary>
        Private Sub AfterIsClicked()
            If IsClickMaintain Then
                If Not Me.Parent Is Nothing Then
                    For Each ctrl As System.Windows.Forms.Control In Me.Parent.Controls

                        If ctrl.Visible Then
                            Dim aBut As xButton
                            If ctrl.GetType Is GetType(xButton) Then
                                If Not ctrl Is Me Then
                                    aBut = CType(ctrl, xButton)
                                    If aBut.IsClickMaintain Then
                                        ' Goes through the sibling's setter, so the sibling also
                                        ' restores its own fore colour before being repainted.
                                        aBut.IsClicked = False
                                        aBut.Refresh()
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        <DefaultValue(False)> _
        Public Property CheckedSupport() As Boolean
            Get
                Return CheckedSupport_v
            End Get
            Set(ByVal value As Boolean)
                If CheckedSupport_v = value Then Exit Property
                CheckedSupport_v = value
                ' Turning support off forces the stored check state false directly, because the
                ' Checked setter would refuse while support is off.
                If Not CheckedSupport_v Then Checked_v = CheckedSupport_v
                ' Runs the unchecked branch whenever support is toggled off, and also when toggled
                ' on, since Checked is still false. That branch replaces Image with
                ' CheckedImageNot or Nothing, so an Image set earlier is cleared.
                OnCheckChanged()
            End Set
        End Property

        <DefaultValue(False)> _
         Public Property Checked() As Boolean
            Get
                Return Checked_v
            End Get
            Set(ByVal value As Boolean)
                ' Ignored entirely while CheckedSupport is off, so assigning True has no effect
                ' until support is enabled.
                If Not CheckedSupport Then Exit Property
                If Checked_v = value Then Exit Property
                Checked_v = value
                ' Applies the colour, image and text for the new state before repainting.
                OnCheckChanged()
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Color), "YellowGreen")> _
         Public Property CheckedForeColor() As Color
            Get
                Return CheckedForeColor_v
            End Get
            Set(ByVal value As Color)
                If CheckedForeColor_v = value Then Exit Property
                ' Skips the write when unchanged; the new colour applies at the next check change.
                CheckedForeColor_v = value
            End Set
        End Property

        <DefaultValue(GetType(Image), "Nothing")> _
        Public Property CheckedImage() As Image
            Get
                Return CheckedImage_v
            End Get
            Set(ByVal value As Image)
                ' Used only when the button next becomes checked; the current Image is not changed
                ' here.
                CheckedImage_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(GetType(Image), "Nothing")> _
        Public Property CheckedImageNot() As Image
            Get
                Return CheckedImageNot_v
            End Get
            Set(ByVal value As Image)
                ' Used only when the button next becomes unchecked; the current Image is not
                ' changed here.
                CheckedImageNot_v = value
                Me.Invalidate()
            End Set
        End Property

        <DefaultValue(False)> _
        Public Property CheckedTextSupport() As Boolean
            Get
                Return CheckedTextSupport_v
            End Get
            Set(ByVal value As Boolean)
                If CheckedTextSupport_v = value Then Exit Property
                ' Called before the flag flips, so it only saves text when support was already on,
                ' i.e. when turning it off.
                StoreOriginalText()
                CheckedTextSupport_v = value
                If Not CheckedTextSupport_v Then
                    ' Turning support off puts the saved original text back if one was recorded.
                    If _Text2.Length > 0 Then Me.Text = _Text2
                End If
                OnCheckChanged()
            End Set
        End Property

        <DefaultValue("")> _
        Public Property CheckedText() As String
            Get
                Return CheckedText_v
            End Get
            Set(ByVal value As String)
                If CheckedText_v = value Then Exit Property
                ' Stores the new text, then reapplies the current check state, so a checked button
                ' shows it at once when text support is on.
                CheckedText_v = value
                OnCheckChanged()
            End Set
        End Property

        ''' <summary>
        ''' Join words used between filter fragments in GetMultiFilter.
        ''' </summary>
        Public Enum eFilterJoin
            [AND] = 0
            [OR] = 1
            [NOT] = 2
        End Enum

        <DefaultValue(GetType(eFilterJoin), "OR")> _
         Public Property CheckedFilterJoin() As eFilterJoin
            Get
                Return CheckedFilterJoin_v
            End Get
            Set(ByVal value As eFilterJoin)
                ' Read only when another button's filter already precedes this one in
                ' GetMultiFilter.
                CheckedFilterJoin_v = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the join word padded with spaces on both sides so fragments can be concatenated
        ''' directly; any unlisted value falls back to AND.
        ''' </summary>
        Private Function GetFilterJoin() As String

            Select Case CheckedFilterJoin

                Case eFilterJoin.AND
                    Return " AND "
                Case eFilterJoin.OR
                    Return " OR "
                Case eFilterJoin.NOT
                    Return " NOT "

                Case Else
                    Return " AND "

            End Select

        End Function

        <DefaultValue("")> _
        Public Property CheckedFilter() As String
            Get
                Return CheckedFilter_v
            End Get
            Set(ByVal value As String)
                If CheckedFilter_v = value Then Exit Property
                ' Only stored here; GetMultiFilter reads it when building the combined filter.
                CheckedFilter_v = value
            End Set
        End Property

        ''' <summary>
        ''' Concatenates the filters of checked siblings in Controls order. The first is prefixed
        ''' with a single space and each later one with that control's own join. Example: A checked
        ''' with "x=1", then B checked with "y=2" and join AND, gives " x=1 AND y=2". The result is
        ''' empty when nothing qualifies.
        ''' </summary>
        Public Function GetMultiFilter() As String
            Dim mFilter As String = ""

            If Not GetControlsChecked() Is Nothing Then


                For Each ctrl As Control In GetControlsChecked()

                    If CType(ctrl, xButton).Checked Then

                        If CType(ctrl, xButton).CheckedFilter.Length > 0 Then

                            ' IIf evaluates both branches, so GetFilterJoin is called even for the
                            ' first fragment; its result is then discarded.
                            mFilter += IIf(mFilter.Length > 0, CType(ctrl, xButton).GetFilterJoin, " ") + CType(ctrl, xButton).CheckedFilter


                        End If
                    End If
                Next
            End If

            Return mFilter

        End Function
        ''' <summary>
        ''' The checked branch stores the original colour and text, then applies CheckedForeColor,
        ''' CheckedImage and CheckedText. The unchecked branch restores the click colour, remembered
        ''' colour or standard colour in that priority, swaps in CheckedImageNot or clears Image,
        ''' and restores the saved text.
        ''' </summary>
        Private Sub OnCheckChanged()
            If Checked Then
                StoreOriginalBackColor()
                Me.ForeColor = CheckedForeColor
                If Not CheckedImage Is Nothing Then
                    Me.Image = CheckedImage
                End If
                If CheckedTextSupport Then
                    ' The original text is saved before the swap so it can be restored on uncheck.
                    StoreOriginalText()
                    ' An empty CheckedText leaves the current text in place.
                    If CheckedText.Length > 0 Then Me.Text = CheckedText
                End If
            Else
                If IsClicked Then
                    Me.ForeColor = IsClickForeColor
                Else
                    If Not _BeforeCheckedColor = Color.Empty Then
                        Me.ForeColor = _BeforeCheckedColor
                    Else
                        Me.ForeColor = ForeColorStandard
                    End If
                End If
                If Not CheckedImageNot Is Nothing Then
                    Me.Image = CheckedImageNot
                Else
                    ' Without a CheckedImageNot, unchecking always removes the button's Image.
                    Me.Image = Nothing
                End If
                If CheckedTextSupport Then
                    If _Text2.Length > 0 Then Me.Text = _Text2
                End If
            End If

        End Sub
        ''' <summary>
        ''' Saves Text into _Text2 only once: while text support is on, no text has been saved yet,
        ''' and the current text is non-empty and differs from CheckedText, so the checked caption
        ''' is never mistaken for the original.
        ''' </summary>
        Private Sub StoreOriginalText()
            If CheckedTextSupport Then
                If Not _Text2.Length > 0 Then
                    If Me.Text.Length > 0 Then
                        If Me.Text <> CheckedText Then
                            _Text2 = Me.Text
                        End If
                    End If
                End If
            End If

        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            ' Click-maintaining buttons become clicked on every click, which also clears
            ' maintained siblings; the others are forced unclicked.
            Me.IsClicked = Me.IsClickMaintain

            If GlassEffect Then
                ' Clears the pressed flags so the glass background returns to its hover or normal
                ' frame after the click.
                _isKeyDown = False
                _isMouseDown = False
            End If

            If CheckedSupport Then
                StoreOriginalText()
                ' Toggles the stored state directly, bypassing the Checked setter. In design mode
                ' the state is not toggled, but the current state is still reapplied.
                If Not DesignMode Then Me.Checked_v = Not Me.Checked
                OnCheckChanged()
            End If

            ' The base Click runs last, so Click handlers already see the updated Checked and
            ' IsClicked values.
            MyBase.OnClick(e)
        End Sub

        Private ReadOnly Property IsPressed() As Boolean
            Get
                ' A mouse press counts only while the pointer stays over the button, so dragging
                ' off makes the pressed frame drop back.
                Return _isKeyDown OrElse (_isMouseDown AndAlso _isHovered)
            End Get
        End Property

        ''' <summary>
        ''' At design time the three static frames are rebuilt right away at client-rectangle size.
        ''' At run time with glass on they are only destroyed, and the next paint recreates them
        ''' lazily.
        ''' </summary>
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)

            If DesignMode Then
                DestroyFrames()

                ' Frames cannot be built before the handle exists; they will be created on demand
                ' later.
                If Not IsHandleCreated Then Return

                ' Recreate frames
                If _frames Is Nothing Then _frames = New List(Of Image)
                ' The order must match FRAME_DISABLED (0), FRAME_PRESSED (1) and FRAME_NORMAL (2),
                ' because the paint code indexes the list by these constants.
                _frames.Add(CreateBackgroundFrameForResize(False, False, False, False, 0.0F))
                _frames.Add(CreateBackgroundFrameForResize(True, True, False, True, 0.0F))
                _frames.Add(CreateBackgroundFrameForResize(False, False, False, True, 0.0F))
            ElseIf GlassEffect Then
                DestroyFrames()
            End If

        End Sub

        ''' <summary>
        ''' Renders one glass frame over the full client rectangle, ignoring FrameByButtonArea, on a
        ''' bitmap cleared to transparent.
        ''' </summary>
        Private Function CreateBackgroundFrameForResize(ByVal pressed As Boolean, ByVal hovered As Boolean, ByVal animating As Boolean, ByVal isEnabled As Boolean, ByVal glowOpacity As Single) As Image

            Dim clientRect As Rectangle = Me.ClientRectangle
            ' A zero-size Bitmap would throw, so a collapsed control gets a 1x1 frame.
            If clientRect.Width <= 0 Then clientRect.Width = 1
            If clientRect.Height <= 0 Then clientRect.Height = 1
            Dim bmp As New Bitmap(clientRect.Width, clientRect.Height)

            Dim glassBackColor As Color

            glassBackColor = GetGlassColor(GlassColor)

            Using graph As Graphics = Graphics.FromImage(bmp)
                graph.Clear(Color.Transparent)
                DrawButtonBackground(graph, clientRect, pressed, hovered, animating, isEnabled, glassBackColor, _glowColor, _shineColor, glowOpacity)
            End Using
            Return bmp
        End Function

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)

            ' Losing focus clears all focus and press flags so no pressed frame remains.
            _isFocused = False
            _isFocusedByKey = False
            _isKeyDown = False
            _isMouseDown = False
            Invalidate()

            ' The glow fades out on leave only when FadeOnFocus is on.
            If _fadeOnFocus Then FadeOut()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' Only the left button starts a press, and repeated down events while already pressed
            ' are ignored.
            If Not _isMouseDown AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
                _isMouseDown = True
                _isFocusedByKey = False
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub


        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            ' Invalidates only when a press was actually active.
            If _isMouseDown Then
                _isMouseDown = False
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)


            ' Hover is tracked here only while a mouse button is held, which lets IsPressed follow
            ' the pointer in and out of the bounds during a drag.
            If e.Button <> Nothing Then
                ' Update hover state if dragging mouse
                If Not ClientRectangle.Contains(e.X, e.Y) Then
                    ' Mouse has moved outside of our bounds
                    If _isHovered Then
                        _isHovered = False
                        Invalidate()
                    End If

                Else
                    ' Mouse has moved into our bounds
                    If Not _isHovered Then
                        _isHovered = True

                        Invalidate()
                    End If

                End If
            End If

        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            ' Entering starts the glow fade-in and repaints.
            _isHovered = True

            FadeIn()
            Invalidate()

            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _isHovered = False

            ' A button focused by keyboard with FadeOnFocus keeps its glow after the mouse leaves;
            ' otherwise the glow fades out.
            If Not FadeOnFocus OrElse Not _isFocusedByKey Then
                FadeOut()
            End If

            Invalidate()

            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>
        ''' Picks a cached frame index: 0 when disabled, 1 when pressed, 2 when idle at frame 0,
        ''' otherwise 3 plus the current animation step, e.g. step 4 draws index 7.
        ''' </summary>
        Private Sub DrawButtonBackgroundFromBuffer(ByVal graphics As Graphics)
            Dim buttonState As Integer
            If Not Enabled Then
                buttonState = FRAME_DISABLED
            ElseIf IsPressed Then
                buttonState = FRAME_PRESSED
            ElseIf Not IsAnimating AndAlso _currentFrame = 0 Then
                buttonState = FRAME_NORMAL
            Else
                ' Animation frames are built only once hovering first needs them, keeping idle
                ' buttons at three bitmaps.
                If Not HasAnimationFrames Then CreateFrames(True)
                buttonState = FRAME_ANIMATED + _currentFrame
            End If

            ' Covers a list emptied by resize, GlassEffect toggling or a property change.
            If _frames Is Nothing OrElse _frames.Count = 0 Then CreateFrames()

            ' The frame is drawn at the origin even when it was built from ButtonArea.
            graphics.DrawImage(_frames(buttonState), Point.Empty)
        End Sub
        ''' <summary>
        ''' Hidden helper Button reused on every glass paint to render the image with the
        ''' framework's own alignment logic.
        ''' </summary>
        Private _imageButton As Button
        Private Sub DrawForegroundFromButton(ByVal pevent As PaintEventArgs)
            If _imageButton Is Nothing Then
                _imageButton = New Button()
                ' The helper is parented to a control that paints nothing, so it can be drawn
                ' through InvokePaint.
                _imageButton.Parent = New TransparentControl()

                _imageButton.SuspendLayout()
                _imageButton.BackColor = Color.Transparent
                _imageButton.FlatAppearance.BorderSize = 0
                _imageButton.FlatStyle = FlatStyle.Flat
            Else
                _imageButton.SuspendLayout()
            End If
            _imageButton.AutoEllipsis = Me.AutoEllipsis

            If Me.Enabled Then
                _imageButton.ForeColor = Me.ForeColor
            Else
                ' A disabled helper gets a 3-to-1 blend of ForeColor and BackColor; shifting right
                ' by 2 divides by 4. White on black gives (3 x 255 + 0) >> 2 = 191.
                _imageButton.ForeColor = Color.FromArgb((3 * ForeColor.R + BackColor.R) >> 2, (3 * ForeColor.G + BackColor.G) >> 2, (3 * ForeColor.B + BackColor.B) >> 2)
            End If

            _imageButton.Font = Me.Font
            _imageButton.RightToLeft = Me.RightToLeft

            ' With ImageSizeApply on, PaintImage draws the scaled image instead, so the helper
            ' gets no image.
            If Not Me.ImageSizeApply Then
                _imageButton.Image = Me.Image
                If Not Me.Image Is Nothing Then
                    If Not Me.Enabled Then
                        Dim sz As Size = Me.Image.Size
                        ' Each output colour channel receives the same weighted sum of the input
                        ' channels plus a 0.38 offset, producing a lightened grey copy with alpha
                        ' unchanged.
                        Dim grayMatrix As New ColorMatrix(New Single()() {New Single() {0.2125F, 0.2125F, 0.2125F, 0, 0}, New Single() {0.2577F, 0.2577F, 0.2577F, 0, 0}, New Single() {0.0361F, 0.0361F, 0.0361F, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0.38F, 0.38F, 0.38F, 0, 1}})
                        Dim attributes As New ImageAttributes()
                        attributes.ClearColorKey()
                        attributes.SetColorMatrix(grayMatrix)
                        ' The grey copy matches the original image size and is disposed after
                        ' painting.
                        _imageButton.Image = New Bitmap(Me.Image.Width, Me.Image.Height)

                        Using g As Graphics = Graphics.FromImage(_imageButton.Image)
                            g.DrawImage(Me.Image, New Rectangle(0, 0, sz.Width, sz.Height), 0, 0, sz.Width, sz.Height, GraphicsUnit.Pixel, attributes)
                        End Using
                    End If
                End If
            Else
                _imageButton.Image = Nothing
            End If
            _imageButton.ImageAlign = Me.ImageAlign
            _imageButton.ImageIndex = Me.ImageIndex
            _imageButton.ImageKey = Me.ImageKey
            _imageButton.ImageList = Me.ImageList

            _imageButton.Padding = Me.Padding
            _imageButton.Size = Me.Size
            ' The helper gets no text, because this control draws text, shadow and side text
            ' itself.
            _imageButton.Text = ""

            _imageButton.TextAlign = Me.TextAlign
            _imageButton.TextImageRelation = Me.TextImageRelation

            _imageButton.UseCompatibleTextRendering = Me.UseCompatibleTextRendering
            _imageButton.UseMnemonic = Me.UseMnemonic

            _imageButton.ResumeLayout()
            ' Paints the helper onto this control's Graphics through the same paint event
            ' arguments.
            InvokePaint(_imageButton, pevent)
            ' Disposes only the temporary grey copy; the caller's Image is never disposed here.
            If _imageButton.Image IsNot Nothing AndAlso Not _imageButton.Image Is Me.Image Then
                _imageButton.Image.Dispose()
                _imageButton.Image = Nothing
            End If
        End Sub

        Private Sub DrawButtonForeground(ByVal g As Graphics)
            ' The focus rectangle is inset 4 pixels and shown only when focus cues are enabled.
            If Me.Focused AndAlso Me.ShowFocusCues Then
                Dim rect As Rectangle = ClientRectangle
                rect.Inflate(-4, -4)
                ControlPaint.DrawFocusRectangle(g, rect)
            End If
        End Sub

        '
        ' ================================================================= xButton " Private Properties "
        '
        '============================================================ Glass - FadeOnFocus Property

        Private _fadeOnFocus As Boolean
        ''' <summary>
        ''' Hidden from the property grid; it affects only OnLeave and OnMouseLeave.
        ''' </summary>
        <Description("Whether button should fade in and fade out when it is getting and loosing the focus.")> _
        <DefaultValue(False)> _
        <Browsable(False)> _
        Public Overridable Property FadeOnFocus() As Boolean
            Get
                Return _fadeOnFocus
            End Get
            Set(ByVal value As Boolean)
                If _fadeOnFocus = value Then Return

                _fadeOnFocus = value
            End Set
        End Property
        ''' <summary>
        ''' True while the pointer is over the button; it feeds the glow frames and IsPressed.
        ''' </summary>
        Private _isHovered As Boolean

        Private _isFocused As Boolean

        ''' <summary>
        ''' Cleared by mouse presses and on leave; OnMouseLeave keeps the glow for a
        ''' keyboard-focused button.
        ''' </summary>
        Private _isFocusedByKey As Boolean
        Private _isKeyDown As Boolean
        Private _isMouseDown As Boolean

        ''' <summary>
        ''' Layout: index 0 disabled, 1 pressed, 2 normal, then 10 glow frames at indexes 3 to 12
        ''' when animation frames have been built.
        ''' </summary>
        Private _frames As List(Of Image)
        Private ReadOnly Property HasAnimationFrames() As Boolean
            Get
                ' True only after CreateFrames(True) has appended glow frames past the three
                ' static ones.
                Return _frames IsNot Nothing AndAlso _frames.Count > FRAME_ANIMATED
            End Get
        End Property
        Private Const FRAME_DISABLED As Integer = 0
        Private Const FRAME_PRESSED As Integer = 1
        Private Const FRAME_NORMAL As Integer = 2
        Private Const FRAME_ANIMATED As Integer = 3

        ''' <summary>
        ''' 300 ms equals 10 frames at the timer's 30 ms interval.
        ''' </summary>
        Private Const animationLength As Integer = 300
        ''' <summary>
        ''' Number of glow animation frames; the timer clamps _currentFrame to the range 0 to 9.
        ''' </summary>
        Private Const framesCount As Integer = 10
        Private Sub CreateFrames()
            CreateFrames(False)
        End Sub

        ''' <summary>
        ''' Always starts by destroying the old bitmaps, builds nothing until the window handle
        ''' exists, and adds the glow frames only when asked.
        ''' </summary>
        Private Sub CreateFrames(ByVal withAnimationFrames As Boolean)

            DestroyFrames()

            If Not IsHandleCreated Then Return

            If _frames Is Nothing Then _frames = New List(Of Image)

            ' Create regular frames
            _frames.Add(CreateBackgroundFrame(False, False, False, False, 0.0F))
            _frames.Add(CreateBackgroundFrame(True, True, False, True, 0.0F))
            _frames.Add(CreateBackgroundFrame(False, False, False, True, 0.0F))

            If Not withAnimationFrames Then Return

            For i As Integer = 0 To framesCount - 1
                ' Glow opacity rises evenly from 0 to 1 across the frames: i divided by 9 gives 0,
                ' 0.111 and so on up to 1.0, e.g. 0.444 for i = 4.
                _frames.Add(CreateBackgroundFrame(False, True, True, True, Convert.ToSingle(i) / (framesCount - 1)))
            Next i
        End Sub

        Private Sub DestroyFrames()
            ' Disposes from the end so each RemoveAt is cheap and no bitmap is left undisposed.
            If _frames IsNot Nothing Then
                While _frames.Count > 0
                    _frames(_frames.Count - 1).Dispose()
                    _frames.RemoveAt(_frames.Count - 1)
                End While
            End If
        End Sub

        ''' <summary>
        ''' Current glow step from 0 to 9; 0 with no animation running means the normal frame is
        ''' shown.
        ''' </summary>
        Private _currentFrame As Integer
        ''' <summary>
        ''' +1 while fading in, -1 while fading out, 0 when idle; IsAnimating tests this value.
        ''' </summary>
        Private _direction As Integer

        Private ReadOnly Property IsAnimating() As Boolean
            Get
                Return _direction <> 0
            End Get
        End Property

        Private Sub FadeIn()
            ' Starting the timer is enough; each tick advances _currentFrame in this direction.
            _direction = 1
            timer.Enabled = True
        End Sub

        Private Sub FadeOut()
            _direction = -1
            timer.Enabled = True
        End Sub

        ''' <summary>
        ''' Windows Forms timer, so Tick runs on the UI thread and may repaint directly.
        ''' </summary>
        Private WithEvents timer As New Timer

        Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            If Not timer.Enabled Then Return

            ' Paints before stepping, so each tick shows the frame from the previous step.
            Refresh()

            ' Fading in from 0 reaches 10 after ten ticks and is clamped back to 9; fading out
            ' from 9 reaches -1 and is clamped to 0. Both stop the timer and clear _direction.
            _currentFrame = _currentFrame + _direction
            If _currentFrame = -1 Then
                _currentFrame = 0
                timer.Enabled = False
                _direction = 0
            ElseIf _currentFrame = framesCount Then
                ' Equals framesCount - 1, the last glow frame, which stays shown while the pointer
                ' remains over the button.
                _currentFrame = 9
                timer.Enabled = False
                _direction = 0
            End If

        End Sub


        ' Glass Effect --- Glow Property
        Private _glowColor As Color = Color.FromArgb(255, 141, 189, 255)
        <DefaultValue(GetType(Color), "255,141,189,255")> _
        Public Overridable Property GlassGlowColor() As Color
            Get
                Return _glowColor
            End Get
            Set(ByVal value As Color)
                ' A new colour rebuilds the static frames, repaints if a handle exists and raises
                ' GlowColorChanged; animation frames come back on the next hover.
                If _glowColor <> value Then
                    _glowColor = value
                    CreateFrames()
                    If IsHandleCreated Then Invalidate()
                    OnGlowColorChanged(EventArgs.Empty)
                End If
            End Set
        End Property

        Public Event GlowColorChanged As EventHandler
        Protected Overridable Sub OnGlowColorChanged(ByVal e As EventArgs)
            RaiseEvent GlowColorChanged(Me, e)
        End Sub

        ' Glass Effect --- Shine/Mirror properties
        Private _shineColor As Color = Color.White
        <DefaultValue(GetType(Color), "White")> _
        Public Overridable Property GlassShineColor() As Color
            Get
                Return _shineColor
            End Get
            Set(ByVal value As Color)
                ' A new colour rebuilds the static frames, repaints if a handle exists and raises
                ' ShineColorChanged.
                If _shineColor <> value Then
                    _shineColor = value
                    CreateFrames()
                    If IsHandleCreated Then Invalidate()
                    OnShineColorChanged(EventArgs.Empty)
                End If
            End Set
        End Property

        Public Event ShineColorChanged As EventHandler
        Protected Overridable Sub OnShineColorChanged(ByVal e As EventArgs)
            RaiseEvent ShineColorChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Resolves an eGlassColor choice to an actual colour from BackColor, the fill manager's
        ''' colours or ColorBoxColor. Any unlisted value falls back to BackColor.
        ''' </summary>
        Private Function GetGlassColor(ByVal glsColo As eGlassColor) As Color
            Dim resultColor As Color = Me.BackColor
            Select Case glsColo
                Case eGlassColor.BackColor
                    resultColor = MyBase.BackColor
                Case eGlassColor.FillColor
                    resultColor = Me.FillColor.FillColor
                Case eGlassColor.FillColorA
                    resultColor = Me.FillColor.FillColorA
                Case eGlassColor.FillColorB
                    resultColor = Me.FillColor.FillColorB
                Case eGlassColor.FillColorC
                    resultColor = Me.FillColor.FillColorC
                Case eGlassColor.ColorBoxColor
                    resultColor = Me.ColorBoxColor
            End Select
            Return resultColor
        End Function

        <DefaultValue(False)> _
        Public Property GlassAndColorBoxMatched() As Boolean
            Get
                Return GlassAndColorBoxMatched_v
            End Get
            Set(ByVal value As Boolean)
                ' Turning matching on does not sync the two values at once; they align at the next
                ' GlassColor or ColorBoxFill assignment.
                If GlassAndColorBoxMatched_v = value Then Exit Property
                GlassAndColorBoxMatched_v = value
                Me.Invalidate()
                CreateFrames()
            End Set
        End Property
        Private GlassAndColorBoxMatched_v As Boolean = False

        ''' <summary>
        ''' Both values are evaluated before the call, unlike the If operator in newer Visual Basic
        ''' versions.
        ''' </summary>
        Private Shared Function [If](Of T)(ByVal condition As Boolean, ByVal obj1 As T, ByVal obj2 As T) As T
            If condition Then Return obj1
            Return obj2
        End Function

        Private FrameByButtonArea_v As Boolean = True
        <DefaultValue(True)> _
        Public Property FrameByButtonArea() As Boolean
            Get
                Return FrameByButtonArea_v
            End Get
            Set(ByVal value As Boolean)
                ' Switches frame bitmaps between ButtonArea size and full client size; the frames
                ' are rebuilt immediately.
                FrameByButtonArea_v = value
                CreateFrames()
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Renders one glass frame at ButtonArea size when FrameByButtonArea is on, e.g. 89x24 for
        ''' the default button, or at client size otherwise. The rectangle keeps ButtonArea's X and
        ''' Y, so a Padding offset shifts the drawing within the bitmap.
        ''' </summary>
        Private Function CreateBackgroundFrame(ByVal pressed As Boolean, ByVal hovered As Boolean, ByVal animating As Boolean, ByVal isEnabled As Boolean, ByVal glowOpacity As Single) As Image
            Dim clientRect As Rectangle = Me.ClientRectangle
            If FrameByButtonArea Then clientRect = New Rectangle(Me.ButtonArea.X, Me.ButtonArea.Y, Me.ButtonArea.Width, Me.ButtonArea.Height)
            'Clipping the ButtonArea only when Used FrameByButtonArea
            If clientRect.Width <= 0 Then clientRect.Width = 1
            If clientRect.Height <= 0 Then clientRect.Height = 1
            Dim bmp As New Bitmap(clientRect.Width, clientRect.Height)

            Dim glassBackColor As Color

            glassBackColor = GetGlassColor(GlassColor)

            Using g As Graphics = Graphics.FromImage(bmp)
                DrawButtonBackground(g, clientRect, pressed, hovered, animating, isEnabled, glassBackColor, _glowColor, _shineColor, glowOpacity)
            End Using
            Return bmp
        End Function

        ''' <summary>
        ''' Renders the non-glass fill into a temporary client-size bitmap and copies it to the
        ''' paint Graphics. The fill is solid, path gradient or linear gradient according to
        ''' FillColor.FillType.
        ''' </summary>
        Private Sub NoGlassEffectBackgroundFrame(ByVal grph As Graphics)
            If GlassEffect Then Exit Sub
            Dim clientRect As Rectangle = Me.ClientRectangle
            If clientRect.Width <= 0 Then clientRect.Width = 1
            If clientRect.Height <= 0 Then clientRect.Height = 1
            Dim bmp As New Bitmap(clientRect.Width, clientRect.Height)

            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Transparent)
                Dim gbackColor As Color = GetGlassColor(GlassColor)
                '
                ' Region Draw window Without GlassEffect
                '
                If GlassEffect = False Then
                    Dim tempColor As Color = FillColor.FillColor
                    ' Falls back to the glass colour when the fill manager's main colour is Empty.
                    Dim fillBackColor As Color = CType(IIf(tempColor = Color.Empty, gbackColor, tempColor), Color)
                    Dim gp As System.Drawing.Drawing2D.GraphicsPath = GetPath()


                    Select Case FillColor.FillType
                        Case eFillType.Solid
                            If Me.Enabled Then
                                Using brsh As System.Drawing.Brush = New SolidBrush(fillBackColor)
                                    g.FillPath(brsh, gp)
                                End Using
                            Else
                                ' A disabled solid fill uses the fill manager's greyed colour.
                                Using brsh As System.Drawing.Brush = New SolidBrush(FillColor.GrayTheColor(fillBackColor))
                                    g.FillPath(brsh, gp)
                                End Using
                            End If
                        Case eFillType.GradientPath
                            Dim tempP As Drawing2D.GraphicsPath = gp
                            Using tempBrush As New Drawing2D.PathGradientBrush(tempP)
                                '' Set the color blend.
                                Dim blend As New Drawing2D.ColorBlend
                                With blend
                                    If Me.Enabled Then
                                        ' Enabled buttons use the manager's current blend and
                                        ' disabled ones its disabled blend; positions come from
                                        ' the same FillColorBlend in both cases.
                                        .Colors = FillColor.GetFillBlend
                                    Else
                                        .Colors = FillColor.MouseColor.DisabledBlend
                                    End If
                                    .Positions = FillColor.FillColorBlend.iPoint
                                End With
                                '' Assign the color blend to the PathGradientBrush.

                                '' FocusScales: Defines how strong the effect is.
                                '' And Center Focus: From where it happens.
                                Dim focalPts As cFocalPoints = FillColor.FocalPoints
                                With tempBrush
                                    .FocusScales = focalPts.FocusScales
                                    ' The focal point is a fraction of the control size, e.g.
                                    ' (0.5, 0.5) on 90x25 gives (45, 12.5).
                                    .CenterPoint = New PointF(Me.Size.Width * focalPts.CenterPoint.X, Me.Size.Height * focalPts.CenterPoint.Y)
                                    .InterpolationColors = blend
                                End With

                                g.FillPath(tempBrush, tempP)
                            End Using
                        Case eFillType.GradientLinear
                            ' GradientLinear uses a LinearGradientMode direction and
                            ' GradientRotation an angle. Both gradients span the full client
                            ' rectangle while filling only the shape path.
                            Select Case FillColor.LinearBrushType
                                Case eLinearBrushType.GradientLinear
                                    Using linGrBrush As New System.Drawing.Drawing2D.LinearGradientBrush( _
                                        clientRect, _
                                        Color.White, Color.White, FillColor.FillTypeLinear)
                                        Dim blend As New Drawing2D.ColorBlend
                                        With blend
                                            If Me.Enabled Then
                                                .Colors = FillColor.GetFillBlend
                                            Else
                                                .Colors = FillColor.MouseColor.DisabledBlend
                                            End If
                                            .Positions = FillColor.FillColorBlend.iPoint
                                        End With

                                        linGrBrush.InterpolationColors = blend
                                        g.FillPath(linGrBrush, gp)
                                    End Using
                                Case eLinearBrushType.GradientRotation
                                    Using linGrBrush As New System.Drawing.Drawing2D.LinearGradientBrush(
                                        clientRect,
                                        Color.White, Color.White, FillColor.LinearRotation)
                                        Dim blend As New Drawing2D.ColorBlend
                                        With blend
                                            If Me.Enabled Then
                                                .Colors = FillColor.GetFillBlend
                                            Else
                                                .Colors = FillColor.MouseColor.DisabledBlend
                                            End If
                                            .Positions = FillColor.FillColorBlend.iPoint
                                        End With

                                        linGrBrush.InterpolationColors = blend
                                        g.FillPath(linGrBrush, gp)
                                    End Using
                            End Select
                    End Select
                    gp.Dispose()
                End If
                ' The temporary bitmap is copied at the origin and then disposed.
                grph.DrawImage(bmp, New Point(0, 0))
            End Using
            bmp.Dispose()

        End Sub

        ''' <summary>
        ''' Layers a translucent base fill, then a radial glow when hovered or animating and not
        ''' pressed, then a vertical shine over the upper half. The caller's smoothing mode is
        ''' restored at the end.
        ''' </summary>
        Private Sub DrawButtonBackground(ByVal g As Graphics, ByVal rectangle As Rectangle, ByVal pressed As Boolean, ByVal hovered As Boolean, ByVal animating As Boolean, ByVal isEnabled As Boolean, ByVal baseColor As Color, ByVal glowColor As Color, ByVal shineColor As Color, ByVal glowOpacity As Single)
            Dim oldSmoothingMode As SmoothingMode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim localRectangle As Rectangle = rectangle
            Dim shineRectangle As Rectangle = localRectangle
            ' Shifting right by one halves the height, so the shine covers the top half.
            shineRectangle.Height = shineRectangle.Height >> 1

            ' Draw background
            Using path As GraphicsPath = AdjustRect.GetShapedPath(Shape, rectangle, Corners)
                ' The base is half transparent normally and more opaque when pressed: alpha 127
                ' versus 204.
                Dim bgAlpha As Integer = [If](pressed, 127 + 77, 127) ' 77 = 30% of 255
                Using backBrush As System.Drawing.Brush = New SolidBrush(Color.FromArgb(bgAlpha, baseColor))
                    g.FillPath(backBrush, path)
                End Using
            End Using

            ' Draw glow
            If (hovered OrElse animating) AndAlso Not pressed Then
                ' Clipping to the shape keeps the oversized glow ellipse inside the button
                ' outline.
                Using clipPath As GraphicsPath = AdjustRect.GetShapedPath(Shape, rectangle, Corners)
                    g.SetClip(clipPath, CombineMode.Intersect)

                    Dim gpPath As GraphicsPath = GetPath()
                    ' The glow covers the lower half of the current GetPath bounds, e.g. (0, 12,
                    ' 89, 12) for an 89x24 ButtonArea.
                    Dim glowRectangle As New Rectangle(gpPath.GetBounds.X, gpPath.GetBounds.Y + gpPath.GetBounds.Height / 2, gpPath.GetBounds.Width, gpPath.GetBounds.Height / 2)
                    gpPath.Dispose()
                    Using path As GraphicsPath = CreateBottomRadialPath(glowRectangle)
                        Using brush = New PathGradientBrush(path)
                            ' Glow opacity scales 178 by the frame fraction, e.g. 0.444 gives 79
                            ' and 1.0 gives 178.
                            Dim glowAlpha = Convert.ToInt32(178 * glowOpacity + 0.5F)
                            Dim br_BD As RectangleF = path.GetBounds()
                            brush.CenterPoint = New PointF((br_BD.Left + br_BD.Right) / 2.0F, (br_BD.Top + br_BD.Bottom) / 2.0F)
                            brush.CenterColor = Color.FromArgb(glowAlpha, glowColor)
                            ' A transparent surround makes the glow fade from the centre outward.
                            brush.SurroundColors = New Color() {Color.FromArgb(0, glowColor)}
                            g.FillPath(brush, path)
                        End Using
                    End Using
                    g.ResetClip()
                End Using
            End If

            ' Draw shine
            If shineRectangle.Width > 0 AndAlso shineRectangle.Height > 0 Then

                ' Add 1 for gradient mode, which is exclusive
                shineRectangle.Height += 1
                ' An ellipse uses the full height for its shine rectangle, because AdjustSinePath
                ' builds its own upper-half shape.
                Select Case Shape
                    Case ZENVAREX.eShape.Ellipse
                        shineRectangle = localRectangle
                        shineRectangle.Height += 1
                End Select

                Using path As GraphicsPath = AdjustSinePath(shineRectangle)
                    ' Some extra changes to shine rect
                    shineRectangle.Height += 1

                    ' Draw shine
                    Dim shineAlpha As Integer = 153
                    ' Pressed or disabled buttons dim the shine to 40 percent: 153 becomes 62, and
                    ' the bottom of the gradient goes from 51 to 20.
                    If pressed Or Not isEnabled Then shineAlpha = Convert.ToInt32(0.4F * shineAlpha + 0.5F)

                    Using shineBrush = New LinearGradientBrush(shineRectangle, Color.FromArgb(shineAlpha, shineColor), Color.FromArgb(shineAlpha \ 3, shineColor), LinearGradientMode.Vertical)
                        g.FillPath(shineBrush, path)
                    End Using

                End Using
            End If
            g.SmoothingMode = oldSmoothingMode
        End Sub
        ''' <summary>
        ''' Returns the outline the shine is clipped to for each Shape. Ellipses get the upper half
        ''' pie plus a flatter pie below the midpoint, rectangles get the rounded outline, and
        ''' triangles get narrowed or trapezoid polygons.
        ''' </summary>
        Private Function AdjustSinePath(ByVal rect As Rectangle) As GraphicsPath
            Dim path As New Drawing2D.GraphicsPath
            Select Case Shape

                Case ZENVAREX.eShape.Ellipse
                    path.AddPie(rect, 0, -180)
                    Dim dRect As New Rectangle(rect.X, rect.Y, rect.Width, rect.Height / 2)
                    Dim eTriangles As Integer = 4
                    Dim LinesH As Integer = CInt(rect.Height / eTriangles)
                    ' The second pie is centred on the midpoint with a quarter of the height. For
                    ' a 25-pixel rect, LinesH is 6 and it spans Y 9 to 15 around the midpoint 12.
                    Dim tempRect As New Rectangle(rect.X, dRect.Y + dRect.Height - LinesH / 2, rect.Width, LinesH)
                    ' Trims the second pie if rounding leaves its centre off the midpoint.
                    If dRect.Y + dRect.Height <> tempRect.Y + tempRect.Height / 2 Then
                        tempRect.Height -= ((tempRect.Y + tempRect.Height / 2) - (dRect.Y + dRect.Height))
                    End If
                    path.AddPie(tempRect, 0, 180)
                Case ZENVAREX.eShape.Rectangle

                    path = AdjustRect.GetRoundedRectPath(rect, Corners)
                Case ZENVAREX.eShape.TriangleUp
                    rect.X = CInt(rect.X + (rect.X + rect.Width / 4))
                    rect.Width = CInt(rect.Width - rect.Width / 2)
                    path.AddPolygon(AdjustRect.GetPolygonPointsF(Me.Shape, rect))
                Case ZENVAREX.eShape.TriangleDown

                    ' Trapezoid with the full top edge and the middle half of the bottom edge.
                    Dim ptsTri() As PointF = { _
                        New PointF(CSng(rect.X), CSng(rect.Y)), _
                    New PointF(CSng((rect.X + rect.Width / 4)), CSng((rect.Y + rect.Height))), _
                    New PointF(CSng((rect.X + rect.Width / 4 * 3)), CSng((rect.Y + rect.Height))), _
                    New PointF(CSng((rect.X + rect.Width)), CSng(rect.Y))}
                    path.AddPolygon(ptsTri)
                Case ZENVAREX.eShape.TriangleLeft
                    Dim ptsTri() As PointF = {New PointF(CSng(rect.X), CSng(rect.Y + rect.Height)), _
                    New PointF(CSng((rect.X + rect.Width)), CSng(rect.Y)), _
                    New PointF(CSng((rect.X + rect.Width)), CSng((rect.Y + rect.Height)))}
                    path.AddPolygon(ptsTri)
                Case ZENVAREX.eShape.TriangleRight
                    Dim ptsTri() As PointF = {New PointF(CSng(rect.X), CSng(rect.Y)), _
                    New PointF(CSng((rect.X + rect.Width)), CSng((rect.Y + rect.Height))), _
                    New PointF(CSng(rect.X), CSng((rect.Y + rect.Height)))}
                    path.AddPolygon(ptsTri)

                Case ZENVAREX.eShape.TriangleBottomLeft
                    ' Bottom-left triangles keep only the left half of the width.
                    rect.Width = CSng(rect.Width / 2)
                    path.AddPolygon(AdjustRect.GetPolygonPointsF(Me.Shape, rect))
                Case ZENVAREX.eShape.TriangleBottomRight
                    ' Bottom-right triangles keep only the right half of the width.
                    rect.X = rect.X + CSng(rect.Width / 2)
                    rect.Width = CSng(rect.Width / 2)
                    path.AddPolygon(AdjustRect.GetPolygonPointsF(Me.Shape, rect))

                Case Else
                    path.AddPolygon(AdjustRect.GetPolygonPointsF(Me.Shape, rect))
            End Select
            Return path
        End Function

        ''' <summary>
        ''' Builds a path with rounded top corners and square bottom corners. A radius of 4 gives
        ''' 8-pixel arcs at the top left and top right.
        ''' </summary>
        Private Shared Function CreateTopRoundRectangle(ByVal rectangle As Rectangle, ByVal radius As Integer) As GraphicsPath
            Dim path As New GraphicsPath()

            Dim left As Integer = rectangle.Left
            Dim top As Integer = rectangle.Top
            Dim width As Integer = rectangle.Width
            Dim height As Integer = rectangle.Height
            Dim diameter As Integer = radius << 1

            path.AddArc(left, top, diameter, diameter, 180, 90)
            path.AddLine(left + radius, top, left + width - radius, top)
            path.AddArc(left + width - diameter, top, diameter, diameter, 270, 90)
            path.AddLine(left + width, top + radius, left + width, top + height)
            path.AddLine(left + width, top + height, left, top + height)
            path.AddLine(left, top + height, left, top + radius)

            path.CloseFigure()

            Return path
        End Function

        ''' <summary>
        ''' Builds an ellipse far larger than the glow rectangle so only its upper arc shows inside
        ''' the clip. For (0, 12, 89, 12) it becomes about (-31.15, 10.2, 151.3, 27.6).
        ''' </summary>
        Private Shared Function CreateBottomRadialPath(ByVal rectangle As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim r As RectangleF = rectangle


            ' Use different point of relative to the left and right of center point
            r.X = r.X - r.Width * 0.35F ' relatively to center of rectangle
            r.Y = r.Y - r.Height * 0.15F ' just to move up the upper edge
            r.Width = r.Width * 1.7F
            r.Height = r.Height * 2.3F

            path.AddEllipse(r)

            path.CloseFigure()
            Return path
        End Function

        ''' <summary>
        ''' Hidden because the control paints itself and these base appearance settings have no
        ''' visual effect on it.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows ReadOnly Property FlatAppearance() As System.Windows.Forms.FlatButtonAppearance
            Get
                Return MyBase.FlatAppearance
            End Get
        End Property

        <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows Property FlatStyle() As System.Windows.Forms.FlatStyle
            Get
                Return MyBase.FlatStyle
            End Get
            Set(ByVal value As System.Windows.Forms.FlatStyle)
                MyBase.FlatStyle = value
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows Property UseVisualStyleBackColor() As Boolean
            Get
                Return MyBase.UseVisualStyleBackColor
            End Get
            Set(ByVal value As Boolean)
                MyBase.UseVisualStyleBackColor = value
            End Set
        End Property

        ''' <summary>
        ''' Parent for the helper button that paints neither background nor content, so only the
        ''' helper's own drawing reaches the target Graphics.
        ''' </summary>
        Private Class TransparentControl
            Inherits Control

            Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
                ' do not paint background
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                ' do not paint anything
            End Sub
        End Class

        ''' <summary>
        ''' Colour sources GetGlassColor can resolve, used for the glass base tint and the colour
        ''' box fill.
        ''' </summary>
        Public Enum eGlassColor
            BackColor
            FillColor
            FillColorA
            FillColorB
            FillColorC
            ColorBoxColor
        End Enum
    End Class
#End Region
End Namespace
