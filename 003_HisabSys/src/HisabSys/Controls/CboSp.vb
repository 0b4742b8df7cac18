' A self-painted drop-down selector built on ListControl. It draws its own rounded,
' gradient-filled box with an arrow button, embeds a borderless TextBox for the current text, and
' shows a ListBox hosted in a ToolStripDropDown popup as the list. Items come either from the
' Items string collection, which arrayToObjCollect copies into the ListBox when no DataSource is
' set, or from a DataSource handed straight to the ListBox. Browsing moves only the ListBox
' selection; a click or Enter commits it through SelectedIndex, which copies the item text into
' the TextBox and raises SelectedIndexChanged. IsDroppedDown sizes and opens the popup, and the
' popup's Closed handler resets the open state, while AdjustControls computes the rectangles that
' both hit-testing and OnPaint rely on.
#Region "Imports"
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

#End Region

Namespace HisabSys.Controls
<DefaultProperty("Items")> _
Public Class CboSp
	Inherits ListControl
	#Region "Declarations"
	''' <summary>
	''' Hover state feeds OnPaint's gradient choice; it is cleared only when the pointer is really
	''' outside the client area, because the TextBox forwards its own MouseLeave here.
	''' </summary>
	Private hovered As Boolean = False
	Private pressed As Boolean = False
	''' <summary>
	''' Consumed by OnResize: when True, the next resize clears it and re-runs AdjustControls, which
	''' sets it again, so the following resize also re-lays out.
	''' </summary>
	Private resize_m As Boolean = False
	''' <summary>
	''' rectBtn is the 18-pixel arrow area at the right edge and rectContent the whole box outline;
	''' AdjustControls replaces these 1x1 placeholders during construction.
	''' </summary>
	Private rectBtn As New Rectangle(0, 0, 1, 1)
	Private rectContent As New Rectangle(0, 0, 1, 1)
	#End Region

	#Region "Private members"
	''' <summary>
	''' The ListBox is wrapped by _controlHost, which is the single item of _popupControl; _textBox
	''' is the only child added to this control itself.
	''' </summary>
	Private _controlHost As ToolStripControlHost
	Private _listBox As ListBox
	Private _popupControl As ToolStripDropDown
	Private _textBox As TextBox


	#End Region

	#Region "Overriden Dispose Method"
	''' <summary>
	''' The four owned parts are disposed only on explicit disposal, but the references are cleared
	''' on both paths, so members that use _textBox or _listBox without a null check cannot run
	''' afterwards.
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If _controlHost IsNot Nothing Then
				_controlHost.Dispose()
			End If
			If _listBox IsNot Nothing Then
				_listBox.Dispose()
			End If
			If _popupControl IsNot Nothing Then
				_popupControl.Dispose()
			End If
			If _textBox IsNot Nothing Then
				_textBox.Dispose()
			End If
		End If
		_controlHost = Nothing
		_listBox = Nothing
		_popupControl = Nothing
		_textBox = Nothing
		MyBase.Dispose(disposing)
	End Sub

	#End Region

	#Region "Events"
	''' <summary>
	''' Occurs when IsDroppedDown changed to True.
	''' </summary>
	<Category("Behavior"), Description("Occurs when IsDroppedDown changed to True.")> _
	Public Event DroppedDown As DroppedDownEventHandler
	''' <summary>
	''' Occurs when the SelectedIndex property changes.
	''' </summary>
	<Category("Behavior"), Description("Occurs when the SelectedIndex property changes.")> _
	Public Shadows Event SelectedIndexChanged As EventHandler
	''' <summary>
	''' Occurs whenever a particular item/area needs to be painted.
	''' </summary>
	<Category("Behavior"), Description("Occurs whenever a particular item/area needs to be painted.")> _
	Public Event DrawItem As DrawItemEventHandler
	''' <summary>
	''' Occurs whenever a particular item's height needs to be calculated.
	''' </summary>
	<Category("Behavior"), Description("Occurs whenever a particular item's height needs to be calculated.")> _
	Public Event MeasureItem As MeasureItemEventHandler

	#End Region

	#Region "Properties"
	''' <summary>
	''' Color1 draws the outer border and the separator gradient; Color2 is the idle background and
	''' separator colour; Color4 replaces Color2 while hovered, open or focused. Each setter
	''' repaints children too.
	''' </summary>
	Private _color1 As Color = Color.White
	<DefaultValue(GetType(Color), "White")> _
	Public Property Color1() As Color
		Get
			Return _color1
		End Get
		Set
			_color1 = Value
			Invalidate(True)
		End Set
	End Property
	Private _color2 As Color = Color.Gainsboro
	<DefaultValue(GetType(Color), "Gainsboro")> _
	Public Property Color2() As Color
		Get
			Return _color2
		End Get
		Set
			_color2 = Value
			Invalidate(True)
		End Set
	End Property
	Private _color4 As Color = Color.PaleGoldenrod
	<DefaultValue(GetType(Color), "PaleGoldenrod")> _
	Public Property Color4() As Color
		Get
			Return _color4
		End Get
		Set
			_color4 = Value
			Invalidate(True)
		End Set
	End Property

	''' <summary>
	''' Upper bound in pixels for the list height, applied only when the list opens and the first
	''' MaxDropDownItems items would be taller.
	''' </summary>
	Private _dropDownHeight As Integer = 200
	<DefaultValue(200)> _
	Public Property DropDownHeight() As Integer
		Get
			Return _dropDownHeight
		End Get
		Set
			_dropDownHeight = Value
		End Set
	End Property
	''' <summary>
	''' Design-time string list that is not bound directly; it is copied into the ListBox when the
	''' list opens or when SelectedIndex sees a count mismatch, so edits to it do not repaint or
	''' reselect by themselves.
	''' </summary>
	Private _ColumnNames As Collection(Of String) = New Collection(Of String)()
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Items() As Collection(Of String)
		Get
			Return _ColumnNames
		End Get
	End Property

	''' <summary>
	''' Skipped once a DataSource is set, since the bound ListBox then owns its items; otherwise
	''' both branches clear first, so an empty Items leaves an empty list.
	''' </summary>
	Private Sub arrayToObjCollect()
		If _listBox.DataSource IsNot Nothing Then Return
		If _ColumnNames.Count > 0 Then
			_listBox.Items.Clear()
			For Each columnName As String In _ColumnNames
				_listBox.Items.Add(columnName)
			Next
		Else
			_listBox.Items.Clear()
		End If
	End Sub
	''' <summary>
	''' Width given to the hosted ListBox each time the list opens; starts as the control width and
	''' follows Width afterwards only in design mode (see OnResize).
	''' </summary>
	Private _dropDownWidth As Integer = 0
	<Browsable(False)> _
	Public Property DropDownWidth() As Integer
		Get
			Return _dropDownWidth
		End Get
		Set
			_dropDownWidth = Value
		End Set
	End Property
	''' <summary>
	''' Number of leading items whose heights set the list height; with the default 8 and 15-pixel
	''' items the list gets 8 x 15 + 3 = 123 pixels, as long as that stays within DropDownHeight.
	''' </summary>
	Private _maxDropDownItems As Integer = 8
	<DefaultValue(8)> _
	Public Property MaxDropDownItems() As Integer
		Get
			Return _maxDropDownItems
		End Get
		Set
			_maxDropDownItems = Value
		End Set
	End Property

	''' <summary>
	''' The ListBox is bound first so its items exist by the time OnDataSourceChanged runs
	''' SelectedIndex = 0; OnDataSourceChanged is then also called directly.
	''' </summary>
	Public Shadows Property DataSource() As Object
		Get
			Return MyBase.DataSource
		End Get
		Set
			_listBox.DataSource = Value
			MyBase.DataSource = Value
			OnDataSourceChanged(EventArgs.Empty)
		End Set
	End Property

	''' <summary>
	''' Passes straight through to the ListBox, so all indexes used by SelectedIndex refer to the
	''' ListBox order, not to the order of Items.
	''' </summary>
	Public Property Soreted() As Boolean
		Get
			Return _listBox.Sorted
		End Get
		Set
			_listBox.Sorted = Value
		End Set
	End Property

	''' <summary>
	''' Indicates whether the code or the OS will handle the drawing of elements in the list.
	''' </summary>
	<DefaultValue(GetType(DrawMode), "Normal")> _
	<Category("Behavior"), Description("Indicates whether the code or the OS will handle the drawing of elements in the list.")> _
	Public Overloads Property DrawMode() As DrawMode
		Get
			' Stored on the ListBox; any non-Normal mode switches to the painting in
			' _listBox_DrawItem, and OwnerDrawFixed also to the fixed 15-pixel height from
			' _listBox_MeasureItem.
			Return _listBox.DrawMode
		End Get
		Set
			_listBox.DrawMode = Value
		End Set
	End Property
	''' <summary>
	''' DropDownList hides the TextBox and lets OnPaint draw the text; other styles show the
	''' editable TextBox. OnMouseDown opens the list from the button only in DropDownList style.
	''' </summary>
	Private _dropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDownList
	<DefaultValue(GetType(ComboBoxStyle), "DropDownList")> _
	Public Property DropDownStyle() As ComboBoxStyle
		Get
			Return _dropDownStyle
		End Get
		Set
			_dropDownStyle = Value
			If _dropDownStyle = ComboBoxStyle.DropDownList Then
				_textBox.Visible = False
			Else
				_textBox.Visible = True
			End If
			Me.Invalidate(True)
		End Set
	End Property
	''' <summary>
	''' Shadows the base so the base background can stay Transparent as set in the constructor; this
	''' value colours the TextBox and the fill gradients in OnPaint.
	''' </summary>
	Private _backColor As Color = Color.White
	<DefaultValue(GetType(Color), "White")> _
	Public Shadows Property BackColor() As Color
		Get
			Return _backColor
		End Get
		Set
			_backColor = Value
			_textBox.BackColor = Value
			Me.Invalidate(True)
		End Set
	End Property
	''' <summary>
	''' Kept in step with the popup by _popupControl_Closed, so it also turns False when the popup
	''' closes on its own, for example after a click elsewhere.
	''' </summary>
	Private _isDroppedDown As Boolean = False
	''' <summary>
	''' Gets/Sets the state of the dropdown, i.e., visible or not.
	''' </summary>
	Public Property IsDroppedDown() As Boolean
		Get
			Return _isDroppedDown
		End Get
		Set
			' Close the popup only on a True-to-False change; assigning False while already closed
			' just repaints.
			If _isDroppedDown AndAlso Not Value Then
				If _popupControl.IsDropDown Then
					_popupControl.Close()
				End If
			End If

			_isDroppedDown = Value

			If _isDroppedDown Then
				' Each opening repopulates from Items (unless bound) and reapplies DropDownWidth
				' before measuring.
				arrayToObjCollect()

				_controlHost.Control.Width = _dropDownWidth
				_listBox.Refresh()
				If _listBox.Items.Count > 0 Then
					Dim totalItemHeight As Integer = 0
					Dim index As Integer = 0
					Dim totalDropDownHeight As Integer = 0
					Dim maxItemHeight As Integer = 0

					' Sums every item's height but freezes totalDropDownHeight after index
					' MaxDropDownItems - 1, and tracks the tallest item. With 20 items of 15
					' pixels and the default 8, it freezes at 120.
					For Each item As Object In _listBox.Items
						Dim myItemHeight As Integer = _listBox.GetItemHeight(index)

						If maxItemHeight < myItemHeight Then
							maxItemHeight = myItemHeight
						End If
						totalItemHeight += myItemHeight
						If index <= _maxDropDownItems - 1 Then
							totalDropDownHeight = totalItemHeight
						End If
						index += 1
					Next

					' Continuing the example, 120 is not above 200 and is above 15, so the ListBox
					' gets 123; a taller list is capped at DropDownHeight + 3, and a single item
					' still gets its full height + 3. An empty list gets 15.
					If totalDropDownHeight > _dropDownHeight Then
						_listBox.Height = _dropDownHeight + 3
					Else
						If totalDropDownHeight > maxItemHeight Then
							_listBox.Height = totalDropDownHeight + 3
						Else
							_listBox.Height = maxItemHeight + 3
						End If
					End If
				Else
					_listBox.Height = 15
				End If
				' The popup is placed relative to this control, normally just below it and above
				' it when it would run past the screen bottom.
				_popupControl.Show(Me, CalculateDropPosition(), ToolStripDropDownDirection.BelowRight)
			End If

			Invalidate()

			' DroppedDown is raised only on opening and after the repaint request, and
			' OnDroppedDown then moves focus into the list.
			If _isDroppedDown Then
				OnDroppedDown(Me, EventArgs.Empty)
			End If
		End Set
	End Property
	#End Region

	#Region "Protected Overriden members"

	Public Sub New()


		' User painting with a transparent base background and double buffering; Selectable and
		' ContainerControl let the control take focus and host the TextBox.
		SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.ContainerControl Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserMouse Or ControlStyles.Selectable, True)

		MyBase.BackColor = Color.Transparent
		' Height is only a starting value: AdjustControls recomputes it from the TextBox, for
		' example 4 + 13 + 4 = 21 for a 13-pixel TextBox.
		Height = 21
		Width = 95

		SuspendLayout()

		_textBox = New TextBox()
		_textBox.BorderStyle = BorderStyle.None
		_textBox.Location = New Point(3, 4)
		_textBox.Size = New Size(60, 13)
		_textBox.TabIndex = 0
		_textBox.WordWrap = False
		_textBox.Margin = New Padding(0)
		_textBox.Padding = New Padding(0)
		_textBox.TextAlign = HorizontalAlignment.Left
		' Adding the TextBox triggers OnControlAdded, which forwards its mouse and focus events to
		' this control. It must exist before AdjustControls, which sizes everything from its
		' height.
		Controls.Add(_textBox)

		ResumeLayout(False)
		AdjustControls()

		' _listBox
		_listBox = New ListBox()
		' The ListBox lives in the popup rather than under a form, so it gets its own
		' BindingContext; without one it could not resolve a DataSource.
		_listBox.IntegralHeight = True
		_listBox.BorderStyle = BorderStyle.FixedSingle
		_listBox.SelectionMode = SelectionMode.One
		_listBox.BindingContext = New BindingContext()
		' _controlHost
		_controlHost = New ToolStripControlHost(_listBox)
		_controlHost.Padding = New Padding(0)
		_controlHost.Margin = New Padding(0)
		' A fixed-size host keeps the width set from DropDownWidth, while the auto-sized popup
		' follows the host.
		_controlHost.AutoSize = False
		' _popupControl
		_popupControl = New ToolStripDropDown()
		_popupControl.Padding = New Padding(0)
		_popupControl.Margin = New Padding(0)
		_popupControl.AutoSize = True
		_popupControl.DropShadowEnabled = False
		_popupControl.Items.Add(_controlHost)

		_dropDownWidth = Width

		AddHandler _listBox.MeasureItem, AddressOf _listBox_MeasureItem
		AddHandler _listBox.DrawItem, AddressOf _listBox_DrawItem
		AddHandler _listBox.MouseClick, AddressOf _listBox_MouseClick
		AddHandler _listBox.MouseMove, AddressOf _listBox_MouseMove
		AddHandler _popupControl.Closed, AddressOf _popupControl_Closed
		AddHandler _textBox.Resize, AddressOf _textBox_Resize
		AddHandler _textBox.TextChanged, AddressOf _textBox_TextChanged
		' Key events from the TextBox, ListBox and popup all funnel into OnKeyDown, so arrows,
		' Enter, Escape and F4 work wherever focus is.
		AddHandler _textBox.KeyDown, AddressOf all_KeyDown
		AddHandler _listBox.KeyDown, AddressOf all_KeyDown
		AddHandler _popupControl.KeyDown, AddressOf all_KeyDown

	End Sub

	Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
		' Selects the first item on every rebind; the SelectedIndex setter ignores this when the
		' list is empty.
		SelectedIndex = 0
		MyBase.OnDataSourceChanged(e)
	End Sub
	Protected Overrides Sub OnDisplayMemberChanged(ByVal e As EventArgs)
		_listBox.DisplayMember = DisplayMember
		' Reassigning the same index refreshes the TextBox with the item's text under the new
		' display member; OnValueMemberChanged does the same.
		SelectedIndex = SelectedIndex
		MyBase.OnDisplayMemberChanged(e)
	End Sub
	Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
		Invalidate(True)
		MyBase.OnEnabledChanged(e)
	End Sub
	Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
		_textBox.ForeColor = ForeColor
		MyBase.OnForeColorChanged(e)
	End Sub
	Protected Overrides Sub OnFormatInfoChanged(ByVal e As EventArgs)
		_listBox.FormatInfo = FormatInfo
		MyBase.OnFormatInfoChanged(e)
	End Sub
	Protected Overrides Sub OnFormatStringChanged(ByVal e As EventArgs)
		_listBox.FormatString = FormatString
		MyBase.OnFormatStringChanged(e)
	End Sub
	Protected Overrides Sub OnFormattingEnabledChanged(ByVal e As EventArgs)
		_listBox.FormattingEnabled = FormattingEnabled
		MyBase.OnFormattingEnabledChanged(e)
	End Sub
	Public Overrides Property Font() As Font
		Get
			Return MyBase.Font
		End Get
		Set
			' Flags the next OnResize to redo the layout; the new font also resizes the TextBox,
			' whose Resize handler runs AdjustControls as well.
			resize_m = True
			_textBox.Font = Value
			MyBase.Font = Value
			Invalidate(True)
		End Set
	End Property
	''' <summary>
	''' Child mouse and focus events are rerouted into this control's own handlers, so a click on
	''' the text area can open the list and hover covers the whole box.
	''' </summary>
	Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
		AddHandler e.Control.MouseDown, AddressOf Control_MouseDown
		AddHandler e.Control.MouseEnter, AddressOf Control_MouseEnter
		AddHandler e.Control.MouseLeave, AddressOf Control_MouseLeave
		AddHandler e.Control.GotFocus, AddressOf Control_GotFocus
		AddHandler e.Control.LostFocus, AddressOf Control_LostFocus
		MyBase.OnControlAdded(e)
	End Sub
	Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
		hovered = True
		Invalidate(True)
		MyBase.OnMouseEnter(e)
	End Sub
	Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
		' MouseLeave also fires when the pointer moves onto the TextBox; the screen test keeps
		' hovered set in that case.
		If Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then
			hovered = False
			Invalidate(True)
		End If
		MyBase.OnMouseLeave(e)
	End Sub
	''' <summary>
	''' MousePosition (screen coordinates) is used instead of e.Location because events forwarded
	''' from the TextBox carry TextBox-relative coordinates. Focus always goes to the TextBox; the
	''' list opens only from the arrow area in DropDownList style.
	''' </summary>
	Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
		_textBox.Focus()
		If RectangleToScreen(rectBtn).Contains(MousePosition) AndAlso DropDownStyle = ComboBoxStyle.DropDownList Then
			pressed = True
			Invalidate(True)
			If Not IsDroppedDown Then
				IsDroppedDown = True
			End If
		End If
	End Sub
	Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
		pressed = False
		If Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then
			hovered = False
		Else
			hovered = True
		End If
		Invalidate()
	End Sub

	Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
		' Scrolling down asks for the next index, which the SelectedIndex setter ignores past the
		' last item; scrolling up stops at index 0.
		If e.Delta < 0 Then
			SelectedIndex += 1
		ElseIf e.Delta > 0 Then
			If SelectedIndex > 0 Then
				SelectedIndex -= 1
			End If
		End If
		MyBase.OnMouseWheel(e)
	End Sub
	Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
		Invalidate(True)
		MyBase.OnGotFocus(e)
	End Sub
	Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
		' Focus moving between this control and its TextBox does not count as leaving, so the
		' focused look is kept.
		If Not ContainsFocus Then
			Invalidate()
		End If
		MyBase.OnLostFocus(e)
	End Sub

	Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
		' The shadowing event is raised before the base handler, so subscribers to this class's
		' SelectedIndexChanged hear first.
		RaiseEvent SelectedIndexChanged(Me, e)
		MyBase.OnSelectedIndexChanged(e)
	End Sub
	Protected Overrides Sub OnValueMemberChanged(ByVal e As EventArgs)
		_listBox.ValueMember = ValueMember
		SelectedIndex = SelectedIndex
		MyBase.OnValueMemberChanged(e)
	End Sub
	Protected Overrides Sub OnResize(ByVal e As EventArgs)
		' A flagged resize re-runs AdjustControls, which can change Height and cause one more
		' resize; an unflagged one only repaints.
		If resize_m Then
			resize_m = False
			AdjustControls()
			Invalidate(True)
		Else
			Invalidate(True)
		End If
		' Only in the designer does resizing carry the new width into DropDownWidth, which the
		' constructor otherwise sets once.
		If DesignMode Then
			_dropDownWidth = Width
		End If
		MyBase.OnResize(e)
	End Sub

	''' <summary>
	''' The text lives in the TextBox, also when it is hidden in DropDownList style and OnPaint
	''' draws it instead.
	''' </summary>
	Public Overrides Property Text() As String
		Get
			Return _textBox.Text

		End Get
		Set
			_textBox.Text = Value
			MyBase.Text = _textBox.Text
			OnTextChanged(EventArgs.Empty)
		End Set
	End Property
	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

		e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
		' Inner rectangles move 1 pixel right and down and lose 3 in size, so with rectContent at
		' 95 x 21 the fill is 92 x 18 at (1,1).
		Dim rectBtnInner As Rectangle = rectBtn
		rectBtnInner.X += 1
		rectBtnInner.Y += 1
		rectBtnInner.Width -= 3
		rectBtnInner.Height -= 3
		' The button path is rounded only on its right side, using the radii from Corners, so it
		' joins the box's rounded right edge.
		Dim pathBtn As GraphicsPath = CreateRoundRectangle(rectBtnInner, 0, Corners.UpperRight, Corners.LowerRight, 0)

		Dim rectBorder As Rectangle = rectContent
		rectBorder.Width -= 1
		rectBorder.Height -= 1
		Dim pathContent As GraphicsPath = CreateRoundRectangle(rectBorder, Corners.UpperLeft, Corners.UpperRight, Corners.LowerRight, Corners.LowerLeft)
		Dim rectFill As Rectangle = rectContent
		rectFill.X += 1
		rectFill.Y += 1
		rectFill.Width -= 3
		rectFill.Height -= 3
		Dim pathContentFill As GraphicsPath = CreateRoundRectangle(rectFill, Corners.UpperLeft, Corners.UpperRight, Corners.LowerRight, Corners.LowerLeft)
		' The outline gradient fades from Color2 when idle, or Color4 when hovered, open or
		' focused, to transparent.
		Dim backBrush As Brush = New LinearGradientBrush(New Rectangle(rectFill.X, rectFill.Y, rectFill.Width, rectFill.Height + 1), If((Not hovered AndAlso Not IsDroppedDown) AndAlso Not ContainsFocus, Color2, Color4), Color.Transparent, LinearGradientMode.Vertical)

		Dim controlBrush As Brush
		' In DropDownList style the face fades from white to BackColor, with the alphas swapped
		' while open; hover inverts the fade and focus, checked last, wins over hover. Each
		' replaced brush is disposed first.
		If DropDownStyle = ComboBoxStyle.DropDownList Then
			controlBrush = New LinearGradientBrush(pathContentFill.GetBounds(), Color.FromArgb(If(IsDroppedDown, 100, 255), Color.White), Color.FromArgb(If(IsDroppedDown, 255, 100), BackColor), LinearGradientMode.Vertical)

			If hovered Then
				controlBrush.Dispose()
				controlBrush = New LinearGradientBrush(pathContentFill.GetBounds(), Color.FromArgb(If(IsDroppedDown, 255, 100), Color.White), Color.FromArgb(If(IsDroppedDown, 100, 255), BackColor), LinearGradientMode.Vertical)
			End If

			If Focused Then
				controlBrush.Dispose()
				controlBrush = New LinearGradientBrush(pathContentFill.GetBounds(), Color.FromArgb(If(IsDroppedDown, 100, 255), Color.White), Color.FromArgb(If(IsDroppedDown, 255, 100), DarkerColor(BackColor, 50F)), LinearGradientMode.Vertical)
			End If
		Else
			controlBrush = New SolidBrush(BackColor)
		End If

		Dim penBorder As New Pen(Color1, 0F)
		Dim backBrushBorder As New Pen(backBrush, 0F)

		Dim vertLineBrush As New LinearGradientBrush(rectBtn, Color1, Color2, LinearGradientMode.Vertical)

		' The separator fades from transparent at both ends to Color2 in the middle.
		Dim blend As New ColorBlend()
		blend.Colors = New Color() {Color.Transparent, Color2, Color.Transparent}
		blend.Positions = New Single() {0F, 0.5F, 1F}

		vertLineBrush.InterpolationColors = blend

		Dim vertLinePen As New Pen(vertLineBrush, 0F)

		Dim highlightBrush As Brush = New LinearGradientBrush(pathBtn.GetBounds(), Color.FromArgb(100, If(IsDroppedDown, Color2, Color.White)), Color.FromArgb(100, If(IsDroppedDown, Color.White, Color2)), LinearGradientMode.Vertical)

		Dim rectFill2 As Rectangle = rectContent
		rectFill2.X += 1
		rectFill2.Y += 1
		rectFill2.Width -= 3
		rectFill2.Height -= 3
		Using pathContentFill2 As GraphicsPath = CreateRoundRectangle(rectFill2, Corners.UpperLeft, Corners.UpperRight, Corners.LowerRight, Corners.LowerLeft)
			e.Graphics.FillPath(controlBrush, pathContentFill2)
		End Using
		' The button highlight is painted only in the editable styles.
		If DropDownStyle <> ComboBoxStyle.DropDownList Then
			e.Graphics.FillPath(highlightBrush, pathBtn)
		End If
		e.Graphics.DrawPath(penBorder, pathContent)
		e.Graphics.DrawPath(backBrushBorder, pathContentFill)
		' The separator sits one pixel inside the button's left edge and spans the fill height.
		e.Graphics.DrawLine(vertLinePen, rectBtn.Left + 1, rectFill.Top + 1, rectBtn.Left + 1, rectFill.Bottom - 1)

		Dim rect As Rectangle = rectBtnInner
		rectBtnInner.Width -= 4

		' The origin moves to the centre of the button, so the arrow points are relative: a
		' triangle 6 pixels wide and 4.5 high pointing down.
		e.Graphics.TranslateTransform(rect.Left + (rect.Width / 2.0F), rect.Top + (rect.Height / 2.0F))
		Using pathArrow As GraphicsPath = New GraphicsPath()
			Dim arrowPoint() As PointF = New PointF(2) {}
			arrowPoint(0) = New PointF(-3, -1.5F)
			arrowPoint(1) = New PointF(3, -1.5F)
			arrowPoint(2) = New PointF(0, 3)
			pathArrow.AddLine(arrowPoint(0), arrowPoint(1))
			pathArrow.AddLine(arrowPoint(1), arrowPoint(2))
			pathArrow.CloseFigure()

			e.Graphics.RotateTransform(0F)

			Using fillBrush As SolidBrush = New SolidBrush(If(Enabled, Color.Gray, Color.Gainsboro))
				e.Graphics.FillPath(fillBrush, pathArrow)
			End Using
			' Resetting the transform keeps the later text drawing from being offset by the
			' arrow's translation.
			e.Graphics.ResetTransform()
		End Using


		' In DropDownList style the hidden TextBox still supplies position and text; the text is
		' drawn 3 pixels left of its bounds, greyed through ControlPaint when disabled.
		If DropDownStyle = ComboBoxStyle.DropDownList Then
			If _textBox.Visible Then
				_textBox.Visible = False
			End If

			Dim stringFormat As New StringFormat(StringFormatFlags.NoWrap)
			stringFormat.Alignment = StringAlignment.Near

			Dim textBounds As Rectangle = _textBox.Bounds
			textBounds.Offset(-3, 0)

			Dim fillBrushSld As New SolidBrush(ForeColor)

			If Enabled Then
				e.Graphics.DrawString(_textBox.Text, Font, fillBrushSld, textBounds.Location)
			Else
				ControlPaint.DrawStringDisabled(e.Graphics, _textBox.Text, Font, BackColor, textBounds, stringFormat)
			End If
			fillBrushSld.Dispose()
			stringFormat.Dispose()
		End If

		' Every pen, brush and path created above is released here on each paint.
		pathContent.Dispose()
		pathContentFill.Dispose()
		pathBtn.Dispose()
		penBorder.Dispose()
		backBrushBorder.Dispose()
		vertLinePen.Dispose()
		controlBrush.Dispose()
		backBrush.Dispose()
		vertLineBrush.Dispose()
		highlightBrush.Dispose()
	End Sub

	''' <summary>
	''' Radii for the rounded outline, 6 by default; ResetCorners and ShouldSerializeCorners follow
	''' the designer naming pattern so only non-default values are saved.
	''' </summary>
	Private _Corners As New CornersProperty(6)
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("Get or Set the Corner Radii")> _
	Public Property Corners() As CornersProperty
		Get
			Return _Corners
		End Get
		Set
			_Corners = Value
			Invalidate()
		End Set
	End Property
	Private Function DefaultCorners() As CornersProperty
		Return New CornersProperty(6)
	End Function
	Public Sub ResetCorners()
		Corners = DefaultCorners()
	End Sub
	Private Function ShouldSerializeCorners() As Boolean
		Return (Not _Corners.Equals(DefaultCorners()))
	End Function

	''' <summary>
	''' The committed index is kept apart from the ListBox's own selection, which moves while
	''' browsing with the mouse or arrows and is committed only here.
	''' </summary>
	Private _selectedIndex As Integer = -1
	<Browsable(False)> _
	Public Overrides Property SelectedIndex() As Integer
		Get
			Return _selectedIndex
		End Get
		Set
			If _listBox IsNot Nothing Then
				' A count mismatch rebuilds the ListBox from Items before validating, so indexes
				' into a freshly edited Items resolve.
				If _listBox.Items.Count <> _ColumnNames.Count Then arrayToObjCollect()
				If _listBox.Items.Count = 0 Then
					Return
				End If
				' When bound, -1 is ignored, so a bound control cannot be cleared this way;
				' unbound, -1 clears the ListBox selection and the text.
				If DataSource IsNot Nothing AndAlso Value = -1 Then
					Return
				End If
				' Out-of-range values are dropped without raising anything, for example scrolling
				' past the last item.
				If Value <= _listBox.Items.Count - 1 AndAlso Value >= -1 Then
					_listBox.SelectedIndex = Value
					_selectedIndex = Value
					_textBox.Text = _listBox.GetItemText(_listBox.SelectedItem)
					OnSelectedIndexChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Setting an item selects it in the ListBox and commits through SelectedIndex, so an item not
	''' in the list yields -1 and follows the -1 rules above.
	''' </summary>
	<Browsable(False)> _
	Public Overloads Property SelectedItem() As Object
		Get
			Return _listBox.SelectedItem
		End Get
		Set
			_listBox.SelectedItem = Value
			SelectedIndex = _listBox.SelectedIndex
		End Set
	End Property
	''' <summary>
	''' The base ListControl resolves a value through its data manager and assigns SelectedIndex,
	''' which lands in the override above.
	''' </summary>
	<Browsable(False)> _
	Public Overloads Property SelectedValue() As Object
		Get
			Return MyBase.SelectedValue
		End Get
		Set
			MyBase.SelectedValue = Value
		End Set
	End Property
	''' <summary>
	''' Item storage lives in the ListBox, so these ListControl callbacks do nothing here.
	''' </summary>
	Protected Overrides Sub RefreshItem(ByVal index As Integer)
	End Sub
	Protected Overrides Sub RefreshItems()
	End Sub
	Protected Overrides Sub SetItemCore(ByVal index As Integer, ByVal value As Object)
	End Sub
	Protected Overrides Sub SetItemsCore(ByVal items As IList)
	End Sub

	''' <summary>
	''' These forwarders let the TextBox's focus and mouse events drive this control's own
	''' overrides.
	''' </summary>
	Private Sub Control_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
		OnLostFocus(e)
	End Sub
	Private Sub Control_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
		OnGotFocus(e)
	End Sub
	Private Sub Control_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
		OnMouseLeave(e)
	End Sub
	Private Sub Control_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
		OnMouseEnter(e)
	End Sub
	Private Sub Control_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

		OnMouseDown(e)
	End Sub

	#End Region

	#Region "Private methods"
	''' <summary>
	''' Opens the popup at a fixed offset relative to this control, except in the designer.
	''' </summary>
	Private Sub showDropDown()
		If DesignMode Then
			Return
		End If
		_popupControl.Show(Me, CType(New Size(187, 170), Point))
	End Sub

	''' <summary>
	''' Closing raises Closed, whose handler resets the open state and repaints.
	''' </summary>
	Private Sub hideDropDown()
		If _popupControl.Visible Then
			_popupControl.Close()
		End If
	End Sub

	Private NextKeySupport_v As Boolean = True
	<Description("False - No support to focus next control by pressing ENTER key"), DefaultValue(True)> _
	Public Property NextKeySupport() As Boolean
		Get
			Return NextKeySupport_v
		End Get
		Set
			NextKeySupport_v = Value
		End Set
	End Property
	''' <summary>
	''' With NextKeySupport, Enter sends a Tab to move focus and then still reaches the Enter case
	''' below, which commits the list selection and closes the popup.
	''' </summary>
	Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)

		If NextKeySupport Then
			If e.KeyCode = Keys.Enter Then
				SendKeys.Send(vbTab)
			End If
		End If
		' F4 toggles the list; opening returns at once, while closing continues into the Select,
		' where F4 falls to the base handler.
		If e.KeyCode = Keys.F4 Then
			If Not IsDroppedDown Then
				IsDroppedDown = True
				Return
			Else
				IsDroppedDown = False
			End If
		End If
		' When the pointer is over the list, it is moved onto the newly selected item so the next
		' MouseMove does not snap the selection back to the item under the pointer.
		Dim containsMouse As Boolean = False
		If _listBox.RectangleToScreen(_listBox.ClientRectangle).Contains(MousePosition) Then
			containsMouse = True
		End If
		Select Case e.KeyCode
			Case Keys.Down
				' Down goes from no selection to the first item, then steps forward and stops at
				' the last.
				If _listBox.SelectedIndex < 0 AndAlso _listBox.Items.Count > 0 Then
					_listBox.SelectedIndex = 0
				ElseIf _listBox.SelectedIndex < _listBox.Items.Count - 1 Then
					_listBox.SelectedIndex += 1
				End If

				If containsMouse Then
					Dim pnt As Point = _listBox.GetItemRectangle(_listBox.SelectedIndex).Location
					pnt.X = _listBox.PointToClient(MousePosition).X
					Cursor.Position = _listBox.PointToScreen(pnt)
					If _listBox.SelectedIndex <> -1 Then
					End If
				End If

				Exit Select
			Case Keys.Up
				' Up goes from no selection to the last item, then steps back and stops at the
				' first.
				If _listBox.SelectedIndex > 0 Then
					_listBox.SelectedIndex -= 1
				ElseIf _listBox.SelectedIndex < 0 Then
					_listBox.SelectedIndex = _listBox.Items.Count - 1
				End If

				If containsMouse Then
					Dim pnt As Point = _listBox.GetItemRectangle(_listBox.SelectedIndex).Location
					pnt.X = _listBox.PointToClient(MousePosition).X
					Cursor.Position = _listBox.PointToScreen(pnt)
					If _listBox.SelectedIndex <> -1 Then
					End If
				End If
				Exit Select

			Case Keys.Enter
				SelectedIndex = _listBox.SelectedIndex
				hideDropDown()
				Exit Select
			Case Keys.Escape
				hideDropDown()
				Exit Select
			Case Else
				MyBase.OnKeyDown(e)
				Return
		End Select

		' Only the keys handled above are suppressed; all others already went to the base handler.
		e.Handled = True
		e.SuppressKeyPress = True
	End Sub

	''' <summary>
	''' Hot tracking: the item under the pointer becomes the ListBox selection, without committing
	''' it.
	''' </summary>
	Private Sub _listBox_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
		Dim i As Integer = 0
		While i < _listBox.Items.Count
			If _listBox.GetItemRectangle(i).Contains(_listBox.PointToClient(MousePosition)) Then
				_listBox.SelectedIndex = i
				Exit While
			End If
			i += 1
		End While
	End Sub

	''' <summary>
	''' A click commits the tracked item and closes the list; in DropDownList style the text is
	''' drawn by OnPaint, hence the repaint.
	''' </summary>
	Private Sub _listBox_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
		If _listBox.Items.Count = 0 Then
			Return
		End If
		If _listBox.SelectedItems.Count <> 1 Then
			Return
		End If
		SelectedIndex = _listBox.SelectedIndex
		If DropDownStyle = ComboBoxStyle.DropDownList Then
			Invalidate(True)
		End If
		IsDroppedDown = False
	End Sub

	Public ReadOnly Property HighlightColorSystem() As Color
		Get
			Return SystemColors.Highlight
		End Get
	End Property

	''' <summary>
	''' Fill colour for the selected item when the list is owner-drawn.
	''' </summary>
	Private DrawnHighlightColor_v As Color = Color.Purple
	<DefaultValue(GetType(Color), "Purple")> _
	Public Property DrawnHighlightColor() As Color
		Get
			Return DrawnHighlightColor_v
		End Get
		Set
			DrawnHighlightColor_v = Value
		End Set
	End Property
	Private Sub _listBox_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
		' Built-in owner drawing fills a 15-pixel band in the highlight colour or white and draws
		' the text white or black; index -1, sent for an empty list, is skipped.
		If DrawMode <> DrawMode.Normal AndAlso e.Index >= 0 Then
			Dim myHighlightColor As Color
			If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
				myHighlightColor = DrawnHighlightColor
			Else
				myHighlightColor = Color.White
			End If

			Using myHighlightBrush As New SolidBrush(myHighlightColor)
				Dim myRectangle As Rectangle = e.Bounds
				myRectangle.Height = 15
				e.Graphics.FillRectangle(myHighlightBrush, myRectangle)
			End Using

			Dim brush As Brush
			If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
				brush = Brushes.White
			Else
				brush = Brushes.Black
			End If

			'Draw the item text in the selected color (white usually)
			Dim myText As String = DirectCast(sender, ListBox).Items(e.Index).ToString()
			e.Graphics.DrawString(myText, DirectCast(sender, Control).Font, brush, e.Bounds.X, e.Bounds.Y)
		End If

		' Subscribers get DrawItem after the built-in drawing, so they can paint over it.
		If e.Index >= 0 Then
			RaiseEvent DrawItem(Me, e)
		End If

	End Sub

	Private Sub _listBox_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
		' OwnerDrawFixed items are 15 pixels tall unless a MeasureItem subscriber sets another
		' height afterwards.
		If DrawMode = DrawMode.OwnerDrawFixed Then
			e.ItemHeight = 15
		End If
		RaiseEvent MeasureItem(Me, e)
	End Sub

	''' <summary>
	''' Fields are reset directly rather than through IsDroppedDown, which would try to close the
	''' popup again.
	''' </summary>
	Private Sub _popupControl_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
		_isDroppedDown = False
		pressed = False
		If Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then
			hovered = False
		End If
		Invalidate(True)
	End Sub

	Private Sub _textBox_Resize(ByVal sender As Object, ByVal e As EventArgs)
		AdjustControls()
	End Sub
	Private Sub _textBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		OnTextChanged(e)
	End Sub
	Private Sub all_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
		OnKeyDown(e)
	End Sub
	''' <summary>
	''' Layout is derived from the TextBox. With a 13-pixel TextBox and width 95: Height 21, rectBtn
	''' (77,0,18,21), TextBox width 77 - 1 - 5 = 71, rectContent (0,0,95,21).
	''' </summary>
	Private Sub AdjustControls()
		SuspendLayout()
		resize_m = True
		_textBox.Top = 4
		_textBox.Left = 5
		Height = (_textBox.Top + _textBox.Height) + _textBox.Top

		rectBtn = New Rectangle(ClientRectangle.Width - 18, ClientRectangle.Top, 18, _textBox.Height + (2 * _textBox.Top))
		_textBox.Width = rectBtn.Left - 1 - _textBox.Left
		rectContent = New Rectangle(ClientRectangle.Left, ClientRectangle.Top, ClientRectangle.Width, _textBox.Height + (2 * _textBox.Top))

		ResumeLayout()
		Invalidate(True)
	End Sub
	''' <summary>
	''' The list goes just below the control unless its bottom would pass the primary screen's
	''' working area; then it goes above by its height plus 7. At screen y 700 with a 21-pixel box,
	''' a 123-pixel list and a 768-pixel area, 844 &gt; 768 gives y = -130.
	''' </summary>
	Private Function CalculateDropPosition() As Point
		Dim intersectionPoint As New Point(0, Height)
		If PointToScreen(New Point(0, 0)).Y + Height + _controlHost.Height > Screen.PrimaryScreen.WorkingArea.Height Then
			intersectionPoint.Y = 0 - _controlHost.Height - 7
		End If
		Return intersectionPoint
	End Function

	''' <summary>
	''' Same rule with the heights passed in; the offset uses myHeight while the overflow test still
	''' uses Height.
	''' </summary>
	Private Function CalculateDropPosition(ByVal myHeight As Integer, ByVal controlHostHeight As Integer) As Point
		Dim intersectionPoint As New Point(0, myHeight)
		If PointToScreen(New Point(0, 0)).Y + Height + controlHostHeight > Screen.PrimaryScreen.WorkingArea.Height Then
			intersectionPoint.Y = 0 - controlHostHeight - 7
		End If
		Return intersectionPoint
	End Function

	#End Region

	#Region "Public methods"
	''' <summary>
	''' After raising DroppedDown, focus moves into the list and its selection is synced to the
	''' committed index so arrow keys start from it.
	''' </summary>
	Public Overridable Sub OnDroppedDown(ByVal sender As Object, ByVal e As EventArgs)
		RaiseEvent DroppedDown(Me, e)
		If IsDroppedDown Then
			_listBox.Focus()
			_listBox.SelectedIndex = If(SelectedIndex < _listBox.Items.Count, SelectedIndex, -1)
		End If
	End Sub

	''' <summary>
	''' Creates a rounded rectangle.
	''' </summary>
	''' <param name="rectangle">The rectangle to "curve".</param>
	''' <param name="topLeftRadius">The topLeft radius.</param>
	''' <param name="topRightRadius">The topRight radius.</param>
	''' <param name="bottomRightRadius">The bottomRight radius.</param>
	''' <param name="bottomLeftRadius">The bottomLeft radius.</param>
	Public Shared Function CreateRoundRectangle(ByVal rectangle As Rectangle, ByVal topLeftRadius As Integer, ByVal topRightRadius As Integer, ByVal bottomRightRadius As Integer, ByVal bottomLeftRadius As Integer) As GraphicsPath
		' The outline is traced clockwise from the top-left, each arc's box being twice its radius
		' and a zero radius giving a square corner. For (0,0,95,21) with radius 6, the first arc
		' fills (0,0,12,12) and the top line runs from x 6 to 89.
		Dim path As New GraphicsPath()

		Dim l As Integer = rectangle.Left
		Dim t As Integer = rectangle.Top
		Dim w As Integer = rectangle.Width
		Dim h As Integer = rectangle.Height

		If topLeftRadius > 0 Then
			path.AddArc(l, t, topLeftRadius * 2, topLeftRadius * 2, 180, 90)
		End If
		path.AddLine(l + topLeftRadius, t, l + w - topRightRadius, t)

		If topRightRadius > 0 Then
			path.AddArc(l + w - topRightRadius * 2, t, topRightRadius * 2, topRightRadius * 2, 270, 90)
		End If
		path.AddLine(l + w, t + topRightRadius, l + w, t + h - bottomRightRadius)

		If bottomRightRadius > 0 Then
			path.AddArc(l + w - bottomRightRadius * 2, t + h - bottomRightRadius * 2, bottomRightRadius * 2, bottomRightRadius * 2, 0, 90)
		End If
		path.AddLine(l + w - bottomRightRadius, t + h, l + bottomLeftRadius, t + h)

		If bottomLeftRadius > 0 Then
			path.AddArc(l, t + h - bottomLeftRadius * 2, bottomLeftRadius * 2, bottomLeftRadius * 2, 90, 90)
		End If
		path.AddLine(l, t + h - bottomLeftRadius, l, t + topLeftRadius)

		path.CloseFigure()

		Return path
	End Function
	#End Region

End Class

End Namespace
