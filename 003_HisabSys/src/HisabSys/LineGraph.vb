' Draws one or more numeric series as connected lines inside a WinForms user control, with
' optional area fill, horizontal grid lines, per-point labels, a legend, a caption and a border.
' Series live in Graphs as LineGraphElement objects whose Points hold LineGraphSubElement values.
' Callers add them directly through GetNewElement, SetPoint and Add, or have them loaded from a
' BindingSource or DataTable after SetData. Each paint runs OnPaint, which raises
' PreAnimationPaint, lets UsingData build the series from bound data once, then has AnimationPaint
' scale every value into the padded graph rectangle and draw it.
#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.ControlPaint
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

#End Region

Namespace HisabSys

''' <summary>
''' Instance fields hold the series, the bound-data settings and a one-time load flag; they persist
''' across paints, and most property setters call Invalidate or Refresh so a change appears on the
''' next paint.
''' </summary>
<EditorBrowsable(EditorBrowsableState.Advanced), _
ComVisible(False), _
DefaultProperty("Graphs")>  _
Public Class LineGraph : Inherits UserControl

#Region " Me Properties "

    ''' <summary>
    ''' Read-only pair of segment end points; AnimationPaint stores one per drawn segment in
    ''' ItemsPoints, with both points equal for the last point of a series.
    ''' </summary>
    Private Structure Points

        Sub New(ByVal p1 As System.Drawing.Point, ByVal p2 As System.Drawing.Point)
            Point1_v = p1
            Point2_v = p2
        End Sub
        Private Point1_v As Point
        ReadOnly Property Point1() As Point
            Get
                Return Point1_v
            End Get
        End Property
        Private Point2_v As Point
        ReadOnly Property Point2() As Point
            Get
                Return Point2_v
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Raised by OnPaint after the graphics quality settings are applied and before bound data is
    ''' loaded and the graph is drawn; because e is passed ByRef, a handler that assigns a new
    ''' PaintEventArgs changes what the rest of the paint draws on.
    ''' </summary>
    Public Event PreAnimationPaint(ByVal sender As Object, ByRef e As System.Windows.Forms.PaintEventArgs)

    ''' <summary>
    ''' Kept in its own field so the designer default is White; the setter also pushes the value to
    ''' the base control and raises the base change notification itself.
    ''' </summary>
    Private _BackColor As Color = Color.White
    <DefaultValue(GetType(Color), "White")> _
    Public Overloads Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
            MyBase.BackColor = value
            MyBase.OnBackColorChanged(New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Starts at LWdt (10) on every side, matching the DefaultValue of "10, 10, 10, 10"; the setter
    ''' copies the value to the base Margin and repaints, since GraphRectangle is derived from it on
    ''' every read.
    ''' </summary>
    Private _Margin As New Padding(LWdt, LWdt, LWdt, LWdt)
    <Description("Space between this control and line-graph area (i.e. GraphArea)."), _
    DefaultValue(GetType(Padding), "10, 10, 10, 10")> _
    Public Shadows Property Margin() As Padding
        Get
            Return _Margin
        End Get
        Set(ByVal value As Padding)
            _Margin = value
            MyBase.Margin = value
            MyBase.OnMarginChanged(New EventArgs)
            Invalidate()
        End Set
    End Property

    <Description("Rectangle of the LineGraph area applying Margin.")> _
    Public ReadOnly Property GraphRectangle() As Rectangle
        Get
            ' Recomputed on each read from the current ClientRectangle and Margin, so it follows
            ' resizing without being cached.
            Return AdjustRect.dm(ClientRectangle, Margin)
        End Get
    End Property

    ''' <summary>
    ''' Written only by CalculateVisibleItems, which runs on SizeChanged and when ElementWidth is
    ''' set.
    ''' </summary>
    Private _VisibleItems As Integer
    <Description("Number of visible bar items accomodate in the current Client Rectangle.")> _
    Public ReadOnly Property VisibleItems() As Integer
        Get
            Return _VisibleItems
        End Get
    End Property

    ''' <summary>
    ''' Horizontal pixel step between consecutive points of every series; AnimationPaint adds it to
    ''' x after each point.
    ''' </summary>
    Private _ItemWidth As Integer = 30
    <Description("Gap of each point in a line item."), _
    DefaultValue(30)> _
    Public Property ElementWidth() As Integer
        Get
            Return _ItemWidth
        End Get
        Set(ByVal value As Integer)
            _ItemWidth = value
            ' The visible count depends on this width, so it is recalculated before the repaint.
            Me.CalculateVisibleItems()
            Invalidate()
        End Set
    End Property

    <Description("Number of bar items strored in the Elements.")> _
    Public ReadOnly Property Count() As Integer
        Get
            ' Counts line elements (series) in Graphs, not their points.
            Return Graphs.Count
        End Get
    End Property

    ''' <summary>
    ''' Creates a series with the given color and text and sets its owner to this control, but does
    ''' not add it to Graphs; call Add or ToGraph afterwards to have it drawn.
    ''' </summary>
    Public Function GetNewElement(ByVal colo As System.Drawing.Color, Optional ByVal Labl As String = "") As LineGraphElement
        Dim oBar As New LineGraphElement
        With oBar
            .Color = colo
            .Text = Labl
            .owner = Me
        End With
        Return oBar
    End Function
    ''' <summary>
    ''' Private alias used by the data loaders to create each series.
    ''' </summary>
    Private Function GetNew(ByVal colo As System.Drawing.Color, Optional ByVal Labl As String = "") As LineGraphElement
        Return GetNewElement(colo, Labl)
    End Function

    ''' <summary>
    ''' Appends one point to the end of the series; points are plotted left to right in the order
    ''' added, one ElementWidth apart, and Labl becomes the point's Text.
    ''' </summary>
    Public Sub SetPoint(ByVal grph As LineGraphElement, ByVal value As Integer, Optional ByVal Labl As String = "")
        With grph
            .Points.Add(New LineGraphSubElement With {.Value = value, .Text = Labl})
        End With
    End Sub

    Public Sub ToGraph(ByVal grph As LineGraphElement)
        Graphs.Add(grph)
    End Sub
    Public Sub Add(ByVal grph As LineGraphElement)
        ToGraph(grph)
    End Sub

    ''' <summary>
    ''' Always sets the color but replaces the text only when Labl is non-empty, so an element's
    ''' existing text survives an omitted label; then adds the element to Graphs.
    ''' </summary>
    Public Sub Add(ByVal grph As LineGraphElement, ByVal colo As System.Drawing.Color, Optional ByVal Labl As String = "")
        With grph
            .Color = colo
            If Labl.Length > 0 Then .Text = Labl
        End With
        ToGraph(grph)
    End Sub

    Public Enum eLineCap As Integer
        None = 0
        Diamond = 1
        Round = 2
        Square = 3
    End Enum
    Private LineCap_v As eLineCap = eLineCap.Round
    <DefaultValue(GetType(eLineCap), "Round")> _
    Public Property LineCap() As eLineCap
        Get
            Return LineCap_v
        End Get
        Set(ByVal value As eLineCap)
            LineCap_v = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Translates eLineCap into the GDI+ anchor caps; c starts as the LineCap default (Flat), which
    ''' is what comes back for any value outside 0 to 3. The four If tests are independent and at
    ''' most one matches.
    ''' </summary>
    Friend Function GetLineCap() As Drawing2D.LineCap
        Dim c As New Drawing2D.LineCap
        If Me.LineCap = eLineCap.None Then c = Drawing2D.LineCap.NoAnchor
        If Me.LineCap = eLineCap.Diamond Then c = Drawing2D.LineCap.DiamondAnchor
        If Me.LineCap = eLineCap.Round Then c = Drawing2D.LineCap.RoundAnchor
        If Me.LineCap = eLineCap.Square Then c = Drawing2D.LineCap.SquareAnchor
        Return c
    End Function

    ''' <summary>
    ''' The series collection is created with the control and exposed read-only, so callers clear or
    ''' fill it rather than replace it; the designer serializes its contents.
    ''' </summary>
    Private Graphs_v As New LineGraphElementCollection
    <Description("Add lines in the LineGraphElementCollection using LineGraphElement."), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Graphs() As LineGraphElementCollection
        Get
            Return Graphs_v
        End Get
    End Property

    Private _LabelShown As Boolean = False
    <DefaultValue(False)> _
    Public Property LabelShown() As Boolean
        Get
            Return _LabelShown
        End Get
        Set(ByVal value As Boolean)
            _LabelShown = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Horizontal pixel offset from each point to the left edge of its label text.
    ''' </summary>
    Private _LabelDistance As Integer = 1
    <DefaultValue(1)> _
    Public Property LabelDistance() As Integer
        Get
            Return _LabelDistance
        End Get
        Set(ByVal value As Integer)
            _LabelDistance = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, DrawLabels shows "Text (Value)" for points that have Text; otherwise each point's
    ''' Label is drawn.
    ''' </summary>
    Private LabelValueCombined_v As Boolean = False
    <DefaultValue(False)> _
    Public Property LabelValueCombined() As Boolean
        Get
            Return LabelValueCombined_v
        End Get
        Set(ByVal value As Boolean)
            LabelValueCombined_v = value
            Invalidate()
        End Set
    End Property

    Private _LabelColor As Color = Color.Black
    <DefaultValue(GetType(Color), "Black"), _
    Description("Color of label.")> _
    Public Property LabelColor() As Color
        Get
            Return _LabelColor
        End Get
        Set(ByVal value As Color)
            _LabelColor = value
            Invalidate()
        End Set
    End Property

    Private _GraphBorderShown As Boolean = False
    <DefaultValue(False)> _
    Public Property GraphBorderShown() As Boolean
        Get
            Return _GraphBorderShown
        End Get
        Set(ByVal value As Boolean)
            _GraphBorderShown = value
            Me.Invalidate()
        End Set
    End Property

    Private _GraphBorderColor As Color = Color.DarkGray
    <DefaultValue(GetType(Color), "DarkGray"), _
    Description("Border color of graph.")> _
    Public Property GraphBorderColor() As Color
        Get
            Return _GraphBorderColor
        End Get
        Set(ByVal value As Color)
            _GraphBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, AnimationPaint clips drawing to GraphRectangle before filling and drawing the
    ''' lines.
    ''' </summary>
    Private _GraphBorderClipped As Boolean = False
    <DefaultValue(False)> _
    Public Property GraphBorderClipped() As Boolean
        Get
            Return _GraphBorderClipped
        End Get
        Set(ByVal value As Boolean)
            _GraphBorderClipped = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' PaintFillColor hands the graph area to FillGaphArea for painting only when this is True.
    ''' </summary>
    Private _Fill As Boolean = False
    <Description("True - Fill the GaphArea."), _
    DefaultValue(False)> _
    Public Property Fill() As Boolean
        Get
            Return _Fill
        End Get
        Set(ByVal value As Boolean)
            _Fill = value
            Me.Invalidate()
        End Set
    End Property

    Private _FillColor As Color = Color.LemonChiffon
    <DefaultValue(GetType(Color), "LemonChiffon")> _
    Public Property FillColor() As Color
        Get
            Return _FillColor
        End Get
        Set(ByVal value As Color)
            _FillColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The constructor subscribes FillGaphAreaChanged to FillColorChanged on the instance created
    ''' here.
    ''' </summary>
    Private FillGaphArea_v As New GraphsFillColor
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property FillGaphArea() As GraphsFillColor
        Get
            Return FillGaphArea_v
        End Get
        Set(ByVal value As GraphsFillColor)
            FillGaphArea_v = value
        End Set
    End Property
    ''' <summary>
    ''' Refresh repaints at once; Invalidate then marks the control for another paint.
    ''' </summary>
    Private Sub FillGaphAreaChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Refresh()
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Same repaint as FillGaphAreaChanged, attached in the constructor to
    ''' LegendBorder.BorderChanged.
    ''' </summary>
    Private Sub FillGaphAreaChanged2()
        Me.Refresh()
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Converts GraphRectangle to a RectangleF and builds a rectangle path from it with
    ''' AdjustRect.GetRectPath, then passes both, with the control size and FillColor, to
    ''' FillGaphArea.OnPaint; nothing is drawn when Fill is False.
    ''' </summary>
    Private Sub PaintFillColor(ByVal g As Graphics)
        If Me._Fill = True Then
            Dim GraphRectF As RectangleF = Me.GraphRectangle
            Dim rPath As GraphicsPath = AdjustRect.GetRectPath(GraphRectF)
            Me.FillGaphArea.OnPaint(g, Me.Size, GraphRectF, rPath, Me.FillColor, True)
        End If
    End Sub

    Private _Caption As String = ""
    <Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    DefaultValue(""), _
    Description("Caption.")> _
    Public Property Caption() As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            _Caption = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Alignment of the caption inside GraphRectangle, turned into a StringFormat by
    ''' StringAlign.GetStringFormat when DrawLabels draws the caption.
    ''' </summary>
    <DefaultValue(GetType(ContentAlignment), "TopRight")> _
    Public Property CaptionAlign() As System.Drawing.ContentAlignment
        Get
            Return CaptionAlign_v
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            CaptionAlign_v = value
            Me.Invalidate()
        End Set
    End Property
    Private CaptionAlign_v As ContentAlignment = System.Drawing.ContentAlignment.TopRight

    <DefaultValue(False), _
    Description("True - Hide the Caption.")> _
    Public Property CaptionHide() As Boolean
        Get
            Return CaptionHide_v
        End Get
        Set(ByVal value As Boolean)
            CaptionHide_v = value
            Me.Invalidate()
        End Set
    End Property
    Private CaptionHide_v As Boolean = False


    ''' <summary>
    ''' Selects one of nine legend placements in DrawLegend; MiddleRight is also the placement
    ''' computed before the Select Case.
    ''' </summary>
    <DefaultValue(GetType(ContentAlignment), "MiddleRight")> _
    Public Property LegendAlign() As ContentAlignment
        Get
            Return LegendAlign_v
        End Get
        Set(ByVal value As ContentAlignment)
            LegendAlign_v = value
            Me.Invalidate()
        End Set
    End Property
    Private LegendAlign_v As ContentAlignment = System.Drawing.ContentAlignment.MiddleRight

    ''' <summary>
    ''' Width and height in pixels of the legend rectangle; legend text outside it is clipped when
    ''' drawn.
    ''' </summary>
    <DefaultValue(GetType(Size), "80, 40"), _
    Description("The size of the Legend area.")> _
    Public Property LegendAreaSize() As Size
        Get
            Return LegendAreaSize_v
        End Get
        Set(ByVal value As Size)
            LegendAreaSize_v = value
            Me.Invalidate()
        End Set
    End Property
    Private LegendAreaSize_v As New Size(80, 40)

    ''' <summary>
    ''' DrawLegend draws nothing unless this is True.
    ''' </summary>
    <DefaultValue(False), _
    Description("True - Hide the Legend.")> _
    Public Property LegendShow() As Boolean
        Get
            Return LegendShow_v
        End Get
        Set(ByVal value As Boolean)
            LegendShow_v = value
            Me.Invalidate()
        End Set
    End Property
    Private LegendShow_v As Boolean = False

    ''' <summary>
    ''' The setter replaces the border settings object and repaints immediately.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property LegendBorder() As BorderManagerOnoffNoclip
        Get
            Return LegendBorder_v
        End Get
        Set(ByVal value As BorderManagerOnoffNoclip)
            LegendBorder_v = value
            Me.Refresh()
        End Set
    End Property
    Private LegendBorder_v As New BorderManagerOnoffNoclip

    ''' <summary>
    ''' Segment end points gathered during the latest AnimationPaint; cleared at the start of each
    ''' paint.
    ''' </summary>
    Dim ItemsPoints As New List(Of Points)
    Private HorizontalLinesShow_v As Boolean = False
    <DefaultValue(False)> _
    Public Property HorizontalLinesShow() As Boolean
        Get
            Return HorizontalLinesShow_v
        End Get
        Set(ByVal value As Boolean)
            HorizontalLinesShow_v = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Measured in value units, not pixels; DrawHorizontalLines multiplies it by HeightPerPoint to
    ''' get the pixel step.
    ''' </summary>
    Private HorizontalLinesInterval_v As Integer = LWdt
    <DefaultValue(10)> _
    Public Property HorizontalLinesInterval() As Integer
        Get
            Return HorizontalLinesInterval_v
        End Get
        Set(ByVal value As Integer)
            HorizontalLinesInterval_v = value
            Me.Invalidate()
        End Set
    End Property

    Private HorizontalLinesColor_v As Color = Color.LightGray
    <DefaultValue(GetType(Color), "LightGray")> _
    Public Property HorizontalLinesColor() As Color
        Get
            Return HorizontalLinesColor_v
        End Get
        Set(ByVal value As Color)
            HorizontalLinesColor_v = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region " Me Constructor "

    ''' <summary>
    ''' Sets a default size of 110x40 and a minimum of LWdt square, and turns on user painting with
    ''' AllPaintingInWmPaint and OptimizedDoubleBuffer so each paint is drawn off-screen in one pass
    ''' without a separate background erase. It then wires repaint handlers to the fill and legend
    ''' border objects created in their field initializers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MyBase.Size = New Size(110, 40)
        MyBase.MinimumSize = New Size(LWdt, LWdt)
        MyBase.DoubleBuffered = True
        MyBase.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        MyBase.UpdateStyles()
        AddHandler FillGaphArea_v.FillColorChanged, AddressOf FillGaphAreaChanged
        AddHandler LegendBorder_v.BorderChanged, AddressOf FillGaphAreaChanged2
    End Sub

    ''' <summary>
    ''' Public way to request a repaint; the redraw happens on the next paint message.
    ''' </summary>
    Public Sub RefreshGraph()
        Invalidate()
    End Sub

#End Region

#Region " Me Events "

    ''' <summary>
    ''' Counts how many points fit across GraphRectangle: the first sits at the left edge and one
    ''' more per full ElementWidth. With width 90 and ElementWidth 30, 90 \ 30 + 1 = 4; a width
    ''' narrower than one step, or an ElementWidth of 0, gives 0.
    ''' </summary>
    Private Sub CalculateVisibleItems()
        Dim visible As Integer
        If Me.ElementWidth = 0 Then
            visible = 0
        Else
            If Not (Me.GraphRectangle.Size.Width < Me.ElementWidth) Then visible = (Me.GraphRectangle.Size.Width \ Me.ElementWidth) + 1
        End If
        _VisibleItems = visible
    End Sub

    ''' <summary>
    ''' Resizing changes GraphRectangle, so both the visible count and the drawing follow it.
    ''' </summary>
    Private Sub Me_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.CalculateVisibleItems()
        Me.Invalidate()
    End Sub

#End Region

#Region " Me Paint "

    ''' <summary>
    ''' LPad and LWdt place legend swatches and text; LWdt also seeds the default margins, minimum
    ''' size and grid interval, and TPad steps the legend text rows.
    ''' </summary>
    Const LPad As Integer = 5
    Const LWdt As Integer = 10
    Const TPad As Integer = 5
    Const TWdt As Integer = 5
    Friend ReadOnly Property InDesign() As Boolean
        Get
            Return MyBase.DesignMode
        End Get
    End Property

    ''' <summary>
    ''' Scales and draws every series. gRct is the graph rectangle, and gRctPdd, derived from it
    ''' with Padding, is the area values are mapped into: x starts at its left and advances by
    ''' ElementWidth, and y is measured up from its bottom. Order matters: fill first so lines draw
    ''' over it, then grid lines, series, labels (which read the Point1 positions stored here),
    ''' legend, caption and finally the border.
    ''' </summary>
    Protected Overridable Sub AnimationPaint(ByRef e As System.Windows.Forms.PaintEventArgs)
        Dim gRct As Rectangle = GraphRectangle
        Dim gRctPdd As Rectangle = AdjustRect.dm(gRct, Padding)

        ' Rebuilt on each paint, so segments from a previous size or data set are discarded.
        ItemsPoints.Clear()
        If _GraphBorderClipped Then e.Graphics.SetClip(Me.GraphRectangle)
        Me.PaintFillColor(e.Graphics)

        ' The scale uses Graphs.MaxPoint at run time and Graphs.GetFullMaxVal in the designer.
        Dim maxPoint As Integer = Graphs.MaxPoint
        If MyBase.DesignMode Then maxPoint = Graphs.GetFullMaxVal()
        ' Raising maxPoint to at least the graph height caps the scale near one pixel per unit, so
        ' small values are not stretched to fill the area. Example: gRctPdd height 98, largest
        ' value 40 and gRct height 100 give maxPoint 100 and HeightPerPoint 0.98, so a value of 40
        ' rises about 39 pixels.
        If maxPoint < gRct.Height Then maxPoint = gRct.Height
        Dim HeightPerPoint As Double = gRctPdd.Height / maxPoint

        DrawHorizontalLines(e, gRct, gRctPdd, HeightPerPoint)

        For i As Integer = 0 To Graphs.Count - 1
            Dim ListOfElementPoints As New List(Of Point)
            Dim y, ey As Integer
            Dim x As Integer = gRctPdd.Left

            For j = 0 To Graphs(i).Points.Count - 1
                ' y is the value's height in pixels and ey flips it because screen y grows
                ' downward. With HeightPerPoint 0.98 and value 50, y = CInt(49) = 49 and ey sits
                ' 49 pixels above gRctPdd's bottom.
                y = CInt(HeightPerPoint * Graphs(i).Points(j).Value)
                ey = (gRctPdd.Y + gRctPdd.Height) - y
                ListOfElementPoints.Add(New Point(x, ey))
                ' The position is saved on the point so DrawLabels can place its text later in
                ' this same paint.
                Graphs(i).Points(j).Point1 = New Point(x, ey)
                x = x + ElementWidth
            Next

            ' Each point is joined to the next; for the last point p2 stays equal to p1, so a
            ' zero-length line is drawn there, and a one-point series produces only that.
            For j = 0 To ListOfElementPoints.Count - 1
                Dim p1 As Point = ListOfElementPoints(j)
                Dim p2 As Point = ListOfElementPoints(j)
                If Not (j + 1 > ListOfElementPoints.Count - 1) Then
                    p2 = ListOfElementPoints(j + 1)
                End If
                ItemsPoints.Add(New Points(p1, p2))
                ' The pen is fetched from the element for each segment and disposed right after
                ' that segment is drawn.
                Using pen As Pen = Graphs(i).Pen
                    e.Graphics.DrawLine(pen, p1, p2)
                End Using
            Next
            x = gRctPdd.Left

        Next

        DrawLabels(e)

        ' Drawn last so the border sits on top of the fill and the lines.
        If GraphBorderShown Then
            Using p As New Pen(GraphBorderColor)
                e.Graphics.DrawRectangle(p, gRct)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Draws grid lines across the full gRct width, starting at gRctPdd.Bottom and stepping up by
    ''' HorizontalLinesInterval value units converted to pixels. Example: gRctPdd height 98,
    ''' HeightPerPoint 0.98, interval 10: each step is CInt(9.8) = 10 pixels and NumberOfLines is
    ''' 10, so up to 11 lines are drawn, stopping early once ey goes above gRct.Top. Because the
    ''' step is rounded to whole pixels, lines can drift slightly from exact value multiples.
    ''' </summary>
    Private Sub DrawHorizontalLines(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal gRct As Rectangle, ByVal gRctPdd As Rectangle, ByVal HeightPerPoint As Double)
        If Not HorizontalLinesShow_v Then Exit Sub

        Dim PointsPerLine As Integer = HorizontalLinesInterval_v
        Dim NumberOfLines As Integer = CInt(gRctPdd.Height / (HeightPerPoint * PointsPerLine))
        Dim ey As Integer = gRctPdd.Bottom
        For j = 0 To NumberOfLines
            Using p As New Pen(HorizontalLinesColor)
                e.Graphics.DrawLine(p, New Point(gRct.X, ey), New Point(gRct.Left + gRct.Width, ey))
            End Using
            ey -= CInt(HeightPerPoint * PointsPerLine)
            If ey < gRct.Top Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Draws point labels in 6-point Arial at each stored Point1, offset right by LabelDistance,
    ''' then the legend and the caption. Example with LabelValueCombined on: Text "Jan" and Value 42
    ''' give "Jan (42)", while a point with empty Text keeps its Label. The caption is laid out
    ''' inside GraphRectangle with the control's Font and ForeColor.
    ''' </summary>
    Private Sub DrawLabels(ByVal e As PaintEventArgs)
        If LabelShown Then
            Using f As New Font("Arial", 6)
                Using b As New SolidBrush(LabelColor)
                    For Each element As LineGraphElement In Graphs
                        For Each sub_graph As LineGraphSubElement In element.Points
                            Dim label As String = sub_graph.Label
                            If Me.LabelValueCombined Then
                                If sub_graph.Text.Length > 0 Then
                                    label = (sub_graph.Text.Trim & " (" & sub_graph.Value.ToString().Trim & ")")
                                End If
                            End If
                            ' Point1 must already hold this paint's position, which AnimationPaint
                            ' sets before calling this method.
                            e.Graphics.DrawString(label, f, b, CSng(sub_graph.Point1.X + Me.LabelDistance), sub_graph.Point1.Y)
                        Next
                    Next
                End Using
            End Using
        End If
        DrawLegend(e)
        If CaptionHide_v = False Then
            e.Graphics.DrawString(Caption, Me.Font, New SolidBrush(ForeColor), CType(GraphRectangle, RectangleF), HisabSys.StringAlign.GetStringFormat(CaptionAlign))
        End If
    End Sub

    ''' <summary>
    ''' Places the legend rectangle at the chosen alignment inside GraphRectangle, then draws one
    ''' row per series: a 2-pixel swatch line LWdt long in the series pen, and the series text, or
    ''' "Series n" (1-based) when the series has none. Text is clipped to the legend rectangle and
    ''' the clip is reset after each row, which also ends any clip set by GraphBorderClipped for the
    ''' rest of the paint.
    ''' </summary>
    Private Sub DrawLegend(ByVal e As PaintEventArgs)
        If LegendShow_v = False Then Exit Sub
        ' Example for MiddleRight: GraphRectangle Top 10, Bottom 90, Right 200 and a legend of
        ' 80x40 give X = 200 - 80 - 1 = 119 and Y = (100 - 40) / 2 = 30.
        Dim LegendArea As New Rectangle(GraphRectangle.Right - LegendAreaSize.Width - 1, ((GraphRectangle.Top + GraphRectangle.Bottom) - LegendAreaSize.Height) / 2, LegendAreaSize.Width, LegendAreaSize.Height)
        Select Case LegendAlign
            Case ContentAlignment.MiddleRight
                LegendArea = New Rectangle(GraphRectangle.Right - LegendAreaSize.Width - 1, ((GraphRectangle.Top + GraphRectangle.Bottom) - LegendAreaSize.Height) / 2, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.BottomRight
                LegendArea = New Rectangle(GraphRectangle.Right - LegendAreaSize.Width - 1, GraphRectangle.Bottom - LegendAreaSize.Height, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.TopRight
                LegendArea = New Rectangle(GraphRectangle.Right - LegendAreaSize.Width - 1, GraphRectangle.Top, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.MiddleCenter
                LegendArea = New Rectangle(GraphRectangle.Left + ((GraphRectangle.Width - LegendAreaSize.Width) / 2), ((GraphRectangle.Top + GraphRectangle.Bottom) - LegendAreaSize.Height) / 2, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.BottomCenter
                LegendArea = New Rectangle(GraphRectangle.Left + ((GraphRectangle.Width - LegendAreaSize.Width) / 2), GraphRectangle.Bottom - LegendAreaSize.Height, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.TopCenter
                LegendArea = New Rectangle(GraphRectangle.Left + ((GraphRectangle.Width - LegendAreaSize.Width) / 2), GraphRectangle.Top, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.MiddleLeft
                LegendArea = New Rectangle(GraphRectangle.Left, ((GraphRectangle.Top + GraphRectangle.Bottom) - LegendAreaSize.Height) / 2, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.BottomLeft
                LegendArea = New Rectangle(GraphRectangle.Left, GraphRectangle.Bottom - LegendAreaSize.Height, LegendAreaSize.Width, LegendAreaSize.Height)
            Case ContentAlignment.TopLeft
                LegendArea = New Rectangle(GraphRectangle.Left, GraphRectangle.Top, LegendAreaSize.Width, LegendAreaSize.Height)
        End Select
        Dim i As Integer = 0
        For Each BarToDraw As LineGraphElement In Graphs
            Dim LegendText As String = BarToDraw.Text
            If LegendText.Length <= 0 Then
                LegendText = "Series " & (i + 1).ToString
            End If
            ' ht2 is half the height of one line of the control font; it centres the swatch on the
            ' text row and sets the text row height.
            Dim ht2 As Integer = CInt(e.Graphics.MeasureString("X", Me.Font).Height / 2)
            Using p As Pen = BarToDraw.Pen
                p.Width = 2
                ' Swatch rows move down LWdt (10) pixels per series.
                e.Graphics.DrawLine(p, New Point(LegendArea.X + LPad, LegendArea.Y + (LWdt * i) + ht2), New Point(LegendArea.X + LWdt + LPad, LegendArea.Y + (LWdt * i) + ht2))
            End Using
            Dim linewide As Integer = (LegendArea.X + LWdt + LPad) - (LegendArea.X + LPad)
            ' Text starts after the swatch plus two LPad gaps, at X + 20. Text rows step by TPad
            ' (5) per series plus ht2 after the first, so with ht2 = 7 row 0 text starts at Y and
            ' row 1 text at Y + 12, while row 1's swatch is at Y + 17.
            Dim LegendRect As New Rectangle(LegendArea.X + LWdt + LPad + LPad, LegendArea.Y + (TPad * i) + If(i = 0, 0, ht2), LegendAreaSize.Width - linewide, ht2 * 2)
            e.Graphics.SetClip(LegendArea)
            Using b As New SolidBrush(ForeColor)
                e.Graphics.DrawString(LegendText, Me.Font, b, CType(LegendRect, RectangleF))
            End Using
            e.Graphics.ResetClip()
            i += 1
        Next

        ' Uses the LegendBorder color, thickness and dash style, and is drawn after all rows so it
        ' sits on top of them.
        If Me.LegendBorder.ModeOn Then
            Using p As Pen = New Pen(Me.LegendBorder.Color)
                p.Width = Me.LegendBorder.Thick
                p.DashStyle = Me.LegendBorder.LineStyle
                e.Graphics.DrawRectangle(p, LegendArea)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Applies antialiasing and high-quality compositing, raises PreAnimationPaint, loads bound
    ''' data into Graphs if not yet done, then draws; UsingData must run before AnimationPaint so
    ''' the first paint already shows bound data.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Using e
            e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.High
            RaiseEvent PreAnimationPaint(Me, e)
            Me.UsingData()
            Me.AnimationPaint(e)
        End Using
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Sets the collection's owner to this control when the control loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Graphs_v.owner = Me
    End Sub

#End Region

#Region " Data memebers "

    ''' <summary>
    ''' Column names for series values, point labels and series texts, matched by position in the
    ''' loaders; each list stays Nothing until first filled.
    ''' </summary>
    Private ValueMembers As List(Of String) = Nothing
    Private LabelMembers As List(Of String) = Nothing
    Private SeriesNames As List(Of String) = Nothing
    Private oBs As BindingSource

    ''' <summary>
    ''' Default series color when no Colors are registered; while it is Color.Empty the loaders use
    ''' Blue.
    ''' </summary>
    Private masterColor As Color

    ''' <summary>
    ''' isBsItem and isTableItem record whether the SetData call for that kind of source received
    ''' any rows; the BindingSource path is taken whenever isBsItem is True.
    ''' </summary>
    Private isBsItem As Boolean = False

    Private oTable As System.Data.DataTable
    Private isTableItem As Boolean = False

    ''' <summary>
    ''' Set by the first load so later paints do not rebuild Graphs from the data.
    ''' </summary>
    Private bRun1 As Boolean = False

    ''' <summary>
    ''' Appends one column name; repeated calls, including those from the field-name SetData
    ''' overloads, accumulate names.
    ''' </summary>
    Public Sub ToValueMembers(ByVal cValueField As String)
        If ValueMembers Is Nothing Then ValueMembers = New List(Of String)
        ValueMembers.Add(cValueField)
    End Sub

    Public Sub ToLabelMembers(ByVal cLabelField As String)
        If LabelMembers Is Nothing Then LabelMembers = New List(Of String)
        LabelMembers.Add(cLabelField)
    End Sub

    Public Sub ToSeriesNames(ByVal cSeriesDesc As String)
        If SeriesNames Is Nothing Then SeriesNames = New List(Of String)
        SeriesNames.Add(cSeriesDesc)
    End Sub

    ''' <summary>
    ''' Stores the source and replaces each member list only when a list is passed, so names added
    ''' earlier with the To* methods otherwise stay in effect. The data is read later, during
    ''' painting, and only if the source has at least one item.
    ''' </summary>
    Public Sub SetData(ByVal bs As BindingSource, Optional ByVal aValueMembers As List(Of String) = Nothing, Optional ByVal aLabelMembers As List(Of String) = Nothing, Optional ByVal series As List(Of String) = Nothing)
        oBs = bs
        If aValueMembers IsNot Nothing Then ValueMembers = aValueMembers
        If aLabelMembers IsNot Nothing Then LabelMembers = aLabelMembers
        If series IsNot Nothing Then SeriesNames = series
        isBsItem = bs.Count > 0
    End Sub

    ''' <summary>
    ''' Appends the non-empty field names to ValueMembers and then stores the source.
    ''' </summary>
    Public Sub SetData(ByVal bs As BindingSource, ByVal ValueField1 As String, Optional ByVal ValueField2 As String = "", Optional ByVal ValueField3 As String = "")
        If ValueField1.Length > 0 Then ToValueMembers(ValueField1)
        If ValueField2.Length > 0 Then ToValueMembers(ValueField2)
        If ValueField3.Length > 0 Then ToValueMembers(ValueField3)
        SetData(bs)
    End Sub

    ''' <summary>
    ''' Colors are appended to Colors in field order, so the first value field takes Colo1 when the
    ''' list was empty before. Colo2 compared with Nothing is compared with the default Color, which
    ''' is Color.Empty, so an omitted Colo2 adds nothing.
    ''' </summary>
    Public Sub SetData(ByVal bs As BindingSource, ByVal ValueField1 As String, ByVal Colo1 As Color, Optional ByVal ValueField2 As String = "", Optional ByVal Colo2 As Color = Nothing)
        If ValueField1.Length > 0 Then ToValueMembers(ValueField1)
        If ValueField2.Length > 0 Then ToValueMembers(ValueField2)
        If Colo1 <> Color.Empty Then AddColor(Colo1)
        If Colo2 <> Nothing Then
            If Colo2 <> Color.Empty Then AddColor(Colo2)
        End If
        SetData(bs)
    End Sub

    ''' <summary>
    ''' DataTable counterpart of the BindingSource overload; records whether the table has rows.
    ''' </summary>
    Public Sub SetData(ByVal table As DataTable, Optional ByVal aValueMembers As List(Of String) = Nothing, Optional ByVal aLabelMembers As List(Of String) = Nothing, Optional ByVal series As List(Of String) = Nothing)
        oTable = table
        If aValueMembers IsNot Nothing Then ValueMembers = aValueMembers
        If aLabelMembers IsNot Nothing Then LabelMembers = aLabelMembers
        If series IsNot Nothing Then SeriesNames = series
        isTableItem = table.Rows.Count > 0
    End Sub

    Public Sub SetData(ByVal table As DataTable, ByVal ValueField1 As String, ByVal Colo1 As Color, Optional ByVal ValueField2 As String = "", Optional ByVal Colo2 As Color = Nothing)
        If ValueField1.Length > 0 Then ToValueMembers(ValueField1)
        If ValueField2.Length > 0 Then ToValueMembers(ValueField2)
        If Colo1 <> Color.Empty Then AddColor(Colo1)
        If Colo2 <> Nothing Then
            If Colo2 <> Color.Empty Then AddColor(Colo2)
        End If
        SetData(table)
    End Sub

    Public Sub SetData(ByVal table As DataTable, ByVal ValueField1 As String, Optional ByVal ValueField2 As String = "", Optional ByVal ValueField3 As String = "")
        If ValueField1.Length > 0 Then ToValueMembers(ValueField1)
        If ValueField2.Length > 0 Then ToValueMembers(ValueField2)
        If ValueField3.Length > 0 Then ToValueMembers(ValueField3)
        SetData(table)
    End Sub

    ''' <summary>
    ''' Loads series from the BindingSource when it had items, otherwise hands over to
    ''' UsingDataTable. Work happens only when ValueMembers is non-empty, bRun1 is still False and
    ''' the DataSource is a DataTable; Graphs is then cleared and one series is added per value
    ''' field that exists with an Int32, Int64, Int16, Double or Decimal type.
    ''' </summary>
    Private Sub UsingData()
        If isBsItem Then
            If ValueMembers.Count > 0 Then
                If bRun1 Then Exit Sub
                bRun1 = True
                If TypeOf oBs.DataSource Is DataTable Then
                    Dim SeriesIdx As Integer = 0
                    Dim ColorIdx As Integer = 0
                    Dim LabelIdx As Integer = 0
                    ' Existing series, including ones added by hand, are removed before loading.
                    Graphs.Clear()
                    For Each ValueField As String In ValueMembers
                        If CType(oBs.DataSource, DataTable).Columns.Contains(ValueField) Then
                            Dim dt As DataTable = CType(oBs.DataSource, DataTable)
                            Dim colType As Type = dt.Columns(ValueField).DataType
                            If colType Is Type.GetType("System.Int32") Or colType Is Type.GetType("System.Int64") Or colType Is Type.GetType("System.Int16") Or colType Is Type.GetType("System.Double") Or colType Is Type.GetType("System.Decimal") Then
                                Dim colo As Color = masterColor
                                If colo = Color.Empty Then colo = Color.Blue
                                ' Colors are cycled per numeric field: with two colors and three
                                ' fields the series get colors 0, 1 and 0.
                                Dim hasColors As Boolean = Colors.Count > 0
                                If hasColors Then
                                    If Not (ColorIdx > Colors.Count - 1) Then
                                        colo = Colors(ColorIdx)
                                        ColorIdx += 1
                                    End If
                                    If ColorIdx > Colors.Count - 1 Then ColorIdx = 0
                                End If
                                Dim oElement As LineGraphElement = GetNew(colo, "")
                                ' Series names and label fields are consumed only by accepted
                                ' numeric fields, so a missing or non-numeric value field does not
                                ' shift them; once names run out, later series keep empty text and
                                ' the legend shows "Series n".
                                If SeriesNames IsNot Nothing Then
                                    If SeriesNames.Count > 0 Then
                                        If Not (SeriesIdx > SeriesNames.Count - 1) Then oElement.Text = SeriesNames(SeriesIdx)
                                        SeriesIdx += 1
                                    End If
                                End If
                                Dim LabelField As String = ""
                                Dim hasLabel As Boolean = False
                                If LabelMembers IsNot Nothing Then
                                    If LabelMembers.Count > 0 Then
                                        If Not (LabelIdx > LabelMembers.Count - 1) Then
                                            LabelField = LabelMembers(LabelIdx)
                                            If LabelField.Length > 0 Then hasLabel = dt.Columns.Contains(LabelField)
                                        End If
                                        LabelIdx += 1
                                    End If
                                End If
                                ' Every row becomes one point. Val reads the leading number of the
                                ' text and CInt rounds half to even, so 12.5 becomes 12 and 13.5
                                ' becomes 14; a null cell gives empty text and thus 0.
                                For Each row As DataRow In dt.Rows
                                    If hasLabel Then
                                        SetPoint(oElement, CInt(Val(row(ValueField).ToString())), row(LabelField).ToString())
                                    Else
                                        SetPoint(oElement, CInt(Val(row(ValueField).ToString())), "")
                                    End If
                                Next
                                Add(oElement)
                            End If
                        End If
                    Next
                    Me.Focus()
                End If
            End If
        Else
            UsingDataTable()
        End If
    End Sub

    ''' <summary>
    ''' Same loading steps as UsingData, reading from the DataTable given to SetData; it does
    ''' nothing unless that table had rows.
    ''' </summary>
    Private Sub UsingDataTable()
        If isTableItem Then
            If ValueMembers.Count > 0 Then
                If bRun1 Then Exit Sub
                bRun1 = True
                If TypeOf oTable Is DataTable Then
                    Dim SeriesIdx As Integer = 0
                    Dim ColorIdx As Integer = 0
                    Dim LabelIdx As Integer = 0
                    Graphs.Clear()
                    For Each ValueField As String In ValueMembers
                        If oTable.Columns.Contains(ValueField) Then
                            Dim dt As DataTable = oTable
                            Dim colType As Type = dt.Columns(ValueField).DataType
                            If colType Is Type.GetType("System.Int32") Or colType Is Type.GetType("System.Int64") Or colType Is Type.GetType("System.Int16") Or colType Is Type.GetType("System.Double") Or colType Is Type.GetType("System.Decimal") Then
                                Dim colo As Color = masterColor
                                If colo = Color.Empty Then colo = Color.Blue
                                Dim hasColors As Boolean = Colors.Count > 0
                                If hasColors Then
                                    If Not (ColorIdx > Colors.Count - 1) Then
                                        colo = Colors(ColorIdx)
                                        ColorIdx += 1
                                    End If
                                    If ColorIdx > Colors.Count - 1 Then ColorIdx = 0
                                End If
                                Dim oElement As LineGraphElement = GetNew(colo, "")
                                If SeriesNames IsNot Nothing Then
                                    If SeriesNames.Count > 0 Then
                                        If Not (SeriesIdx > SeriesNames.Count - 1) Then oElement.Text = SeriesNames(SeriesIdx)
                                        SeriesIdx += 1
                                    End If
                                End If
                                Dim LabelField As String = ""
                                Dim hasLabel As Boolean = False
                                If LabelMembers IsNot Nothing Then
                                    If LabelMembers.Count > 0 Then
                                        If Not (LabelIdx > LabelMembers.Count - 1) Then
                                            LabelField = LabelMembers(LabelIdx)
                                            If LabelField.Length > 0 Then hasLabel = oTable.Columns.Contains(LabelField)
                                        End If
                                        LabelIdx += 1
                                    End If
                                End If
                                For Each row As DataRow In dt.Rows
                                    If hasLabel Then
                                        SetPoint(oElement, CInt(Val(row(ValueField).ToString())), row(LabelField).ToString())
                                    Else
                                        SetPoint(oElement, CInt(Val(row(ValueField).ToString())), "")
                                    End If
                                Next
                                Add(oElement)
                            End If
                        End If
                    Next
                    Me.Focus()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Data members - Table "

    ''' <summary>
    ''' Series colors used in order by the loaders; AddColor and the color SetData overloads append
    ''' to it.
    ''' </summary>
    Private Colors_v As New List(Of Color)
    <Browsable(False)> _
    Public ReadOnly Property Colors() As List(Of Color)
        Get
            Return Colors_v
        End Get
    End Property

    Public Sub AddColor(ByVal colo As Color)
        Colors_v.Add(colo)
    End Sub

#End Region

#Region " Hide inherits "

    ''' <summary>
    ''' Apart from Padding, the properties in this region are hidden from the property grid; their
    ''' getters pass the base value through while their setters discard what is assigned. A caller
    ''' holding a base-class reference still reaches the base property.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property AutoScroll() As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AutoScrollMargin() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AutoScrollMinSize() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AutoSize() As Boolean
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
        Set(ByVal value As System.Windows.Forms.AutoSizeMode)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property AutoValidate() As System.Windows.Forms.AutoValidate
        Get
            Return MyBase.AutoValidate
        End Get
        Set(ByVal value As System.Windows.Forms.AutoValidate)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Assignments to Enabled through this control's type have no effect.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal value As System.Windows.Forms.ImeMode)
        End Set
    End Property

    ''' <summary>
    ''' Padding used by AnimationPaint to derive, from GraphRectangle, the area values are scaled
    ''' into and where grid lines start; the setter also updates the base Padding and repaints.
    ''' </summary>
    Private _Paddingn As New Padding(1, 1, 1, 1)
    <Description("Space between LineGraph and line-graph area (i.e. GraphArea)."), _
    DefaultValue(GetType(Padding), "1, 1, 1, 1")> _
    Public Overloads Property Padding() As Padding
        Get
            Return _Paddingn
        End Get
        Set(ByVal value As Padding)
            _Paddingn = value
            MyBase.Padding = value
            MyBase.OnPaddingChanged(New EventArgs)
            Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal value As System.Windows.Forms.RightToLeft)
        End Set
    End Property

#End Region

End Class

End Namespace
