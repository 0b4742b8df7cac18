' A Windows Forms user control that paints a bar graph inside the client area minus Margin, with
' bars flowing from any of four edges. Bars live in a BarGraphElementCollection that callers fill
' through Add or Bars, or that is rebuilt from a BindingSource or DataTable on every paint once
' SetData has supplied usable data. OnPaint runs in a fixed order: it raises PreAnimationPaint,
' rebuilds bars from data, then AnimationPaint scales and fills each bar and records its rectangle
' in ItemsRect. DrawLabels then reads those rectangles to place the labels and the caption. Layout
' setters recompute VisibleItems before invalidating, while appearance setters only invalidate.
Option Strict On
Option Explicit On 
Option Infer Off

Imports System
Imports System.ComponentModel

Namespace HisabSys

<EditorBrowsable(EditorBrowsableState.Advanced)> _
<System.Runtime.InteropServices.ComVisible(False)> _
<DefaultProperty("Bars")> _
Public Class BarGraph : Inherits UserControl

	''' <summary>
	''' Left and Right stack horizontal bars from the top of the graph downward, anchored on the
	''' left or right edge; Top and Bottom lay vertical bars out from the left, hanging from the top
	''' edge or standing on the bottom edge.
	''' </summary>
	Public Enum Flows
        Left
        Right 
        Top
        Bottom
	End Enum

	Private _BackColor As Color = Color.White
	<DefaultValue(GetType(System.Drawing.Color), "White")> _
	Public Shadows Property BackColor() As Color
		Get
			Return Me._BackColor
		End Get
		Set(ByVal value As Color)
			' The value is kept in a private field as well as pushed to the base control, so the
			' getter returns exactly what was assigned here, and OnBackColorChanged is then raised
			' explicitly.
			Me._BackColor = value
			MyBase.BackColor = value
			MyBase.OnBackColorChanged(New EventArgs)
		End Set
	End Property

	Private _Margin As New Padding(10, 10, 10, 10)
	<Description("Space between this control and bar-graph area (i.e. GraphArea).")> _
	<DefaultValue(GetType(Padding), "10, 10, 10, 10")> _
	Public Shadows Property Margin() As Padding
		Get
			Return _Margin
		End Get
		Set(ByVal value As Padding)
			' Margin feeds GraphRectangle, so the visible item count is recalculated before the
			' repaint is requested.
			Me._Margin = value
			MyBase.Margin = value
			MyBase.OnMarginChanged(New EventArgs)
			Me.CalculateVisibleItems()
			Me.Invalidate()
		End Set
	End Property

	<Description("Rectangle of the BarGraph area applying Margin.")> _
	Public ReadOnly Property GraphRectangle() As Rectangle
        Get
            ' Computed on every read from the current ClientRectangle and Margin, so it follows
            ' resizes without any cached state.
            Return AdjustRect.dm(Me.ClientRectangle, Me.Margin)
        End Get
	End Property

	''' <summary>
	''' Cached result of CalculateVisibleItems, refreshed only by the Margin, ElementWidth, Space
	''' and GraphAlign setters and by SizeChanged.
	''' </summary>
	Private _VisibleItems As Int32
	<Description("Number of visible bar items accomodate in the current Client Rectangle.")> _
	Public ReadOnly Property VisibleItems() As Int32
		Get
			Return _VisibleItems
		End Get
	End Property

	''' <summary>
	''' Thickness of one bar across its flow: the bar height for Left/Right flows and the bar width
	''' for Top/Bottom flows; successive bars are stepped by this value plus Space.
	''' </summary>
	Private _ItemWidth As Int32 = 10
	<Description("Width of each bar item.")> _
	<DefaultValue(10)> _
	Public Property ElementWidth() As Int32
		Get
			Return _ItemWidth
		End Get
		Set(ByVal value As Int32)
			_ItemWidth = value
			Me.CalculateVisibleItems()
			Me.Invalidate()
		End Set
	End Property

	Private _Space As Int32 = 1
	<Description("The distance between two bar items.")> _
	<DefaultValue(1)> _
	Public Property Space() As Int32
		Get
			Return _Space
		End Get
		Set(ByVal value As Int32)
			_Space = value
			Me.CalculateVisibleItems()
			Me.Invalidate()
		End Set
	End Property

	Private _GraphAlign As Flows = Flows.Left
	<Description("Layout flow of bar graph.")> _
	<DefaultValue(GetType(BarGraph.Flows), "Left")> _
    Public Overridable Property GraphAlign() As Flows
        Get
            Return _GraphAlign
        End Get
        Set(ByVal value As Flows)
            _GraphAlign = value
            Me.CalculateVisibleItems()
            Me.Invalidate()
        End Set
    End Property

	''' <summary>
	''' Backing collection for Bars; AnimationPaint and DrawLabels walk it by index, and the data
	''' loaders clear and refill it.
	''' </summary>
	Private Bars_v As New BarGraphElementCollection
	<Description("Number of bar items strored in the Elements.")> _
	Public ReadOnly Property Count() As Int32
		Get
            Return Bars_v.Count()
		End Get
	End Property

	<Description("Add an Element in the Elements through the Items.")> _
    Public Sub Add(ByVal value As Int32, ByVal brushColor As Color)
        Dim elm As New BarGraphElement
		With elm
			.Value = value
            .Color = brushColor
		End With
		Bars.Add(elm)
	End Sub

    ''' <summary>
    ''' Same as the public overload but also sets Text; the data loaders call it when a usable label
    ''' column exists.
    ''' </summary>
    Friend Sub Add(ByVal value As Int32, ByVal brushColor As Color, ByVal labl As String)
        Dim elm As New BarGraphElement
        With elm
            .Value = value
            .Color = brushColor
            .Text = labl
        End With
        Bars.Add(elm)
    End Sub
    <Description("Add bars in the BarGraphElementCollection using BarGraphElement.")> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Bars() As BarGraphElementCollection
        Get
            Return Me.Bars_v
        End Get
    End Property

    ''' <summary>
    ''' Besides turning labels on, this gates the dimmed repaint of bars that span the whole graph
    ''' extent in AnimationPaint.
    ''' </summary>
    Private _LabelShown As Boolean = False
    <DefaultValue(False)> _
    Public Property LabelShown() As Boolean
        Get
            Return Me._LabelShown
        End Get
        Set(ByVal value As Boolean)
            Me._LabelShown = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gap in pixels between a bar's end and its label, applied along the flow direction in
    ''' DrawLabels.
    ''' </summary>
    Private _LabelDistance As Int32 = 1
    <DefaultValue(1)> _
    Public Property LabelDistance() As Int32
        Get
            Return Me._LabelDistance
        End Get
        Set(ByVal value As Int32)
            Me._LabelDistance = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' When True, DrawLabels appends the bar value in parentheses unless the label text already
    ''' contains it.
    ''' </summary>
    Private LabelValueCombined_v As Boolean = False

    <DefaultValue(False)> _
    Public Property LabelValueCombined() As Boolean
        Get
            Return Me.LabelValueCombined_v
        End Get
        Set(ByVal value As Boolean)
            Me.LabelValueCombined_v = value
            Me.Invalidate()
        End Set
    End Property

    Private _LabelColor As Color = Color.Black
    <DefaultValue(GetType(System.Drawing.Color), "Black")> _
	<Description("Color of label.")> _
    Public Property LabelColor() As Color
        Get
            Return Me._LabelColor
        End Get
        Set(ByVal value As Color)
            Me._LabelColor = value
            Me.Invalidate()
        End Set
    End Property

	Private _GraphBorderShown As Boolean = False
    <DefaultValue(False)> _
    Public Property GraphBorderShown() As Boolean
		Get
            Return Me._GraphBorderShown
		End Get
		Set(ByVal value As Boolean)
            Me._GraphBorderShown = value
            Me.Invalidate()
		End Set
	End Property

    Private _GraphBorderColor As Color = Color.DarkGray
    <DefaultValue(GetType(System.Drawing.Color), "DarkGray")> _
	<Description("Border color of graph.")> _
    Public Property GraphBorderColor() As Color
        Get
            Return Me._GraphBorderColor
        End Get
        Set(ByVal value As Color)
            Me._GraphBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, AnimationPaint clips all later drawing of the paint pass to GraphRectangle, and
    ''' the Top/Bottom flows also dim full-height bars and pull labels back inside the graph edges.
    ''' </summary>
    Private _GraphBorderClipped As Boolean = False
    <DefaultValue(False)> _
    Public Property GraphBorderClipped() As Boolean
        Get
            Return Me._GraphBorderClipped
        End Get
        Set(ByVal value As Boolean)
            Me._GraphBorderClipped = value
            Me.Invalidate()
        End Set
    End Property

	Private _Fill As Boolean = False
	<DefaultValue(False)> _
	<Description("True - Fill the GaphArea.")> _
	Public Property Fill() As Boolean
		Get
			Return Me._Fill
		End Get
		Set(ByVal value As Boolean)
			Me._Fill = value
			Me.Invalidate()
		End Set
	End Property

	Dim _FillColor As Color = Color.LemonChiffon
	<DefaultValue(GetType(System.Drawing.Color), "LemonChiffon")> _
	Public Property FillColor() As Color
		Get
			Return Me._FillColor
		End Get
		Set(ByVal value As Color)
			Me._FillColor = value
			Me.Invalidate()
		End Set
	End Property

	''' <summary>
	''' Painter for the graph background; PaintFillColor hands it the graph rectangle and FillColor
	''' when Fill is True.
	''' </summary>
	Private FillGaphArea_v As New GraphsFillColor
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
	Public Property FillGaphArea() As GraphsFillColor
		Get
			Return Me.FillGaphArea_v
		End Get
		Set(ByVal value As GraphsFillColor)
			Me.FillGaphArea_v = value
		End Set
	End Property

	''' <summary>
	''' Raised by the FillGaphArea instance hooked in the constructor so a fill colour change
	''' repaints the control.
	''' </summary>
	Private Sub FillGaphAreaChanged(ByVal sender As Object, ByVal e As EventArgs)
		Me.Refresh()
		Me.Invalidate()
	End Sub

	''' <summary>
	''' Builds a path for GraphRectangle through AdjustRect.GetRectPath and lets FillGaphArea paint
	''' it; runs before the bars so they draw on top of the fill.
	''' </summary>
	Private Sub PaintFillColor(ByVal g As System.Drawing.Graphics)
		If Me._Fill = True Then
			'--- Paint the FillGaphArea ---
			Dim MyRect As RectangleF = Me.GraphRectangle
			Dim MyGP As System.Drawing.Drawing2D.GraphicsPath = AdjustRect.GetRectPath(MyRect)
			Me.FillGaphArea.OnPaint(g, Me.Size, MyRect, MyGP, Me.FillColor, True)
		End If
	End Sub

	Private _Caption As String = ""
	<DefaultValue("")> _
	<Description("Caption.")> _
	<Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	Public Shadows Property Caption() As String
		Get
			Return Me._Caption
		End Get
		Set(ByVal value As String)
			Me._Caption = value
			Me.Invalidate()
		End Set
	End Property

	Private CaptionAlign_v As ContentAlignment = ContentAlignment.TopRight
	<DefaultValue(GetType(System.Drawing.ContentAlignment), "TopRight")> _
	Public Property CaptionAlign() As ContentAlignment
		Get
			Return Me.CaptionAlign_v
		End Get
		Set(ByVal value As ContentAlignment)
			Me.CaptionAlign_v = value
			Me.Invalidate()
		End Set
	End Property

	Private CaptionHide_v As Boolean = False
	<DefaultValue(False)> _
	<Description("True - Hide the Caption.")> _
	Public Property CaptionHide() As Boolean
		Get
			Return Me.CaptionHide_v
		End Get
		Set(ByVal value As Boolean)
			Me.CaptionHide_v = value
			Me.Invalidate()
		End Set
	End Property

	Public Sub New()
		' Default 110 x 40 size; the style flags make OnPaint do all drawing into a double buffer.
		Me.Size = New Size(110, 40)
		Me.MinimumSize = New Size(10, 10)
		Me.DoubleBuffered = True
		Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
		Me.UpdateStyles()
        AddHandler FillGaphArea.FillColorChanged, AddressOf FillGaphAreaChanged
	End Sub

	Public Sub RefreshGraph()
        Invalidate()
    End Sub

	''' <summary>
	''' Divides the graph extent across the flow by one bar plus its gap and adds one; for a graph
	''' 20 pixels high in a Left flow with ElementWidth 10 and Space 1, 20 \ 11 = 1, plus 1 gives 2.
	''' A zero ElementWidth short-circuits to 0 and avoids the division.
	''' </summary>
	Private Sub CalculateVisibleItems()
        Dim items As Int32
        If ElementWidth = 0 Then
            items = 0
        Else
		    Select Case _GraphAlign
			    Case Flows.Left, Flows.Right
                    ' A graph thinner than one bar leaves items at its default of 0.
                    If Not GraphRectangle.Size.Height < ElementWidth Then
                        items = GraphRectangle.Size.Height \ (ElementWidth + _Space) + 1
                    End If
			    Case Flows.Top, Flows.Bottom
				    If Not GraphRectangle.Width < ElementWidth Then
                        items = GraphRectangle.Size.Width \ (ElementWidth + _Space) + 1
                    End If
		    End Select
        End If
        _VisibleItems = items
	End Sub

	''' <summary>
	''' Resizing changes GraphRectangle, so the count is recomputed before repainting.
	''' </summary>
	Private Sub Me_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
		CalculateVisibleItems()
		Invalidate()
	End Sub

    ''' <summary>
    ''' The PaintEventArgs is passed ByRef, so a handler can swap the argument that OnPaint then
    ''' hands to AnimationPaint.
    ''' </summary>
    Public Event PreAnimationPaint(ByVal sender As Object, ByRef e As PaintEventArgs)

	''' <summary>
	''' Incremented once per OnPaint call.
	''' </summary>
	Private FrameCount As Integer = 0
    Public Event FramesPerSecondChanged(ByVal sender As Object, ByVal fps As Integer)
    ''' <summary>
    ''' Rectangles of the bars from the current paint pass, index-aligned with Bars; DrawLabels
    ''' depends on this alignment.
    ''' </summary>
    Private ItemsRect As New List(Of Rectangle)

    Friend ReadOnly Property InDesign() As Boolean
        Get
            Return MyBase.DesignMode
        End Get
    End Property

    ''' <summary>
    ''' Scales every bar against ActualMaxValue, fills it with its own brush, stores its rectangle
    ''' in ItemsRect, then draws labels, caption and optional border.
    ''' </summary>
    Protected Overridable Sub AnimationPaint(ByRef e As PaintEventArgs)
        Dim GraphArea As Rectangle = GraphRectangle
        ItemsRect.Clear()
        ' The clip stays set for the rest of the pass, so labels, caption and border are cut at
        ' GraphRectangle as well.
        If GraphBorderClipped Then e.Graphics.SetClip(GraphRectangle)
        PaintFillColor(e.Graphics)
        ' In design mode GetFullMaxVal replaces MaxValue as the scale reference.
        Dim ActualMaxValue As Int32 = Bars.MaxValue
        If Me.DesignMode Then
            ActualMaxValue = Bars.GetFullMaxVal()
        End If
        Dim PixelPerItem As Double
        Select Case GraphAlign
            Case Flows.Left
                ' Raising the reference to the graph extent caps the scale at one pixel per unit:
                ' width 90 with max 50 gives 90 / 90 = 1, so a value of 50 is 50 pixels; with max
                ' 180 the scale is 0.5 and 180 fills all 90 pixels.
                If ActualMaxValue < GraphArea.Width Then
                    ActualMaxValue = GraphArea.Width
                End If
                PixelPerItem = (GraphArea.Width / ActualMaxValue)
                ' Left flow starts at the margin corner; each bar's length comes from its value,
                ' its thickness from ElementWidth.
                Dim x As Int32 = Margin.Left
                Dim y As Int32 = Margin.Top
                Dim barWidth As Int32 = 0
                Dim barHeight As Int32 = ElementWidth
                For i As Int32 = 0 To Bars.Count - 1
                    barWidth = CInt(PixelPerItem * Bars(i).Value)
                    Dim MyRect As New Rectangle(x, y, barWidth, barHeight)
                    ItemsRect.Add(MyRect)
                    e.Graphics.FillRectangle(Bars(i).Brush, MyRect)
                    ' A bar that reaches the full graph width is refilled with the brush from
                    ' getDimbrush while labels are shown.
                    If barWidth = GraphArea.Width And LabelShown Then
                        fillDimRect(e.Graphics, Bars(i).Brush, MyRect)
                    End If
                    ' Moves down one bar thickness plus the gap for the next bar.
                    y += (Me.Space + ElementWidth)
                Next
            Case Flows.Right
                If ActualMaxValue < GraphArea.Width Then
                    ActualMaxValue = GraphArea.Width
                End If
                PixelPerItem = (GraphArea.Width / ActualMaxValue)
                Dim y As Int32 = Margin.Top
                Dim barWidth As Int32 = 0
                Dim barHeight As Int32 = ElementWidth
                For i As Int32 = 0 To Me.Count - 1
                    barWidth = CInt(PixelPerItem * Bars(i).Value)
                    ' Right flow subtracts the bar length from the graph's right edge so bars grow
                    ' leftward from it.
                    Dim MyRect As New Rectangle(GraphArea.X + GraphArea.Width - barWidth, y, barWidth, barHeight)
                    ItemsRect.Add(MyRect)
                    e.Graphics.FillRectangle(Bars(i).Brush, MyRect)
                    If barWidth = GraphArea.Width And LabelShown Then
                        fillDimRect(e.Graphics, Bars(i).Brush, MyRect)
                    End If
                    y += (Me.Space + ElementWidth)
                Next
            Case Flows.Top
                If ActualMaxValue < GraphArea.Height Then
                    ActualMaxValue = GraphArea.Height
                End If
                PixelPerItem = (GraphArea.Height / ActualMaxValue)
                Dim x As Int32 = Margin.Left
                ' Top flow hangs bars from GraphArea.Top and steps them rightward by ElementWidth
                ' plus Space.
                Dim y As Int32 = GraphArea.Top
                Dim barHeight As Int32 = 0
                Dim barWidth As Int32 = ElementWidth
                For i As Int32 = 0 To Me.Count - 1
                    barHeight = CInt(PixelPerItem * Bars(i).Value)
                    Dim MyRect As New Rectangle(x, y, barWidth, barHeight)
                    ItemsRect.Add(MyRect)
                    e.Graphics.FillRectangle(Bars(i).Brush, MyRect)
                    ' Unlike the horizontal flows, vertical bars are dimmed only when the border
                    ' is also clipped.
                    If barHeight = GraphArea.Height And LabelShown And GraphBorderClipped Then
                        fillDimRect(e.Graphics, Bars(i).Brush, MyRect)
                    End If
                    x += (Me.Space + ElementWidth)
                Next
            Case Flows.Bottom
                If ActualMaxValue < GraphArea.Height Then
                    ActualMaxValue = GraphArea.Height
                End If
                PixelPerItem = (GraphArea.Height / ActualMaxValue)
                Dim x As Int32 = Margin.Left
                Dim barHeight As Int32 = 0
                Dim barWidth As Int32 = ElementWidth
                For i As Int32 = 0 To Me.Count - 1
                    barHeight = CInt(PixelPerItem * Bars(i).Value)
                    ' Bottom flow places each bar's top at the graph bottom minus its height so
                    ' bars rise from the bottom edge.
                    Dim MyRect As New Rectangle(x, GraphArea.Y + GraphArea.Height - barHeight, barWidth, barHeight)
                    ItemsRect.Add(MyRect)
                    e.Graphics.FillRectangle(Bars(i).Brush, MyRect)
                    If barHeight = GraphArea.Height And LabelShown And GraphBorderClipped Then
                        fillDimRect(e.Graphics, Bars(i).Brush, MyRect)
                    End If
                    x += (Me.Space + ElementWidth)
                Next
        End Select
        ' Labels must be drawn after the loop because they are positioned from the rectangles just
        ' stored in ItemsRect.
        DrawLabels(e)
        If GraphBorderShown Then
            Using borderPen As Pen = New Pen(GraphBorderColor)
                e.Graphics.DrawRectangle(borderPen, GraphArea)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Only solid brushes are adjusted; any other brush type is returned as is. A solid colour
    ''' brighter than 0.5 still comes back as a new brush of the same colour.
    ''' </summary>
    Private Function getDimbrush(ByVal b As Brush) As Brush
        If TypeOf b Is SolidBrush Then
            Dim c As Color = DirectCast(b, SolidBrush).Color
            If c.GetBrightness <= 0.5 Then
                ' The brightness terms cancel, so the argument is always CInt(0.99 * 100) = 99;
                ' for brightness 0.3, 0.3 + 0.69 = 0.99 gives 99.
                c = Dimmer(c, CInt((c.GetBrightness + (0.99 - c.GetBrightness)) * 100))
            End If
            Return New SolidBrush(c)
        End If
        Return b
    End Function

    Private Sub fillDimRect(ByVal g As Graphics, ByVal b As Brush, ByVal r As Rectangle)
        Dim db As Brush = getDimbrush(b)
        g.FillRectangle(db, r)
        ' Only a brush created by getDimbrush is disposed; a passed-through brush belongs to its
        ' bar element.
        If db IsNot b Then db.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one label per bar at a position derived from its ItemsRect entry and the flow, then
    ''' the caption unless CaptionHide is set.
    ''' </summary>
    Private Sub DrawLabels(ByVal e As PaintEventArgs)
        If LabelShown Then
            Dim x As Int32, y As Int32
            Using myfont As New Font("Arial", 6)
                Using labrush As New SolidBrush(LabelColor)
                    For i As Int32 = 0 To Bars.Count - 1
                        Dim txt As String = Bars(i).Label.Trim
                        ' With label "Jan" and value 42 the text becomes "Jan (42)"; a label such
                        ' as "42 units" already contains "42" and is left unchanged.
                        If Me.LabelValueCombined And Not txt.Contains(Bars(i).Value.ToString.Trim) Then
                            txt &= " (" & Bars(i).Value.ToString.Trim & ")"
                        End If
                        Dim rect As Rectangle = ItemsRect(i)
                        Select Case GraphAlign
                            Case Flows.Left
                                ' Label starts LabelDistance past the bar end; if that reaches the
                                ' graph's right edge it is shifted left by its measured width so
                                ' it lies over the bar.
                                x = rect.Width + Me.Margin.Left + Me.LabelDistance
                                If x >= GraphRectangle.Right Then
                                    Dim textsize As Int32 = 0
                                    textsize = CInt(e.Graphics.MeasureString(txt, myfont).Width)
                                    x -= textsize
                                End If
                                y = rect.Y
                            Case Flows.Right
                                Dim textsize As Int32 = 0
                                textsize = CInt(e.Graphics.MeasureString(txt, myfont).Width)
                                ' Label is placed left of the bar start by its width plus
                                ' LabelDistance, but never left of the graph's X.
                                x = rect.X - textsize - Me.LabelDistance
                                If x < GraphRectangle.X Then
                                    x = GraphRectangle.X
                                End If
                                y = rect.Y
                            Case Flows.Top
                                x = rect.X
                                ' Label goes below the bar's bottom; when clipped and past the
                                ' graph bottom it is lifted by one text height.
                                y = rect.Height + rect.Y + Me.LabelDistance
                                If _GraphBorderClipped Then
                                    If y >= GraphRectangle.Bottom Then
                                        Dim fontheight As Int32
                                        fontheight = CInt(e.Graphics.MeasureString(txt, myfont).Height)
                                        y -= fontheight
                                    End If
                                End If
                            Case Flows.Bottom
                                Dim fontheight As Int32
                                fontheight = CInt(e.Graphics.MeasureString(txt, myfont).Height)
                                x = rect.X
                                ' Label sits one text height plus LabelDistance above the bar top;
                                ' when clipped and at or above the graph top it is pushed down by
                                ' one text height.
                                y = GraphRectangle.Bottom - rect.Height - fontheight - LabelDistance
                                If _GraphBorderClipped Then
                                    If y <= GraphRectangle.Top Then y += fontheight
                                End If
                        End Select
                        e.Graphics.DrawString(txt, myfont, labrush, x, y)
                    Next
                End Using
            End Using
        End If
        ' The caption uses the control's Font and ForeColor and is laid out inside GraphRectangle
        ' by the format StringAlign builds from CaptionAlign.
        If Not Me.CaptionHide Then
            Using capBrush As New SolidBrush(ForeColor)
                e.Graphics.DrawString(Caption, Me.Font, capBrush, GraphRectangle, StringAlign.GetStringFormat(CaptionAlign))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Quality settings come first so every later drawing step, including PreAnimationPaint
    ''' handlers, uses them.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.High
        RaiseEvent PreAnimationPaint(Me, e)
        ' Bars are rebuilt from bound data here, before scaling, so each paint reflects the
        ' current rows.
        UsingData()
        AnimationPaint(e)
        FrameCount += 1
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Gives the bar collection a reference back to this control when it loads.
        Bars_v.owner = Me
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Largest bar value, starting from 0, so an empty collection or all-negative values yield 0.
    ''' </summary>
    Private Function getMax() As Int32
        Dim Max As Int32 = 0
        For i As Int32 = 0 To Bars.Count - 1
            If Bars.Item(i).Value > Max Then
                Max = Bars.Item(i).Value
            End If
        Next
        Return Max
    End Function

    Private Sub BarGraph_PreAnimationPaint(ByVal sender As Object, ByRef e As System.Windows.Forms.PaintEventArgs) Handles Me.PreAnimationPaint
    End Sub

	''' <summary>
	''' State shared by both SetData overloads; a later call of either overload overwrites
	''' ValueMember, masterColor and LabelMember for both data paths.
	''' </summary>
	Dim oBs As BindingSource, ValueMember As String
	Dim masterColor As Color
	Dim isBsItem As Boolean = False
	Dim LabelMember As String
    Dim oTable As DataTable
	Dim isTableItem As Boolean = False

	''' <summary>
	''' Stores a BindingSource as the data source; the rows are read on each paint by UsingData, not
	''' here.
	''' </summary>
	Public Sub SetData(ByVal bs As BindingSource, ByVal ValueMember As String, ByVal colo As Color, Optional ByVal LabelMember As String = "")
		Me.oBs = bs
		Me.ValueMember = ValueMember
		masterColor = colo
		Me.LabelMember = LabelMember
		' Evaluated once at call time: a source empty at this moment makes UsingData take the
		' DataTable path instead on every paint.
		Me.isBsItem = (bs.Count > 0)
	End Sub

    ''' <summary>
    ''' Stores a DataTable as the data source; UsingDataTable reads it on each paint when no
    ''' BindingSource path is active.
    ''' </summary>
    Public Sub SetData(ByVal table As DataTable, ByVal ValueMember As String, ByVal colo As Color, Optional ByVal LabelMember As String = "")
        Me.oTable = table
        Me.ValueMember = ValueMember
        Me.masterColor = colo
        Me.LabelMember = LabelMember
        Me.isTableItem = (table.Rows.Count > 0)
    End Sub

    ''' <summary>
    ''' Rebuilds Bars only when the BindingSource wraps a DataTable whose ValueMember column exists
    ''' and is numeric; otherwise Bars keeps its current elements.
    ''' </summary>
    Private Sub UsingData()
		If Me.isBsItem Then
			If ValueMember.Length > 0 Then
				If TypeOf Me.oBs.DataSource Is DataTable Then
					If DirectCast(Me.oBs.DataSource, DataTable).Columns.Contains(ValueMember) Then
						Dim dt As DataTable = DirectCast(Me.oBs.DataSource, DataTable)
						Dim valColType As Type = dt.Columns(ValueMember).DataType
						' Only Int16, Int32, Int64, Double and Decimal columns are accepted.
						If valColType Is GetType(Int32) Or valColType Is GetType(Int64) Or valColType Is GetType(Int16) Or valColType Is GetType(Double) Or valColType Is GetType(Decimal) Then
							Bars.Clear()
							Dim findColo As Color = masterColor
							' masterColor is the single bar colour unless the Colors list is
							' filled; Color.Empty falls back to blue.
							If findColo = Color.Empty Then findColo = Color.Blue
							Dim isColorList As Boolean = (Colors.Count > 0)
							Dim isLabelUsable As Boolean = False
							If LabelMember.Length > 0 Then
								isLabelUsable = dt.Columns.Contains(LabelMember)
							End If
							Dim ColoCtr As Int32 = 0
							' With a non-empty Colors list, bars cycle through it: two colours and
							' three rows give colour 0, colour 1, then colour 0, because the
							' counter wraps to 0 once it passes the last index.
							For Each dr As DataRow In dt.Rows
								If isColorList Then
									If ColoCtr <= (Colors.Count - 1) Then
										findColo = Colors.Item(ColoCtr)
										ColoCtr += 1
									End If
									If ColoCtr > (Colors.Count - 1) Then ColoCtr = 0
								End If
								If isLabelUsable Then
									' The value goes through invariant text, Val and CInt: Decimal
									' 12.5 becomes 12 by CInt's round-half-to-even, a DBNull
									' becomes an empty string and so 0, and a value outside Int32
									' makes CInt throw OverflowException.
									Add(CInt(Val(Convert.ToString(dr(ValueMember), Globalization.CultureInfo.InvariantCulture))), findColo, dr(LabelMember).ToString)
								Else
									Add(CInt(Val(Convert.ToString(dr(ValueMember), Globalization.CultureInfo.InvariantCulture))), findColo)
								End If
							Next
						End If
					End If
				End If
            End If
        Else
            ' Reached when the BindingSource flag is False, including when SetData was never
            ' called; then isTableItem is also False and nothing is loaded.
            UsingDataTable()
		End If
	End Sub

    ''' <summary>
    ''' Same rebuild as UsingData, reading oTable directly; the TypeOf test also fails when no table
    ''' was set.
    ''' </summary>
    Private Sub UsingDataTable()
        If Me.isTableItem Then
            If ValueMember.Length > 0 Then
                If TypeOf Me.oTable Is DataTable Then
                    If Me.oTable.Columns.Contains(ValueMember) Then
                        Dim dt As DataTable = DirectCast(Me.oTable, DataTable)
                        Dim valColType As Type = dt.Columns(ValueMember).DataType
                        If valColType Is GetType(Int32) Or valColType Is GetType(Int64) Or valColType Is GetType(Int16) Or valColType Is GetType(Double) Or valColType Is GetType(Decimal) Then
                            Bars.Clear()
                            Dim findColo As Color = masterColor
                            If findColo = Color.Empty Then
                                findColo = Color.Blue
                            End If
                            Dim isColorList As Boolean = (Me.Colors.Count > 0)
                            Dim isLabelUsable As Boolean = False
                            If LabelMember.Length > 0 Then
                                isLabelUsable = dt.Columns.Contains(LabelMember)
                            End If
                            Dim ColoCtr As Int32 = 0
                            For Each dr As DataRow In dt.Rows
                                If isColorList Then
                                    If ColoCtr <= (Me.Colors.Count - 1) Then
                                        findColo = Me.Colors.Item(ColoCtr)
                                        ColoCtr += 1
                                    End If
                                    If ColoCtr > (Me.Colors.Count - 1) Then
                                        ColoCtr = 0
                                    End If
                                End If
                                If isLabelUsable Then
                                    Me.Add(CInt(Val(Convert.ToString(dr(ValueMember), Globalization.CultureInfo.InvariantCulture))), findColo, dr(LabelMember).ToString)
                                Else
                                    Me.Add(CInt(Val(Convert.ToString(dr(ValueMember), Globalization.CultureInfo.InvariantCulture))), findColo)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Sub

	''' <summary>
	''' Optional per-row colour sequence for the data loaders; hidden from the property grid and
	''' filled through AddColor or the list itself.
	''' </summary>
	Private Colors_v As New List(Of Color)
	<Browsable(False)> _
	Public ReadOnly Property Colors() As List(Of Color)
		Get
			Return Me.Colors_v
		End Get
	End Property

	Public Sub AddColor(ByVal colo As Color)
		Me.Colors_v.Add(colo)
	End Sub

#Region "ad'ed defaults"

    ''' <summary>
    ''' Each property in this region hides the member from the property grid and has an empty
    ''' setter, so assignments are ignored and the getter keeps returning the base value.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property AutoScroll() As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoScrollMargin() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(ByVal value As Size)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoScrollMinSize() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(ByVal value As Size)
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property AutoSize() As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property AutoSizeMode() As System.Windows.Forms.AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(ByVal value As AutoSizeMode)
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property AutoValidate() As System.Windows.Forms.AutoValidate
        Get
            Return MyBase.AutoValidate
        End Get
        Set(ByVal value As AutoValidate)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal value As ImeMode)
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property Padding() As System.Windows.Forms.Padding
        Get
            Return MyBase.Padding
        End Get
        Set(ByVal value As Padding)
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal value As RightToLeft)
        End Set
    End Property

#End Region

End Class

End Namespace
