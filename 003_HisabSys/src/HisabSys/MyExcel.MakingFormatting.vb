' Formatting, selection and chart helpers for the Excel automation in the Making class, all
' working on the shared oExcel application and oSheet worksheet. Most formatting setters come in
' pairs: a row and column overload resolves one cell through GetRange and hands it to the Range
' overload, which does the real work, so a behaviour change belongs in the Range version only.
' Border drawing uses a shared pattern of style, weight and color, and CellBorders sends each
' requested side to one of four edge helpers. Tables and charts are kept in sorted dictionaries
' keyed by index, filled only through TablesAdd and ChartsAdd.
Imports HisabSys.Math
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel
Namespace HisabSys
Partial Public Class MyExcel
    Partial Public Class Making
        ''' <summary>
        ''' Resolves the start cell, moves by the offsets, selects that cell and returns it. For
        ''' example, a start of row 2 and column 3 with offsets 1 and -1 selects and returns the
        ''' cell at row 3, column 2, as Offset counts from the resolved cell.
        ''' </summary>
        Public Function SelectRelativeCell(ByVal row1 As Integer, ByVal col1 As Integer, ByVal rowOffset As Integer, ByVal colOffset As Integer) As Microsoft.Office.Interop.Excel.Range
            Dim oRange As Microsoft.Office.Interop.Excel.Range
            oRange = GetRange(row1, col1)
            oExcel.Range(oRange).Offset(rowOffset, colOffset).Select()
            Return (oExcel.Range(oRange).Offset(rowOffset, colOffset))
        End Function
        ''' <summary>
        ''' The name is passed to Excel as written, so it can be a defined name or an address such
        ''' as "B2:D4".
        ''' </summary>
        Public Sub SelectNamedRange(ByVal cNamedRange As String)
            oExcel.Range(cNamedRange).Select()
        End Sub
        Public Function GetCurrentSelection() As Object
            If oExcel.Selection IsNot Nothing Then
                Return oExcel.Selection
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' VB's RGB packs the channels as R + G*256 + B*65536, the integer color layout Excel uses.
        ''' Pure red (255,0,0) gives 255 and pure blue (0,0,255) gives 16711680. The alpha channel
        ''' is dropped.
        ''' </summary>
        Public Function GetColorMatch(ByVal colo As Color) As Integer
            Return RGB(colo.R, colo.G, colo.B)
        End Function
        ''' <summary>
        ''' Writes to the rectangle spanned by the two corner cells on oSheet. A single value fills
        ''' every cell in it, and a two-dimensional array fills the cells position by position.
        ''' </summary>
        Public WriteOnly Property ToRange(ByVal c1 As Microsoft.Office.Interop.Excel.Range, ByVal c2 As Microsoft.Office.Interop.Excel.Range) As Object
            Set(ByVal value As Object)
                Try
                    ' Any error raised by Excel is passed on, so a failed write leaves the cells
                    ' as they were and the caller is told of it.
                    oSheet.Range(c1, c2).Value() = value
                Catch ex As Exception
                    Throw
                End Try
            End Set
        End Property
        ''' <summary>
        ''' Builds a fixed-decimal number format from a count of places. Cells that do not hold a
        ''' numeric value keep their current format.
        ''' </summary>
        Public WriteOnly Property DecimalPlace(ByVal cel As Microsoft.Office.Interop.Excel.Range) As Integer
            Set(ByVal value As Integer)
                If IsNumeric(cel.Value) Then
                    Dim txt As String = "#0"
                    ' With zero or a negative count the format stays "#0", which shows a whole
                    ' number. With a positive count a dot and the zeros from Replicate are
                    ' appended.
                    If value > 0 Then
                        txt = txt & "." & oLIB.Strings.Replicate("0", value)
                    End If
                    cel.NumberFormat() = txt
                End If
            End Set
        End Property
        ''' <summary>
        ''' Overloads taking a row and a column resolve one cell with GetRange and pass it to the
        ''' Range overload, so both forms behave the same.
        ''' </summary>
        Public WriteOnly Property DecimalPlace(ByVal row As Integer, ByVal col As Integer) As Integer
            Set(ByVal value As Integer)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                DecimalPlace(rng1) = value
            End Set
        End Property
        Public WriteOnly Property FormatNumber(ByVal cel As Microsoft.Office.Interop.Excel.Range) As String
            Set(ByVal value As String)
                ' When IsEmpty reports the format text as empty, the cell keeps its current number
                ' format instead of being cleared.
                If IsEmpty(value) = False Then cel.NumberFormat() = value
            End Set
        End Property
        Public WriteOnly Property FormatNumber(ByVal row As Integer, ByVal col As Integer) As String
            Set(ByVal value As String)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                FormatNumber(rng1) = value
            End Set
        End Property
        Public WriteOnly Property FormatDate(ByVal cel As Microsoft.Office.Interop.Excel.Range) As String
            Set(ByVal value As String)
                ' Dates use the same NumberFormat path as numbers. An empty format falls back to
                ' day/month/year with a four-digit year before it is handed to FormatNumber.
                If IsEmpty(value) Then value = "dd/mm/yyyy"
                FormatNumber(cel) = value
            End Set
        End Property
        Public WriteOnly Property FormatDate(ByVal row As Integer, ByVal col As Integer) As String
            Set(ByVal value As String)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                FormatDate(rng1) = value
            End Set
        End Property
        ''' <summary>
        ''' Copies each attribute of the .NET font onto the Excel cell font one by one, so every
        ''' attribute is overwritten, including ones the caller did not mean to change.
        ''' </summary>
        Public WriteOnly Property Font(ByVal cel As Microsoft.Office.Interop.Excel.Range, Optional ByVal bWrapTxt As Boolean = False) As System.Drawing.Font
            Set(ByVal value As System.Drawing.Font)
                With cel.Font
                    .Name() = value.Name
                    .FontStyle() = value.Style
                    .Size() = value.Size
                    .Bold() = value.Bold
                    .Italic() = value.Italic
                    .Underline() = value.Underline
                    .Strikethrough() = value.Strikeout
                End With
                ' Top alignment goes together with wrapping so that a wrapped, taller cell starts
                ' its text at the top.
                If bWrapTxt = True Then
                    cel.WrapText() = True
                    cel.VerticalAlignment = XlVAlign.xlVAlignTop
                End If
            End Set
        End Property
        Public WriteOnly Property Font(ByVal row As Integer, ByVal col As Integer, Optional ByVal bWrapTxt As Boolean = False) As System.Drawing.Font
            Set(ByVal value As System.Drawing.Font)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                Font(rng1, bWrapTxt) = value
            End Set
        End Property
        Public WriteOnly Property FontSize(ByVal cel As Microsoft.Office.Interop.Excel.Range) As Integer
            Set(ByVal value As Integer)
                cel.Font.Size() = value
            End Set
        End Property
        Public WriteOnly Property FontSize(ByVal row As Integer, ByVal col As Integer) As Integer
            Set(ByVal value As Integer)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                FontSize(rng1) = value
            End Set
        End Property
        ''' <summary>
        ''' The given cell is always set. Either flag also spreads the same bold state to the whole
        ''' row or column, and both flags may be used together.
        ''' </summary>
        Public WriteOnly Property Bold(ByVal cel As Microsoft.Office.Interop.Excel.Range, Optional ByVal bEntireRow As Boolean = False, Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(ByVal value As Boolean)
                cel.Font.Bold = value
                If bEntireRow = True Then cel.EntireRow.Font.Bold = value
                If bEntireCol = True Then cel.EntireColumn.Font.Bold = value
            End Set
        End Property
        Public WriteOnly Property Bold(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(ByVal value As Boolean)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                Bold(rng1, bEntireRow, bEntireCol) = value
            End Set
        End Property
        ''' <summary>
        ''' The setter's value is the range to act on, so callers write Merge = someRange. All cells
        ''' in the range become one merged cell.
        ''' </summary>
        Public WriteOnly Property Merge() As Microsoft.Office.Interop.Excel.Range
            Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
                value.Merge()
            End Set
        End Property
        ''' <summary>
        ''' Like Merge, the assigned range is the target; only true is ever written, so this cannot
        ''' turn wrapping off.
        ''' </summary>
        Public WriteOnly Property WrapText() As Microsoft.Office.Interop.Excel.Range
            Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
                value.WrapText = True
            End Set
        End Property
        Public WriteOnly Property ForeColor(ByVal cel As Microsoft.Office.Interop.Excel.Range) As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                ' ColorTranslator.ToOle gives the same R + G*256 + B*65536 integer that Excel
                ' expects for Font.Color.
                cel.Font.Color = System.Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property ForeColor(ByVal row As Integer, ByVal col As Integer) As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                ForeColor(rng1) = value
            End Set
        End Property
        ''' <summary>
        ''' Fills the cell background through Interior.Color, using the same OLE conversion as
        ''' ForeColor.
        ''' </summary>
        Public WriteOnly Property BackColor(ByVal cel As Microsoft.Office.Interop.Excel.Range) As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                cel.Interior.Color = System.Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property BackColor(ByVal row As Integer, ByVal col As Integer) As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                BackColor(rng1) = value
            End Set
        End Property
        Public WriteOnly Property BorderAround(Optional ByVal bWhole As Boolean = True, Optional ByVal borderWeight As Microsoft.Office.Interop.Excel.XlBorderWeight = XlBorderWeight.xlThin) As Microsoft.Office.Interop.Excel.Range
            Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
                ' bWhole draws a single continuous outline around the outer edge of the block.
                ' Otherwise each cell gets its own outline, which makes a full grid.
                If bWhole Then
                    value.BorderAround(XlLineStyle.xlContinuous, borderWeight)
                Else
                    For Each oCel As Microsoft.Office.Interop.Excel.Range In value
                        oCel.BorderAround(XlLineStyle.xlContinuous, borderWeight)
                    Next
                End If
            End Set
        End Property
        ''' <summary>
        ''' Sets one border index on the assigned range, either once for the whole range or cell by
        ''' cell, with black as the default color.
        ''' </summary>
        Public WriteOnly Property Border(ByVal borderType As Microsoft.Office.Interop.Excel.XlBordersIndex, Optional ByVal bWhole As Boolean = True, Optional ByVal thick As Microsoft.Office.Interop.Excel.XlBorderWeight = XlBorderWeight.xlThin, Optional ByVal style As Microsoft.Office.Interop.Excel.XlLineStyle = XlLineStyle.xlContinuous, Optional ByVal color As System.Drawing.Color = Nothing) As Microsoft.Office.Interop.Excel.Range
            Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
                Dim colo As System.Drawing.Color
                colo = color
                ' A color argument left at its default compares equal to Nothing and is replaced
                ' by black, so a border never gets the empty color.
                If colo = Nothing Then colo = Drawing.Color.Black
                If bWhole Then
                    With value.Borders.Item(borderType)
                        .LineStyle() = style
                        ' Weight is only written for non-double styles, so a double line keeps the
                        ' weight Excel gives it.
                        If style <> XlLineStyle.xlDouble Then .Weight() = thick
                        .Color() = RGB(colo.R, colo.G, colo.B)
                    End With
                Else
                    ' The range is looked up again on oSheet from its A1 address, so the cells
                    ' styled are always those on oSheet at that address.
                    For Each oCel As Microsoft.Office.Interop.Excel.Range In oSheet.Range(value.Address(, , XlReferenceStyle.xlA1))
                        With oCel.Borders.Item(borderType)
                            .LineStyle() = style
                            If style <> XlLineStyle.xlDouble Then .Weight() = thick
                            .Color() = RGB(colo.R, colo.G, colo.B)
                        End With
                    Next
                End If
            End Set
        End Property
        ''' <summary>
        ''' Here the assigned value is the border index and the cell comes from row and column. The
        ''' style, weight and color rules are the same as in the Range overload.
        ''' </summary>
        Public WriteOnly Property Border(ByVal row As Integer, ByVal col As Integer, Optional ByVal bWhole As Boolean = True, Optional ByVal thick As Microsoft.Office.Interop.Excel.XlBorderWeight = XlBorderWeight.xlThin, Optional ByVal style As Microsoft.Office.Interop.Excel.XlLineStyle = XlLineStyle.xlContinuous, Optional ByVal color As System.Drawing.Color = Nothing) As Microsoft.Office.Interop.Excel.XlBordersIndex
            Set(ByVal value As Microsoft.Office.Interop.Excel.XlBordersIndex)
                Dim rng As Microsoft.Office.Interop.Excel.Range
                rng = GetRange(row, col)
                Dim colo As System.Drawing.Color
                colo = color
                If colo = Nothing Then colo = Drawing.Color.Black
                If bWhole Then
                    With rng.Borders.Item(value)
                        .LineStyle() = style
                        If style <> XlLineStyle.xlDouble Then .Weight() = thick
                        .Color() = RGB(colo.R, colo.G, colo.B)
                    End With
                Else
                    For Each oCel As Microsoft.Office.Interop.Excel.Range In rng
                        With oCel.Borders.Item(value)
                            .LineStyle() = style
                            If style <> XlLineStyle.xlDouble Then .Weight() = thick
                            .Color() = RGB(colo.R, colo.G, colo.B)
                        End With
                    Next
                End If
            End Set
        End Property
        Public Sub SetBorder(ByVal rng As Microsoft.Office.Interop.Excel.Range, ByVal borderType As Microsoft.Office.Interop.Excel.XlBordersIndex, ByVal style As Microsoft.Office.Interop.Excel.XlLineStyle, Optional ByVal thick As Microsoft.Office.Interop.Excel.XlBorderWeight = XlBorderWeight.xlThin)
            ' A missing range is ignored quietly. No color is written here, so the border keeps
            ' its existing color.
            If (rng) Is Nothing Then Return
            With oSheet.Range(rng.Address(, , XlReferenceStyle.xlA1)).Borders.Item(borderType)
                .LineStyle() = style
                If style <> XlLineStyle.xlDouble Then .Weight() = thick
            End With
        End Sub
        ''' <summary>
        ''' Draws a named border pattern on the assigned range. None does nothing, Grid outlines
        ''' every cell, and each other pattern is split into its top, bottom, left and right sides.
        ''' </summary>
        Public WriteOnly Property CellBorders(ByVal CellBorder As eCellBorder, Optional ByVal style As Microsoft.Office.Interop.Excel.XlLineStyle = XlLineStyle.xlContinuous, Optional ByVal thick As Microsoft.Office.Interop.Excel.XlBorderWeight = XlBorderWeight.xlThin, Optional ByVal color As System.Drawing.Color = Nothing) As Microsoft.Office.Interop.Excel.Range
            Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
                If CellBorder = eCellBorder.None Then Exit Property
                Dim colo As System.Drawing.Color
                colo = color
                If colo = Nothing Then colo = Drawing.Color.Black
                ' Grid outlines each cell through BorderAround with the chosen style and weight,
                ' so the four edge helpers below are not used for it.
                If CellBorder = eCellBorder.Grid Then
                    For Each oCel As Microsoft.Office.Interop.Excel.Range In value
                        oCel.BorderAround(style, thick)
                    Next
                Else
                    ' Each helper checks whether its side belongs to the pattern and draws only
                    ' that outer edge of the whole range. For example, LeftTop draws the top and
                    ' left edges, while the bottom and right helpers do nothing.
                    DrawCellBorderTop(CellBorder, value, style, thick, colo)
                    DrawCellBorderBottom(CellBorder, value, style, thick, colo)
                    DrawCellBorderLeft(CellBorder, value, style, thick, colo)
                    DrawCellBorderRight(CellBorder, value, style, thick, colo)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Grid in these case lists is never reached from CellBorders, because that property
        ''' handles Grid before calling the helpers.
        ''' </summary>
        Private Sub DrawCellBorderTop(ByVal CellBorder As eCellBorder, ByVal cel As Microsoft.Office.Interop.Excel.Range, ByVal lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, ByVal lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight, ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Top, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.TopBottomRight, eCellBorder.LeftTop, eCellBorder.RightTop, eCellBorder.LeftTopRight
                    cel.Borders.Item(XlBordersIndex.xlEdgeTop).LineStyle() = lineStyl
                    If lineStyl <> XlLineStyle.xlDouble Then cel.Borders.Item(XlBordersIndex.xlEdgeTop).Weight() = lineWt
                    cel.Borders.Item(XlBordersIndex.xlEdgeTop).Color() = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        Private Sub DrawCellBorderBottom(ByVal CellBorder As eCellBorder, ByVal cel As Microsoft.Office.Interop.Excel.Range, ByVal lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, ByVal lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight, ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Bottom, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.TopBottomRight, eCellBorder.LeftBottom, eCellBorder.RightBottom, eCellBorder.LeftBottomRight
                    cel.Borders.Item(XlBordersIndex.xlEdgeBottom).LineStyle() = lineStyl
                    If lineStyl <> XlLineStyle.xlDouble Then cel.Borders.Item(XlBordersIndex.xlEdgeBottom).Weight() = lineWt
                    cel.Borders.Item(XlBordersIndex.xlEdgeBottom).Color() = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        Private Sub DrawCellBorderLeft(ByVal CellBorder As eCellBorder, ByVal cel As Microsoft.Office.Interop.Excel.Range, ByVal lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, ByVal lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight, ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                ' FirstLeftRightAll appears only in the left and right lists, so it draws both
                ' side edges and neither the top nor the bottom.
                Case eCellBorder.Left, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.FirstLeftRightAll, eCellBorder.LeftTop, eCellBorder.LeftBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders.Item(XlBordersIndex.xlEdgeLeft).LineStyle() = lineStyl
                    If lineStyl <> XlLineStyle.xlDouble Then cel.Borders.Item(XlBordersIndex.xlEdgeLeft).Weight() = lineWt
                    cel.Borders.Item(XlBordersIndex.xlEdgeLeft).Color() = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        Private Sub DrawCellBorderRight(ByVal CellBorder As eCellBorder, ByVal cel As Microsoft.Office.Interop.Excel.Range, ByVal lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, ByVal lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight, ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Right, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomRight, eCellBorder.FirstLeftRightAll, eCellBorder.RightTop, eCellBorder.RightBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders.Item(XlBordersIndex.xlEdgeRight).LineStyle() = lineStyl
                    If lineStyl <> XlLineStyle.xlDouble Then cel.Borders.Item(XlBordersIndex.xlEdgeRight).Weight() = lineWt
                    cel.Borders.Item(XlBordersIndex.xlEdgeRight).Color() = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        Public WriteOnly Property AlignHorizontal(ByVal cel As Microsoft.Office.Interop.Excel.Range) As eHoriAlign
            Set(ByVal value As eHoriAlign)
                ' Any value other than Center, Right or Left leaves the horizontal alignment
                ' unchanged.
                Select Case value
                    Case eHoriAlign.Center
                        cel.HorizontalAlignment = XlHAlign.xlHAlignCenter
                    Case eHoriAlign.Right
                        cel.HorizontalAlignment = XlHAlign.xlHAlignRight
                    Case eHoriAlign.Left
                        cel.HorizontalAlignment = XlHAlign.xlHAlignLeft
                End Select
            End Set
        End Property
        Public WriteOnly Property AlignHorizontal(ByVal row As Integer, ByVal col As Integer) As eHoriAlign
            Set(ByVal value As eHoriAlign)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                AlignHorizontal(rng1) = value
            End Set
        End Property
        ''' <summary>
        ''' The Excel alignment value is passed straight through, unlike AlignHorizontal, which maps
        ''' its own enumeration.
        ''' </summary>
        Public WriteOnly Property AlignVertical(ByVal cel As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.XlVAlign
            Set(ByVal value As Microsoft.Office.Interop.Excel.XlVAlign)
                cel.VerticalAlignment() = value
            End Set
        End Property
        Public WriteOnly Property AlignVertical(ByVal row As Integer, ByVal col As Integer) As Microsoft.Office.Interop.Excel.XlVAlign
            Set(ByVal value As Microsoft.Office.Interop.Excel.XlVAlign)
                Dim rng1 As Microsoft.Office.Interop.Excel.Range
                rng1 = GetRange(row, col)
                With rng1
                End With
                AlignVertical(rng1) = value
            End Set
        End Property
        ''' <summary>
        ''' A SortedDictionary, so looping over it visits tables in ascending index order.
        ''' </summary>
        Public ReadOnly Property Tables() As SortedDictionary(Of Integer, tTables)
            Get
                Return _dTables
            End Get
        End Property
        ''' <summary>
        ''' The first table added under an index is kept, and a later call with the same index is
        ''' ignored without error. Each entry is built with this instance as its owner.
        ''' </summary>
        Friend Sub TablesAdd(ByVal index As Integer, ByVal header As Range, ByVal dataOnly As Range)
            If _dTables.ContainsKey(index) = False Then
                Dim oTable As New tTables(Me, header, dataOnly)
                _dTables.Add(index, oTable)
            End If
        End Sub
        Public Function IsTable(ByVal index As Integer) As Boolean
            Return Tables.ContainsKey(index)
        End Function
        Public ReadOnly Property Charts() As SortedDictionary(Of Integer, tChart)
            Get
                Return _dCharts
            End Get
        End Property
        ''' <summary>
        ''' Follows the same rule as TablesAdd: the first chart added under an index is kept and
        ''' duplicates are ignored.
        ''' </summary>
        Friend Sub ChartsAdd(ByVal index As Integer, ByVal chart As Chart, ByVal chrtRange As Range)
            If _dCharts.ContainsKey(index) = False Then
                Dim oChart As New tChart(Me, chart, chrtRange)
                _dCharts.Add(index, oChart)
            End If
        End Sub
        Public Function IsChart(ByVal index As Integer) As Boolean
            Return Charts.ContainsKey(index)
        End Function
        Public ReadOnly Property Table() As FillData
            Get
                Return Table_v
            End Get
        End Property
        ''' <summary>
        ''' Adds a chart object at left 1 and top 1 with width and height of 1 on oSheet. It then
        ''' points it at the fixed block A1:D5 and sets its position and series types.
        ''' </summary>
        Public Sub CreateChart()
            With oSheet
                Dim objCharts As ChartObjects
                objCharts = .ChartObjects

                Dim objChartObject As ChartObject
                Dim oChart As Chart
                objChartObject = objCharts.Add(1, 1, 1, 1)

                oChart = objChartObject.Chart

                With oChart
                    .DataRange = oSheet.Range("A1:D5")
                    .SeriesDataFromRange = False
                    .LeftColumn = 6
                    .TopRow = 1
                    .RightColumn = 12
                    .BottomRow = 13
                    ' Series 0 and 1 are drawn as clustered columns and series 2 as a line with
                    ' markers, so the data block needs at least three series.
                    With .Series(0)
                        .SerieType = XlChartType.xlColumnClustered
                    End With
                    With .Series(1)
                        .SerieType = XlChartType.xlColumnClustered
                    End With
                    With .Series(2)
                        .SerieType = XlChartType.xlLineMarkers
                    End With

                    'Use the secondary Axis
                    .SecondaryCategoryAxis.IsMaxCross = True
                    ' The line series is moved to the secondary axis so its scale is independent
                    ' of the column series.
                    .Series(2).UsePrimaryAxis = False
                End With
            End With
        End Sub
        ''' <summary>
        ''' Charts the current selection as clustered columns with a fixed title. The cast below
        ''' needs the selection to be a cell range.
        ''' </summary>
        Private Sub insertChartRibbonButton_OnClick()
            Dim oSht As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            Dim rng As Microsoft.Office.Interop.Excel.Range = Nothing
            Dim shps As Microsoft.Office.Interop.Excel.Shapes = Nothing
            Dim chrt As Microsoft.Office.Interop.Excel.Chart = Nothing
            Dim chrtPt As Microsoft.Office.Interop.Excel.ChartTitle = Nothing
            Try
                oSht = oSheet
                rng = CType(oExcel.Selection, Microsoft.Office.Interop.Excel.Range)
                shps = oSht.Shapes
                ' Selecting the new shape makes it the active chart, which is how the next line
                ' gets hold of it.
                shps.AddChart2(201, Microsoft.Office.Interop.Excel.XlChartType.xlColumnClustered).Select()
                chrt = oExcel.ActiveChart
                chrt.SetSourceData(rng)
                chrtPt = chrt.ChartTitle
                chrtPt.Text = "Product Sales by Month"
            Finally
                ' Every COM reference obtained here is released in the Finally block, and only if
                ' it was assigned, so a failure partway through still frees what was acquired.
                ' oSht is not released because it is the same reference as oSheet, which the rest
                ' of the class keeps using.
                If chrtPt IsNot Nothing Then
                    Marshal.ReleaseComObject(chrtPt)
                End If
                If chrt IsNot Nothing Then
                    Marshal.ReleaseComObject(chrt)
                End If
                If shps IsNot Nothing Then
                    Marshal.ReleaseComObject(shps)
                End If
                If rng IsNot Nothing Then
                    Marshal.ReleaseComObject(rng)
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Returns the instance held in More_v as it is; nothing is created here.
        ''' </summary>
        Public ReadOnly Property More() As Constants
            Get
                Return More_v
            End Get
        End Property
    End Class

End Class
End Namespace
