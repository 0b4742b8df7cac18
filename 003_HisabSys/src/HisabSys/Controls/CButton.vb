' A Windows Forms button that paints itself completely: it draws a snapshot of its parent so it
' looks transparent, fills a shaped gradient, draws a border, and adds a side image, a small image
' and shadowed text. Most property setters only store the value and invalidate, and OnPaint then
' draws in a fixed order. SetImageAndText writes the shared layout fields TextArea and Imagept,
' which the image and text painters read afterwards in the same paint. On a click, OnClick can
' swap the caption, and the Click handler sets IsClicked, which changes the fore color and clears
' the same state on sibling CButtons. The tooltip shows ToolTipText, or the trimmed Text when
' ToolTipText is empty.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports HisabSys.ZENVAREX

Namespace HisabSys.Controls
	''Custom Button Control with Gradient Colors and Extra Image (VB.NET)

	<ToolboxBitmap(GetType(Button)), _
	   ToolboxItem(True), _
	   Description("Custom Button Control with Gradient Colors and Extra Image (VB.NET)")> _
	Public Class CButton
		Inherits Button
		''' <summary>
		''' Set to 0 at the start of every SetImageAndText call and added to the text and image Y
		''' positions, so while it is 0 it moves nothing.
		''' </summary>
		Private PressedOffset As Integer = 0
		''' <summary>
		''' Layout results that SetImageAndText recomputes on each paint and that PaintImage,
		''' PaintTextShadow and PaintText read; they hold valid values only after that call in the
		''' same paint.
		''' </summary>
		Private Imagept As PointF
		Private ButtonArea As RectangleF, TextArea As RectangleF
		Private ImageArea As RectangleF, ImageSizeUse As Size
		''' <summary>
		''' Rebuilt on each paint from the side image point and SideImageSize.
		''' </summary>
		Private rectSideImage As Rectangle

		''' <summary>
		''' Managed objects are disposed only when disposing is True. Images given through Image and
		''' SideImage are disposed here too, so this control takes ownership of them.
		''' </summary>
		Protected Overrides Sub Dispose(disposing As Boolean)
			If disposing Then
				If toolTip1 IsNot Nothing Then
					toolTip1.Dispose()
				End If

				If _Image IsNot Nothing Then
					_Image.Dispose()
				End If

				If _Imagelist IsNot Nothing Then
					_Imagelist.Dispose()
				End If

				If _SideImage IsNot Nothing Then
					_SideImage.Dispose()
				End If

				If _BackImage IsNot Nothing Then
					_BackImage.Dispose()
				End If
			End If

			' References are cleared on both paths, so a second call finds Nothing and disposes
			' nothing twice.
			toolTip1 = Nothing
			_Image = Nothing
			_Imagelist = Nothing
			_SideImage = Nothing
			_BackImage = Nothing
			MyBase.Dispose(disposing)
		End Sub

		''constructor default
		'/ <summary>
		'/ Initializes a new instance of the <see cref="CButton"/> class.
		'/ </summary>

		Public Sub New()
			MyBase.New()
			' UserPaint with AllPaintingInWmPaint lets OnPaint draw everything without a separate
			' background erase, DoubleBuffer keeps redraws from flickering, ResizeRedraw repaints
			' on every resize, and SupportsTransparentBackColor allows a transparent BackColor.
			SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.DoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)

			Me.Size = New Size(90, 25)
			Me.ForeColor = Color.White
			' Seeds the colour that IsClicked = False restores, so the first unclick returns to
			' white.
			ForeColorOld_v = Me.ForeColor
			Me.Font = New Font("Arial", 10, FontStyle.Bold)
			' Runs the FillByCustom setter; Custom is 0, so it applies oldBlendColo, which starts
			' as the blue preset.
			FillByCustom = eHisabBlandColor.Custom
			FillColor.FillType = eFillType.GradientLinear
			With Border
				.ModeOn = True
				.Color = Color.DimGray
			End With
			' Replaces the ToolTip made by the field initializer; the settings below apply to this
			' returned instance.
			toolTip1 = oBase.GetToolTIP()
			With toolTip1
				.IsBalloon = True
				.BackColor = Color.LightBlue
			End With
			' A change inside the fill or border manager repaints the button even though the
			' property itself was not reassigned.
			AddHandler FillColor.FillColorChanged, AddressOf MeChanged
			AddHandler Border.BorderChanged, AddressOf MeChanged
		End Sub

		''' <summary>
		''' Refresh repaints at once, and Invalidate also marks the client area for the next paint
		''' cycle.
		''' </summary>
		Private Sub MeChanged()
			Me.Refresh()
			Me.Invalidate()
		End Sub

		''Public Property Shape - CLASS eShape Property - for Shape of Button
		Private _Shape As eShape = eShape.Rectangle

		<Category("Appearance CButton"), _
		   DefaultValue(GetType(eShape), "Rectangle"), _
		   Description("The Shape of the Button as eShape choices (Ellipse, Rectangle, and Triangles)")> _
		Public Property Shape() As eShape
			Get
				Return _Shape
			End Get
			Set
				_Shape = Value
				Me.Invalidate()
			End Set
		End Property

		Private toolTip1 As New ToolTip()

		''Public Property Border - CLASS Border Property - for Border of Button

		Private Border_v As New BorderCustomOnlyManager
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
		Public Property Border As BorderCustomOnlyManager
			Get
				Return Border_v
			End Get
			Set
				Border_v = Value
			End Set
		End Property

		''Public Property Text - Overrides the Text Property - make it virtual

		Private _Text As String = "xCButton"
		<Category("Appearance CButton"), _
		   Description("Get or Set the Button Text"), _
		   DefaultValue("xCButton")> _
		Public Overrides Property Text() As String
			Get
				' When the button is disabled and Switching.TextDisable is not empty, that text is
				' returned in place of _Text. For example, with _Text "Save" and TextDisable
				' "Wait", a disabled button draws and reports "Wait".
				Return If(Me.Enabled, _Text, CStr(IIf(Switching.TextDisable.Length > 0, Switching.TextDisable, _Text)))
			End Get
			Set
				_Text = Value
				Invalidate()
			End Set
		End Property

		''' <summary>
		''' The options object is built with a reference to this button.
		''' </summary>
		Private DjOptions_v As New DjOptions(Me)
		<Category("Hisab"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(GetType(DjOptions))> _
		Public Property Switching As DjOptions
			Get
				Return DjOptions_v
			End Get
			Set
				DjOptions_v = Value
				Refresh()
			End Set
		End Property

		Private Sub DjChanged()
			Me.Invalidate()
		End Sub

		''' <summary>
		''' _IsClicked flips on every click, and _Text2 keeps the caption saved before it was
		''' switched.
		''' </summary>
		Private _IsClicked As Boolean = False, _Text2 As String
		Protected Overrides Sub OnClick(e As EventArgs)

			' The caption is saved only while not switched, so the switched text never overwrites
			' the saved caption.
			If Switching.SwitchCaptionMode Then
				If Not _IsClicked Then
					_Text2 = _Text
				End If
			End If
			' With caption "Start" and SwitchedText "Stop", the first click saves "Start" and
			' shows "Stop", and the second click shows "Start" again.
			_IsClicked = Not _IsClicked
			If Switching.SwitchCaptionMode Then
				Text = CStr(IIf(_IsClicked, Switching.SwitchedText, _Text2))

			End If
			' The base call raises Click, so xCButton_Click runs after the caption has already
			' changed.
			MyBase.OnClick(e)
		End Sub

		Private _TextSmoothingMode As TextRenderingHint = TextRenderingHint.ClearTypeGridFit
		<Category("Appearance CButton"), _
		   Description("Get or Set if the text is rendered with a Smoothing technique"), _
		   DefaultValue(GetType(TextRenderingHint), "ClearTypeGridFit")> _
		Public Property TextSmoothingMode() As TextRenderingHint
			Get
				Return _TextSmoothingMode
			End Get
			Set
				_TextSmoothingMode = Value
				Invalidate()
			End Set
		End Property

		Private _TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
		<Category("Appearance CButton"), _
		   Description("Get or Set the alignment for the text"), _
		   DefaultValue(GetType(ContentAlignment), "MiddleCenter")> _
		Public Property TextAlign() As ContentAlignment
			Get
				Return _TextAlign
			End Get
			Set
				_TextAlign = Value
				Me.Invalidate()
			End Set
		End Property

		Private _TextMargin As New Padding(2)
		<Category("Appearance CButton"), _
		   Description("Get or Set the margion between the text and the button edge"), _
		   DefaultValue(GetType(Padding), "2,2,2,2")> _
		Public Property TextMargin() As Padding
			Get
				Return _TextMargin
			End Get
			Set
				_TextMargin = Value
				Me.Invalidate()
			End Set
		End Property


		Private _TextImageRelation As TextImageRelation = TextImageRelation.Overlay
		<Category("Appearance CButton"), _
		   Description("Get or Set the Relationship of the Text to the Image"), _
		   DefaultValue(GetType(TextImageRelation), "Overlay")> _
		Public Property TextImageRelation() As TextImageRelation
			Get
				Return _TextImageRelation
			End Get
			Set
				_TextImageRelation = Value
				Me.Invalidate()
			End Set
		End Property

		Private _TextShadowShow As Boolean = True
		<Category("Appearance CButton"), _
		   Description("Get or Set if the Text has a shadow"), _
		   DefaultValue(True)> _
		Public Property TextShadowShow() As Boolean
			Get
				Return _TextShadowShow
			End Get
			Set
				_TextShadowShow = Value
				Me.Invalidate()
			End Set
		End Property

		Private _TextShadow As Color = Color.MidnightBlue
		<Category("Appearance CButton"), _
		   Description("Get or Set the color of the Shadow Text"), _
		   DefaultValue(GetType(Color), "MidnightBlue")> _
		Public Property TextShadow() As Color
			Get
				Return _TextShadow
			End Get
			Set
				_TextShadow = Value
				Me.Invalidate()
			End Set
		End Property


		''' <summary>
		''' Hidden from the designer; the setter discards the value because painting ignores the
		''' flat style.
		''' </summary>
		<Browsable(False)> _
		Public Shadows Property FlatStyle() As FlatStyle
			Get
				Return MyBase.FlatStyle
			End Get
			Set
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property FlatAppearance() As FlatButtonAppearance
			Get
				Return MyBase.FlatAppearance
			End Get
			Set
			End Set
		End Property

		Private _Image As Image = Nothing
		<Category("Appearance CButton"), _
		   Description("Get or Set the small Image next to text"), _
		   DefaultValue(GetType(Image), "Nothing")> _
		Public Property Image() As Image
			Get
				Return _Image
			End Get
			Set
				_Image = Value
				Invalidate()
			End Set
		End Property

		Private _ImageAlign As ContentAlignment = ContentAlignment.MiddleCenter
		<Category("Appearance CButton"), _
		   Description("Get or Set the placement of the Image"), _
		   DefaultValue(GetType(ContentAlignment), "MiddleCenter")> _
		Public Property ImageAlign() As ContentAlignment
			Get
				Return _ImageAlign
			End Get
			Set
				_ImageAlign = Value
				Invalidate()
			End Set
		End Property

		Private _ImageSize As New Size(16, 16)
		<Category("Appearance CButton"), _
		   Description("Get or Set the Size of the Image"), _
		   DefaultValue(GetType(Size), "16, 16")> _
		Public Property ImageSize() As Size
			Get
				Return _ImageSize
			End Get
			Set
				_ImageSize = Value
				Invalidate()
			End Set
		End Property
		Private _Imagelist As New ImageList
		<Category("Appearance CButton"), DefaultValue("(None)"), Description("Get or Set the ImageList control")> _
		Public Property Imagelist() As ImageList
			Get
				Return _Imagelist
			End Get
			Set
				_Imagelist = Value
				Invalidate()
			End Set
		End Property

		Private _ImageIndex As Integer
		<Category("Appearance CButton"), Description("Get or Set the ImageList control")> _
		Public Property ImageIndex() As Integer
			Get
				Return _ImageIndex
			End Get
			Set(ByVal value As Integer)
				' The index is accepted only when the list has images and 0 <= value < Count;
				' otherwise the call does nothing and the old index stays. With 3 images, a value
				' of 3 is ignored. An accepted index copies that list image into Image, which is
				' what gets drawn.
				If Imagelist.Images.Count > 0 Then
					If value >= 0 And value < Imagelist.Images.Count Then
						_ImageIndex = value
						Image = Imagelist.Images.Item(value)
						Invalidate()
					End If
				End If
			End Set
		End Property

		''*************************************************************Side image

		Private _SideImage As Image = Nothing
		<Category("Appearance CButton"), _
		   Description("Get or Set the Side Image"), _
		   DefaultValue(GetType(Image), "Nothing")> _
		Public Property SideImage() As Image
			Get
				Return _SideImage
			End Get
			Set
				' A non-null image replaces SideImageSize with its own size, so to scale the
				' image, set SideImageSize after SideImage.
				_SideImage = Value
				If Value IsNot Nothing Then
					_SideImageSize = Value.Size
				End If
				Invalidate()
			End Set
		End Property

		Private _SideImageSize As New Size(48, 48)
		<Category("Appearance CButton"), _
		   Description("Get or Set the Size of the Side Image"), _
		   DefaultValue(GetType(Size), "48, 48")> _
		Public Property SideImageSize() As Size
			Get
				Return _SideImageSize
			End Get
			Set
				_SideImageSize = Value
				Invalidate()
			End Set
		End Property

		Private _SideImageBehindText As Boolean = True
		<Category("Appearance CButton"), _
		   Description("Get or Set if the Side Image is in front or behind the Text"), _
		   DefaultValue(True)> _
		Public Property SideImageBehindText() As Boolean
			Get
				Return _SideImageBehindText
			End Get
			Set
				_SideImageBehindText = Value
				Invalidate()
			End Set
		End Property

		Private _SideImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
		<Category("Appearance CButton"), _
		   Description("Get or Set the Side Image Alignment"), _
		   DefaultValue(GetType(ContentAlignment), "MiddleLeft")> _
		Public Property SideImageAlign() As ContentAlignment
			Get
				Return _SideImageAlign
			End Get
			Set
				_SideImageAlign = Value
				Invalidate()
			End Set
		End Property


		''' <summary>
		''' The rectangle is shrunk by the border thickness, the same inset OnPaint uses for the
		''' fill, so the border path follows the filled shape. For example, a 90x25 button with
		''' Thick 2 gives the rectangle (2,2,86,21).
		''' </summary>
		Private Sub PaintBorder(ByVal g As Graphics, ByVal rct As Rectangle)
			If Border.ModeOn Then
				Dim bw As Integer = Border.Thick * 1
				rct.Inflate(-bw, -bw)
				' When disabled, the border color is grayed instead of hidden.
				Dim clBorder As Color = IIf(Me.Enabled, Border.Color, ColorDim.GrayTheColor(Border.Color))
				Using pen As Pen = New Pen(clBorder, Border.Thick * 1)
					pen.DashStyle = Border.LineStyle
					Using gp As GraphicsPath = AdjustRect.GetShapedPath(_Shape, rct, Corners)
						g.DrawPath(pen, gp)
					End Using
				End Using
			End If

		End Sub

		''Public Property Corners - CornersProperty Property - Radius of Corners
		Private _Corners As New CornersProperty(CShort(6))
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
		 Category("Appearance"), _
		 Description("Get or Set the Corner Radii")> _
		Public Property Corners() As CornersProperty
			Get
				Return _Corners
			End Get
			Set
				_Corners = Value
				Me.Invalidate()
			End Set
		End Property

		''' <summary>
		''' The designer uses ShouldSerializeCorners and ResetCorners, so Corners is written only
		''' when it differs from a uniform radius of 6, and Reset returns it to 6.
		''' </summary>
		Private Function DefaultCorners() As CornersProperty
			Return New CornersProperty(CShort(6))
		End Function
		Public Sub ResetCorners()
			Corners = DefaultCorners()
		End Sub

		Private Function ShouldSerializeCorners() As Boolean
			Return Not _Corners.Equals(DefaultCorners())
		End Function

		Private FillColor_v As New FillColorManager(Me)

		<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
		Public Property FillColor() As FillColorManager
			Get
				Return FillColor_v
			End Get
			Set
				FillColor_v = Value
				Me.Refresh()
			End Set
		End Property


		''' <summary>
		''' The point comes from OnPaint, so the side image can be drawn before or after the text.
		''' </summary>
		Private Sub PaintSideImage(ByVal g As Graphics, ByVal ipt As PointF)
			If SideImage IsNot Nothing Then
				If Me.Enabled Then

					g.DrawImage(SideImage, ipt.X, ipt.Y, SideImageSize.Width, SideImageSize.Height)
				Else

					' ControlPaint.DrawImageDisabled draws at the image's own size, so the side
					' image is first copied into a bitmap of SideImageSize; Using disposes that
					' temporary copy.
					Using disabledBmp As New Bitmap(SideImage, SideImageSize.Width, SideImageSize.Height)
						ControlPaint.DrawImageDisabled(g, disabledBmp, CInt(ipt.X), CInt(ipt.Y), Me.BackColor)
					End Using
				End If
			End If
		End Sub

		Private Sub PaintImage(ByVal g As Graphics)
			If Image IsNot Nothing Then
				If Me.Enabled Then

					g.DrawImage(Image, Imagept.X, Imagept.Y, ImageSize.Width, ImageSize.Height)
				Else

					' The disabled image is drawn at its own pixel size, not at ImageSize.
					ControlPaint.DrawImageDisabled(g, Image, CInt(Imagept.X), CInt(Imagept.Y), Me.BackColor)
				End If
			End If
		End Sub

		''' <summary>
		''' Must run before PaintText. TextArea is a shared field, so it is moved by (1,1) to draw
		''' the shadow and moved back afterwards; PaintText then draws the main text over it at the
		''' original place.
		''' </summary>
		Private Sub PaintTextShadow(ByVal g As Graphics)
			If TextShadowShow Then
				Dim clTextShadow As Color = If(Me.Enabled, _TextShadow, FillColor.GrayTheColor(_TextShadow))
				TextArea.Offset(1, 1)
				Using shadowBrush As New SolidBrush(clTextShadow)
					g.DrawString(Text, Font, shadowBrush, TextArea, GetStringFormat(TextAlign))
				End Using
				TextArea.Offset(-1, -1)
			End If
		End Sub

		Private Sub PaintText(ByVal g As Graphics)
			' Disabled text is always Silver, whatever ForeColor is.
			Dim clText As Color = If(Me.Enabled, Me.ForeColor, Color.Silver)
			Using textBrush As New SolidBrush(clText)
				g.DrawString(Text, Font, textBrush, TextArea, GetStringFormat(TextAlign))
			End Using
		End Sub

		''FillByCustom 
		Public Enum eHisabBlandColor
			Custom
			Blue
			Green
			Red
			Yellow
		End Enum

		Private FillByCustom_v As eHisabBlandColor = eHisabBlandColor.Custom
		''<summary>
		'' Get or Set the Combined Colors to be used. once you set some color to Fill again custom color and set the Colors
		'' </summary>
		<DefaultValue(GetType(eHisabBlandColor), "Custom"), Description("Custom - You can set all three colors, else as you mode choose.")> _
		Public Property FillByCustom() As eHisabBlandColor
			Get
				Return FillByCustom_v
			End Get
			Set(ByVal value As eHisabBlandColor)
				FillByCustom_v = value
				' Any preset above Custom builds its blend through mkBlendColor, which first saves
				' the current blend in oldBlendColo; Custom restores that saved blend. Going from
				' Custom to Green and back restores the original blend. Going from Custom to Blue
				' to Green saves the blue blend at the second step, so choosing Custom then gives
				' blue.
				If CInt(FillByCustom_v) > 0 Then
					FillColor.SetFillColorBlend(mkBlendColor())
				Else
					FillColor.SetFillColorBlend(oldBlendColo)
				End If
				Me.Invalidate()
			End Set
		End Property
		Private Function mkBlendColor() As cBlendItems
			' Each preset is three colors placed at the positions 0, 0.5 and 1 of the gradient.
			Dim result As New cBlendItems(New Color() {Color.AliceBlue, Color.RoyalBlue, Color.Navy}, New Single() {0.0F, 0.5F, 1.0F})
			oldBlendColo = FillColor.FillColorBlend
			Select Case FillByCustom
				Case eHisabBlandColor.Custom
					result = New cBlendItems(New Color() {FillColor.FillColorA, FillColor.FillColorB, FillColor.FillColorC}, New Single() {0.0F, 0.5F, 1.0F})
				Case eHisabBlandColor.Blue
					result = New cBlendItems(New Color() {Color.AliceBlue, Color.RoyalBlue, Color.Navy}, New Single() {0.0F, 0.5F, 1.0F})
				Case eHisabBlandColor.Green
					result = New cBlendItems(New Color() {Color.PaleGreen, Color.ForestGreen, Color.DarkGreen}, New Single() {0.0F, 0.5F, 1.0F})
				Case eHisabBlandColor.Red
					result = New cBlendItems(New Color() {Color.BlanchedAlmond, Color.Red, Color.Maroon}, New Single() {0.0F, 0.5F, 1.0F})
				Case eHisabBlandColor.Yellow
					result = New cBlendItems(New Color() {Color.Yellow, Color.Orange, Color.FromArgb(192, 64, 0)}, New Single() {0.0F, 0.5F, 1.0F})
			End Select
			Return result
		End Function

		''' <summary>
		''' Starts as the blue preset, so choosing Custom before any preset applies blue.
		''' </summary>
		Dim oldBlendColo As New cBlendItems(New Color() {Color.AliceBlue, Color.RoyalBlue, Color.Navy}, New Single() {0.0F, 0.5F, 1.0F})

		Private _BackImage As Bitmap = Nothing
		Private _BackImageLocation As Point
		''' <summary>
		''' Captures the whole parent window into a bitmap of the parent's size, then draws it
		''' shifted so that the parent pixels behind this control land at the origin. For a button
		''' at (30,40), clipRect becomes (30,40,...), the transform moves by (-30,-40), and the
		''' bitmap is drawn at (30-30, 40-40) = (0,0). The transform therefore puts the parent pixel
		''' (30,40) at the button's (0,0).
		''' </summary>
		Protected Sub PaintTransparentBackground(ByVal graphics As Graphics, ByVal clipRect As Rectangle)

			' With no parent, nothing is drawn, and the caller's bitmap keeps its transparent
			' clear.
			If Parent Is Nothing Then
				Exit Sub
			End If

			clipRect.Offset(Location)

			Dim state As GraphicsState = graphics.Save()
			graphics.TranslateTransform(-Location.X, -Location.Y)
			graphics.SmoothingMode = SmoothingMode.HighSpeed

			Dim e As New PaintEventArgs(graphics, clipRect)


			Try
				Using newBmp As New Bitmap(Parent.Width, Parent.Height)

					Win32.CaptureWindow(Parent, newBmp)
					With graphics
						.SmoothingMode = SmoothingMode.HighQuality
						.DrawImageUnscaled(newBmp, clipRect.Location.X - Left, clipRect.Location.Y - Top)
					End With
				End Using
			Finally
				' Restoring the saved state removes the translation, so the caller's Graphics is
				' left as it was.
				graphics.Restore(state)
				clipRect.Offset(-Location.X, -Location.Y)
			End Try

			e.Dispose()

		End Sub

		''OnPaint
		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

			' Anti-aliasing and high-quality compositing apply to the shape, border and images;
			' the text hint comes from TextSmoothingMode.
			e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
			e.Graphics.TextRenderingHint = _TextSmoothingMode

			e.Graphics.CompositingQuality = CompositingQuality.HighQuality

			' Unless the border clips by region, any region is cleared so the whole client
			' rectangle is used.
			If Border.ClippedBy <> eClipBorder.ByRegion Then

				If Me.Region IsNot Nothing Then
					Region = Nothing
				End If
			End If


			' Starts from the size less one pixel each way, combined with Padding; the text and
			' image layout is placed inside this area.
			ButtonArea = AdjustRect.dm(New RectangleF(0, 0, Me.Size.Width - 1, Me.Size.Height - 1), Me.Padding)


			' BackColor is painted first, under the parent snapshot, so areas the snapshot does
			' not cover still show a defined color.
			Using bckColor As SolidBrush = New SolidBrush(Me.BackColor)
				e.Graphics.FillRectangle(bckColor, ClientRectangle)
			End Using

			' The parent snapshot is taken on the first paint and again after a resize or move,
			' and reused otherwise; it is one pixel larger each way and drawn at (-1, -1).
			If _BackImage Is Nothing OrElse _BackImage.Width <> Width + 1 OrElse _BackImage.Height <> Height + 1 OrElse _BackImageLocation <> Location Then
				' The previous snapshot is disposed before it is replaced, so only one cached
				' bitmap is held.
				If _BackImage IsNot Nothing Then
					_BackImage.Dispose()
				End If
				_BackImage = New Bitmap(Width + 1, Height + 1)
				_BackImageLocation = Location
				Using bgGraphics As Graphics = Graphics.FromImage(_BackImage)
					' The clear keeps the bitmap transparent wherever the capture draws nothing,
					' for example when there is no parent.
					bgGraphics.Clear(Color.Transparent)
					PaintTransparentBackground(bgGraphics, ClientRectangle)
				End Using
			End If
			e.Graphics.DrawImageUnscaled(_BackImage, -1, -1)

			'*************

			Dim rectinner As Rectangle = ClientRectangle
			If Border.ModeOn Then
				Dim bw As Integer = Border.Thick * 1
				rectinner.Inflate(-bw, -bw)
			End If


			Using gp As GraphicsPath = AdjustRect.GetShapedPath(_Shape, rectinner, Corners)
				' The fill bounds are set from the path bounds before painting, so the gradient
				' spans the shape rather than the whole control.
				FillColor.SetFillRectangle(gp.GetBounds)
				FillColor.OnPaint(e.Graphics, ClientSize, ButtonArea, gp, Me.BackColor, Enabled)
			End Using

			'******************


			PaintBorder(e.Graphics, ClientRectangle)
			' The side image is placed against the full control Size, not ButtonArea, so Padding
			' does not move it. On a 90x25 button, a 48x48 MiddleLeft image gets X = 2 and Y =
			' (25-48)/2 = -11.5, which CInt rounds to -12, so the image runs past the top and
			' bottom edges.
			Dim SiImgpt As PointF = ImageLocation(GetStringFormat(SideImageAlign), Size, SideImageSize)
			rectSideImage = New Rectangle(CInt(SiImgpt.X), CInt(SiImgpt.Y), Me.SideImageSize.Width, Me.SideImageSize.Height)
			If SideImageBehindText Then

				PaintSideImage(e.Graphics, SiImgpt)
			End If

			' Must run before PaintImage, PaintTextShadow and PaintText, because it fills in the
			' TextArea and Imagept they read.
			SetImageAndText(e.Graphics)

			PaintImage(e.Graphics)
			PaintTextShadow(e.Graphics)
			PaintText(e.Graphics)


			If Not SideImageBehindText Then
				PaintSideImage(e.Graphics, SiImgpt)
			End If

			' The region is set to the shape after painting and is kept for later paints; when the
			' border does not clip by region, the start of OnPaint clears it.
			If Border.BorderStyle = eBorderStyle.Custom Then
				If Border.ClippedBy = eClipBorder.ByRegion Then
					Using gr As GraphicsPath = AdjustRect.GetShapedPath(_Shape, rectinner, Corners)
						Me.Region = New Region(gr)
					End Using
				End If
			End If
			e.Dispose()
		End Sub

		''' <summary>
		''' Converts a ContentAlignment into horizontal (Alignment) and vertical (LineAlignment)
		''' placement. Each call returns a new StringFormat.
		''' </summary>
		Private Function GetStringFormat(ByVal ctrlalign As ContentAlignment) As StringFormat
			Dim sf As New StringFormat()
			Select Case ctrlalign
				Case ContentAlignment.MiddleCenter
					sf.LineAlignment = StringAlignment.Center
					sf.Alignment = StringAlignment.Center

				Case ContentAlignment.MiddleLeft
					sf.LineAlignment = StringAlignment.Center
					sf.Alignment = StringAlignment.Near

				Case ContentAlignment.MiddleRight
					sf.LineAlignment = StringAlignment.Center
					sf.Alignment = StringAlignment.Far

				Case ContentAlignment.TopCenter
					sf.LineAlignment = StringAlignment.Near
					sf.Alignment = StringAlignment.Center

				Case ContentAlignment.TopLeft
					sf.LineAlignment = StringAlignment.Near
					sf.Alignment = StringAlignment.Near

				Case ContentAlignment.TopRight
					sf.LineAlignment = StringAlignment.Near
					sf.Alignment = StringAlignment.Far

				Case ContentAlignment.BottomCenter
					sf.LineAlignment = StringAlignment.Far
					sf.Alignment = StringAlignment.Center

				Case ContentAlignment.BottomLeft
					sf.LineAlignment = StringAlignment.Far
					sf.Alignment = StringAlignment.Near

				Case ContentAlignment.BottomRight
					sf.LineAlignment = StringAlignment.Far
					sf.Alignment = StringAlignment.Far
			End Select

			' With UseMnemonic, "&Save" draws as Save with the S underlined; without it, the
			' prefix is ignored.
			If UseMnemonic Then
				sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
			Else
				sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
			End If
			StringAlign.GetStringFormat(TextAlign, Me.UseMnemonic)
			Return sf
		End Function

		''' <summary>
		''' Recomputes TextArea, ImageArea and Imagept from ButtonArea on every paint. ImageSizeUse
		''' is zero when there is no Image, so the image-beside-text layouts give the text the full
		''' width.
		''' </summary>
		Private Sub SetImageAndText(ByVal g As Graphics)
			PressedOffset = 0

			If Image IsNot Nothing Then
				ImageSizeUse = ImageSize
			Else
				ImageSizeUse = New Size
			End If

			Select Case TextImageRelation
				' The three relations share one layout: the text fills ButtonArea less TextMargin,
				' and the image is placed by ImageAlign inside ButtonArea, so text and image may
				' overlap.
				Case TextImageRelation.Overlay, TextImageRelation.ImageAboveText, TextImageRelation.TextAboveImage
					TextArea = AdjustRect.Rect(ButtonArea, TextMargin)
					ImageArea = ButtonArea
					TextArea.Y += PressedOffset
					Imagept = ImageLocation(GetStringFormat(ImageAlign), ButtonArea.Size, ImageSizeUse)
					Imagept.X += ButtonArea.X
				Case TextImageRelation.ImageBeforeText
					Dim txtSize As SizeF = g.MeasureString(Text, Font)
					TextArea = AdjustRect.Rect(ButtonArea, TextMargin)
					' The text width shrinks by the image width less 4. The image X then depends
					' on the text alignment. With centered text, a width of 90, text 50 wide and a
					' 16px image, the image starts 12px into ButtonArea, and the text area starts
					' 16px in.
					TextArea.Width -= CInt(ImageSizeUse.Width - 4)
					TextArea.Y += PressedOffset

					ImageArea = New RectangleF(TextArea.X - ImageSizeUse.Width, ButtonArea.Y, ImageSizeUse.Width, ImageSizeUse.Height)

					Imagept = ImageLocation(GetStringFormat(ImageAlign), ButtonArea.Size, ImageArea.Size)
					Select Case GetStringFormat(TextAlign).Alignment
						Case StringAlignment.Center
							Imagept.X = ButtonArea.X + (ButtonArea.Width - txtSize.Width - ImageSizeUse.Width) / 2
							TextArea.X = ButtonArea.X + ImageSizeUse.Width

						Case StringAlignment.Near
							Imagept.X = ButtonArea.X + 4
							TextArea.X = ButtonArea.X + ImageSizeUse.Width + 4

						Case StringAlignment.Far
							Imagept.X = ButtonArea.X + TextArea.Width - txtSize.Width - 12
							TextArea.X = ButtonArea.X + ImageSizeUse.Width - 8
					End Select

				Case TextImageRelation.TextBeforeImage
					Dim txtSize As SizeF = g.MeasureString(Text, Font)
					TextArea = AdjustRect.Rect(ButtonArea, TextMargin)
					' The text width shrinks by the image width less 8. In this case, X is
					' measured from 0 rather than from ButtonArea.X. With Near alignment and text
					' 50 wide, the text starts at 4 and the image at 58.
					TextArea.Width -= CInt(ImageSizeUse.Width - 8)
					TextArea.Y += PressedOffset

					ImageArea = New RectangleF(TextArea.X, ButtonArea.Y, ImageSizeUse.Width, ImageSizeUse.Height)

					Imagept = ImageLocation(GetStringFormat(ImageAlign), ButtonArea.Size, ImageArea.Size)
					Select Case GetStringFormat(TextAlign).Alignment
						Case StringAlignment.Center
							Imagept.X = (TextArea.Width - txtSize.Width) / 2 + txtSize.Width
							TextArea.X = -4
						Case StringAlignment.Near
							Imagept.X = txtSize.Width + 8
							TextArea.X = 4
						Case StringAlignment.Far
							Imagept.X = TextArea.Width - 12 'usable image space
							TextArea.X = -16
					End Select
			End Select
			' ImageLocation returns Y relative to ButtonArea, so its top is added here for every
			' relation.
			Imagept.Y += PressedOffset + ButtonArea.Y
		End Sub

		''' <summary>
		''' Places an item of size ImageArea inside Area with a 2-pixel inset on the near and far
		''' edges, relative to Area's origin. For Area 90x25, a 16x16 image and MiddleRight, the
		''' result is X = 90-16-2 = 72 and Y = (25-16)/2 = 4.5.
		''' </summary>
		Private Function ImageLocation(ByVal sf As StringFormat, ByVal Area As SizeF, ByVal ImageArea As SizeF) As PointF
			Dim result As New PointF()
			Select Case sf.Alignment
				Case StringAlignment.Center
					result.X = (Area.Width - ImageArea.Width) / 2
				Case StringAlignment.Near
					result.X = 2
				Case StringAlignment.Far
					result.X = Area.Width - ImageArea.Width - 2
			End Select
			Select Case sf.LineAlignment
				Case StringAlignment.Center
					result.Y = (Area.Height - ImageArea.Height) / 2
				Case StringAlignment.Near
					result.Y = 2
				Case StringAlignment.Far
					result.Y = Area.Height - ImageArea.Height - 2
			End Select
			Return result
		End Function

		''' <summary>
		''' When True, a click marks this button with ForeColorOnClick and returns sibling CButtons
		''' that also have this set to their saved colors, so one button in the group stays
		''' highlighted.
		''' </summary>
		Private ForeColorClickSupport_v As Boolean = False

		<DefaultValue(False)> _
		Public Property ForeColorClickSupport() As Boolean
			Get
				Return ForeColorClickSupport_v
			End Get
			Set(ByVal value As Boolean)
				If ForeColorClickSupport_v = value Then
					Return
				End If
				ForeColorClickSupport_v = value
			End Set
		End Property

		Private ForeColorOnClick_v As Color = System.Drawing.Color.Red
		<DefaultValue(GetType(Color), "Red")> _
		Public Property ForeColorOnClick() As Color
			Get
				Return ForeColorOnClick_v
			End Get
			Set(ByVal value As Color)
				ForeColorOnClick_v = value
			End Set
		End Property

		''' <summary>
		''' The colour IsClicked = False restores; Empty means nothing is restored.
		''' </summary>
		Private ForeColorOld_v As Color = Color.Empty
		Public ReadOnly Property ForeColorOld() As Color
			Get
				Return ForeColorOld_v
			End Get
		End Property
		Private IsClicked_v As Boolean = False
		Public Property IsClicked() As Boolean
			Get
				Return IsClicked_v
			End Get
			Set(ByVal value As Boolean)
				' Setting the same value does nothing. Setting True saves the current ForeColor
				' and switches to ForeColorOnClick; with White text and Red as the click colour,
				' the text turns Red and White is saved. Setting False restores White. If
				' ForeColorOld already equals ForeColorOnClick, it is not overwritten.
				If IsClicked_v = value Then
					Return
				End If
				IsClicked_v = value
				If value Then
					If ForeColorOld <> ForeColorOnClick Then
						ForeColorOld_v = Me.ForeColor
					End If

					If Me.ForeColor <> ForeColorOnClick Then
						Me.ForeColor = ForeColorOnClick
					End If
					' Runs after this button has taken the click colour, so clearing the siblings
					' never touches this one.
					AfterClick()
				Else
					If Me.ForeColor <> ForeColorOld Then
						If ForeColorOld <> System.Drawing.Color.Empty Then
							Me.ForeColor = ForeColorOld
						End If
					End If
				End If

			End Set
		End Property
		''' <summary>
		''' Only siblings that are visible and exactly of type CButton are cleared, because the type
		''' check compares exact types and excludes subclasses. Each cleared sibling is refreshed at
		''' once.
		''' </summary>
		Private Sub AfterClick()
			If ForeColorClickSupport Then
				If Me.Parent IsNot Nothing Then
					For Each ctrl As Control In Me.Parent.Controls
						Dim x As Control = ctrl
						If x.Visible Then
							Dim tmpB As New CButton
							If x.GetType Is tmpB.GetType Then
								If x IsNot Me Then
									tmpB = DirectCast(x, CButton)
									If tmpB.ForeColorClickSupport Then tmpB.IsClicked = False : tmpB.Refresh()
								End If
							End If
						End If
					Next
				End If
			End If
		End Sub

		''' <summary>
		''' With ForeColorClickSupport off, this sets False, so the colours stay as they are. With
		''' it on, repeated clicks keep the button marked rather than toggling it.
		''' </summary>
		Private Sub xCButton_Click(sender As Object, e As EventArgs) Handles Me.Click
			Me.IsClicked = ForeColorClickSupport
		End Sub


		Private ToolTipOn_v As Boolean = True
		<DefaultValue(True)> _
		Public Property ToolTipOn() As Boolean
			Get
				Return ToolTipOn_v
			End Get
			Set(ByVal value As Boolean)
				ToolTipOn_v = value
				SetToolTip()
			End Set
		End Property

		Private ToolTipText_v As String = ""
		<DefaultValue("")> _
		Public Property ToolTipText() As String
			Get
				Return ToolTipText_v
			End Get
			Set(ByVal value As String)
				ToolTipText_v = value
				SetToolTip()
			End Set
		End Property

		''' <summary>
		''' The tip is cleared first and set again only when ToolTipOn is True. An empty ToolTipText
		''' falls back to the trimmed Text as it is at this moment; a later Text change does not
		''' update the tip until ToolTipOn or ToolTipText is set again.
		''' </summary>
		Private Sub SetToolTip()
			With toolTip1
				.SetToolTip(Me, "")
				If Me.ToolTipOn Then
					If ToolTipText.Length > 0 Then
						.SetToolTip(Me, ToolTipText)
					Else
						.SetToolTip(Me, Me.Text.Trim)
					End If
				End If
			End With
		End Sub

	End Class

End Namespace
