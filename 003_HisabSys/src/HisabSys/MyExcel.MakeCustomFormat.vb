' Applies cell formatting to an Excel worksheet through the interop library: borders, number and
' date formats, font styles, colours, alignment, text orientation, merging, wrapping, column
' hiding and cell comments. Each public setter first turns its target into an Excel.Range with
' GetRange, from two sRange corners, one sRange, or a row and column pair. It then either sets the
' range property directly or passes the range to a private worker that maps this class's own enums
' to Excel constants. Font, FontSize and Bold are handed on to oMyExcelMaking, and Merge builds
' its range through oSheet. The Constants part only keeps the Making object given to its
' constructor.
Imports HisabSys.oLIB
Imports System.Management
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Namespace HisabSys
Partial Public Class MyExcel


    Partial Public Class MakeCustom

        ''' <summary>
        ''' Draws borders on the range from cell1 to cell2, or on cell1 alone when cell2 is empty.
        ''' style and thick are this class's own enums, and GetExcelLineStyle and
        ''' GetExcelBorderWeight convert them to Excel values before use. Grid boxes every cell.
        ''' Every other member is split into four edge checks, and each check draws one outer edge
        ''' of the whole range. So TopBottomLeft on A1:C3 draws the top, bottom and left outline,
        ''' but no inner lines and no right edge.
        ''' </summary>
        Public Sub CellBorder(ByVal CellBorder As eCellBorder, _
                              ByVal cell1 As sRange, _
                              Optional ByVal cell2 As sRange = Nothing, _
                              Optional ByVal style As eXlLineStyle = eXlLineStyle.xlSolid, _
                              Optional ByVal thick As eXlBorderWeight = eXlBorderWeight.xlThin, _
                              Optional ByVal color As System.Drawing.Color = Nothing)
            ' None leaves the range untouched, so the caller can pass a border choice through
            ' without checking it first.
            If CellBorder = eCellBorder.None Then
            Else
                ' An unset Color parameter is the default structure value, so it compares equal to
                ' Nothing. Edge borders then fall back to black.
                Dim color_v As Drawing.Color = color
                If color_v = Nothing Then color_v = Drawing.Color.Black
                ' When cell2 is empty, cell1 is used as both corners, which gives a one-cell
                ' range.
                Dim c As Excel.Range = GetRange(cell1, IIf(cell2.IsEmpty(), cell1, cell2))

                ' If GetRange gives Nothing, nothing is drawn and no error is raised.
                If Not c Is Nothing Then
                    ' Grid walks the range cell by cell. Boxing each cell also draws the inner
                    ' lines, which the four edge helpers below never do.
                    If CellBorder = eCellBorder.Grid Then
                        For Each iExcelCell As Excel.Range In c
                            ' BorderAround2 draws with Excel's automatic colour index. The colour
                            ' set after it is therefore the only thing that changes the colour.
                            iExcelCell.BorderAround2(GetExcelLineStyle(style), GetExcelBorderWeight(thick), Excel.XlColorIndex.xlColorIndexAutomatic, Reflection.Missing.Value, Reflection.Missing.Value)
                            ' This tests the caller's color, not color_v. A grid with no colour
                            ' given keeps Excel's automatic colour instead of the black used for
                            ' edge borders.
                            If color = Nothing Then
                            Else
                                ' RGB packs red into the low byte and blue into the high byte (red
                                ' 255,0,0 gives 255). That is the byte order Excel's Color
                                ' property reads.
                                iExcelCell.Borders.Color = RGB(color_v.R, color_v.G, color_v.B)
                            End If
                        Next
                    Else
                        ' Each edge helper checks the member on its own, so the four calls can run
                        ' in any order. A member that names an edge gets that edge drawn with the
                        ' same style, weight and colour.
                        DrawCellBorderTop(CellBorder, c, GetExcelLineStyle(style), GetExcelBorderWeight(thick), color_v)
                        DrawCellBorderBottom(CellBorder, c, GetExcelLineStyle(style), GetExcelBorderWeight(thick), color_v)
                        DrawCellBorderLeft(CellBorder, c, GetExcelLineStyle(style), GetExcelBorderWeight(thick), color_v)
                        DrawCellBorderRight(CellBorder, c, GetExcelLineStyle(style), GetExcelBorderWeight(thick), color_v)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sets the top outer edge when the member includes a top line: Top, TopBottom, Grid,
        ''' TopBottomLeft, TopBottomRight, LeftTop, RightTop or LeftTopRight. Any other member
        ''' leaves the top edge as it was.
        ''' </summary>
        Private Sub DrawCellBorderTop(ByVal CellBorder As eCellBorder, _
                                 ByVal cel As Excel.Range, _
                                 ByVal lineStyl As Excel.XlLineStyle, _
                                 ByVal lineWt As Excel.XlBorderWeight, _
                                 ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Top, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.TopBottomRight, _
                eCellBorder.LeftTop, eCellBorder.RightTop, eCellBorder.LeftTopRight
                    ' The line style is set first, because the weight and colour act on the border
                    ' the style has just created.
                    cel.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = lineStyl
                    ' The weight is skipped for double lines, so the double style just set is not
                    ' replaced by assigning a weight.
                    If lineStyl <> Excel.XlLineStyle.xlDouble Then cel.Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = lineWt
                    cel.Borders(Excel.XlBordersIndex.xlEdgeTop).Color = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        ''' <summary>
        ''' Same steps as the top edge, for the bottom edge. Bottom, TopBottom, Grid, TopBottomLeft,
        ''' TopBottomRight, LeftBottom, RightBottom and LeftBottomRight draw it.
        ''' </summary>
        Private Sub DrawCellBorderBottom(ByVal CellBorder As eCellBorder, _
                                         ByVal cel As Excel.Range, _
                                         ByVal lineStyl As Excel.XlLineStyle, _
                                         ByVal lineWt As Excel.XlBorderWeight, _
                                         ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Bottom, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.TopBottomRight, _
                eCellBorder.LeftBottom, eCellBorder.RightBottom, eCellBorder.LeftBottomRight
                    cel.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = lineStyl
                    If lineStyl <> Excel.XlLineStyle.xlDouble Then cel.Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = lineWt
                    cel.Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        ''' <summary>
        ''' Left edge counterpart. FirstLeftRightAll is matched here and in the right-edge helper,
        ''' but not in the top or bottom helpers, so it draws only the two side edges.
        ''' </summary>
        Private Sub DrawCellBorderLeft(ByVal CellBorder As eCellBorder, _
                                        ByVal cel As Excel.Range, _
                                        ByVal lineStyl As Excel.XlLineStyle, _
                                        ByVal lineWt As Excel.XlBorderWeight, _
                                        ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Left, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.FirstLeftRightAll, _
                        eCellBorder.LeftTop, eCellBorder.LeftBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = lineStyl
                    If lineStyl <> Excel.XlLineStyle.xlDouble Then cel.Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = lineWt
                    cel.Borders(Excel.XlBordersIndex.xlEdgeLeft).Color = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub
        ''' <summary>
        ''' Right edge counterpart. Right, LeftRight, Grid, TopBottomRight, FirstLeftRightAll,
        ''' RightTop, RightBottom, LeftTopRight and LeftBottomRight draw it.
        ''' </summary>
        Private Sub DrawCellBorderRight(ByVal CellBorder As eCellBorder, _
                                         ByVal cel As Excel.Range, _
                                         ByVal lineStyl As Excel.XlLineStyle, _
                                         ByVal lineWt As Excel.XlBorderWeight, _
                                         ByVal colo As System.Drawing.Color)
            Select Case CellBorder
                Case eCellBorder.Right, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomRight, eCellBorder.FirstLeftRightAll, _
                    eCellBorder.RightTop, eCellBorder.RightBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = lineStyl
                    If lineStyl <> Excel.XlLineStyle.xlDouble Then cel.Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = lineWt
                    cel.Borders(Excel.XlBordersIndex.xlEdgeRight).Color = RGB(colo.R, colo.G, colo.B)
            End Select
        End Sub

        ''' <summary>
        ''' This and the next overloads are Default, so a MakeCustom instance can be indexed
        ''' directly to set decimal places. Every overload resolves its target and hands it to the
        ''' Excel.Range version below.
        ''' </summary>
        Default Public WriteOnly Property DecimalPlace(ByVal cel As sRange, ByVal cel2 As sRange) As Integer
            Set(ByVal value As Integer)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                DecimalPlace(cell) = value
            End Set
        End Property
        Default Public WriteOnly Property DecimalPlace(ByVal cel As sRange) As Integer
            Set(ByVal value As Integer)
                Dim cell As Excel.Range = GetRange(cel)
                DecimalPlace(cell) = value
            End Set
        End Property
        Default Public WriteOnly Property DecimalPlace(ByVal row As Integer, ByVal col As Integer) As Integer
            Set(ByVal value As Integer)
                Dim cell As Excel.Range = GetRange(row, col)
                DecimalPlace(cell) = value
            End Set
        End Property
        ''' <summary>
        ''' Set Decimal Places
        ''' </summary>
        ''' <param name="value">Number of decimal palces</param>
        Default Friend WriteOnly Property DecimalPlace(ByVal cel As Excel.Range) As Integer
            Set(ByVal value As Integer)
                ' Only cells whose current value passes IsNumeric get a format. Text cells in a
                ' mixed range keep their format, so the values must be written before this is set.
                For Each iCel As Excel.Range In cel
                    If IsNumeric(iCel.Value()) Then
                        ' The format starts as "#0", an integer format that always shows at least
                        ' one digit. Zero or a negative count leaves it like that, with no decimal
                        ' point.
                        Dim decs As String = "#0"
                        ' For a positive count, a point and Replicate("0", value) are added after
                        ' "#0" to give the fraction part.
                        If value > 0 Then decs = decs & "." & Replicate("0", value)
                        iCel.NumberFormat = decs
                    End If
                Next
            End Set
        End Property

        ''' <summary>
        ''' Sets a raw Excel number format string on a range given by two corners. Every
        ''' FormatNumber overload ends in the private Excel.Range setter.
        ''' </summary>
        Public WriteOnly Property FormatNumber(ByVal cel As sRange, ByVal cel2 As sRange) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                FormatNumber(cell) = value
            End Set
        End Property
        Public WriteOnly Property FormatNumber(ByVal cel As sRange) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(cel)
                FormatNumber(cell) = value
            End Set
        End Property
        Public WriteOnly Property FormatNumber(ByVal row As Integer, ByVal col As Integer) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(row, col)
                FormatNumber(cell) = value
            End Set
        End Property
        ''' <summary>
        ''' The string goes straight to NumberFormat, so it must be valid Excel format syntax. When
        ''' IsEmpty reports it empty, the cell keeps its current format.
        ''' </summary>
        Private WriteOnly Property FormatNumber(ByVal cel As Excel.Range) As String
            Set(ByVal value As String)
                If Not IsEmpty(value) Then cel.NumberFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Date formatting works like FormatNumber, but an empty format string falls back to a
        ''' fixed day/month/year pattern.
        ''' </summary>
        Public WriteOnly Property FormatDate(ByVal cel As sRange, ByVal cel2 As sRange) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                FormatDate(cell) = value
            End Set
        End Property
        Public WriteOnly Property FormatDate(ByVal cel As sRange) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(cel)
                FormatDate(cell) = value
            End Set
        End Property
        Public WriteOnly Property FormatDate(ByVal row As Integer, ByVal col As Integer) As String
            Set(ByVal value As String)
                Dim cell As Excel.Range = GetRange(row, col)
                FormatDate(cell) = value
            End Set
        End Property
        Private WriteOnly Property FormatDate(ByVal cel As Excel.Range) As String
            Set(value As String)
                ' An empty string is replaced with "dd/mm/yyyy" before FormatNumber runs, so the
                ' emptiness check there does not drop the call.
                If IsEmpty(value) Then value = "dd/mm/yyyy"
                FormatNumber(cel) = value
            End Set
        End Property

        ''' <summary>
        ''' Font settings are applied by oMyExcelMaking.Font. bWrapTxt is passed on to it unchanged
        ''' with the resolved range.
        ''' </summary>
        Public WriteOnly Property Font(ByVal cel As sRange, ByVal cel2 As sRange, Optional ByVal bWrapTxt As Boolean = False) As Drawing.Font
            Set(ByVal value As Drawing.Font)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                oMyExcelMaking.Font(cell, bWrapTxt) = value
            End Set
        End Property
        Public WriteOnly Property Font(ByVal cel As sRange, Optional ByVal bWrapTxt As Boolean = False) As Drawing.Font
            Set(ByVal value As Drawing.Font)
                Dim cell As Excel.Range = GetRange(cel)
                oMyExcelMaking.Font(cell, bWrapTxt) = value
            End Set
        End Property
        Public WriteOnly Property Font(ByVal row As Integer, ByVal col As Integer, Optional ByVal bWrapTxt As Boolean = False) As Drawing.Font
            Set(ByVal value As Drawing.Font)
                Dim cell As Excel.Range = GetRange(row, col)
                oMyExcelMaking.Font(cell, bWrapTxt) = value
            End Set
        End Property
        ''' <summary>
        ''' FontSize has only one-cell and row/column overloads. Other ranges must go through
        ''' oMyExcelMaking directly.
        ''' </summary>
        Public WriteOnly Property FontSize(ByVal cel As sRange) As Integer
            Set(ByVal value As Integer)
                Dim cell As Excel.Range = GetRange(cel)
                oMyExcelMaking.FontSize(cell) = value
            End Set
        End Property
        Public WriteOnly Property FontSize(ByVal row As Integer, ByVal col As Integer) As Integer
            Set(value As Integer)
                Dim cell As Excel.Range = GetRange(row, col)
                oMyExcelMaking.FontSize(cell) = value
            End Set
        End Property
        ''' <summary>
        ''' The two-corner Bold overload has no whole-row or whole-column options. The one-cell
        ''' overloads pass those flags on to oMyExcelMaking.Bold.
        ''' </summary>
        Public WriteOnly Property Bold(ByVal cel As sRange, ByVal cel2 As sRange) As Boolean
            Set(ByVal value As Boolean)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                oMyExcelMaking.Bold(cell) = value
            End Set
        End Property
        Public WriteOnly Property Bold(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
            Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(ByVal value As Boolean)
                Dim cell As Excel.Range = GetRange(cel)
                oMyExcelMaking.Bold(cell, bEntireRow, bEntireCol) = value
            End Set
        End Property
        Public WriteOnly Property Bold(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
           Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(value As Boolean)
                Dim cell As Excel.Range = GetRange(row, col)
                oMyExcelMaking.Bold(cell, bEntireRow, bEntireCol) = value
            End Set
        End Property

        ''' <summary>
        ''' Sets italic on the range between two corners. This overload cannot extend the setting to
        ''' whole rows or columns.
        ''' </summary>
        Public WriteOnly Property Italic(ByVal cel As sRange, ByVal cel2 As sRange) As Boolean
            Set(value As Boolean)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                cell.Font.Italic = value
            End Set
        End Property
        Public WriteOnly Property Italic(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
         Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(value As Boolean)
                Dim cell As Excel.Range = GetRange(cel)
                cell.Font.Italic = value
                ' The whole-row and whole-column flags are applied after the cell itself. Setting
                ' both affects the cell's full row and full column together.
                If bEntireRow Then cell.EntireRow.Font.Italic = value
                If bEntireCol Then cell.EntireColumn.Font.Italic = value
            End Set
        End Property
        Public WriteOnly Property Italic(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
       Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(value As Boolean)
                ' This builds an sRange with MyRange and reuses the sRange overload, instead of
                ' calling GetRange(row, col) like most row/column overloads do.
                Dim cell As sRange = MyRange(row, col)
                Italic(cell, bEntireRow, bEntireCol) = value
            End Set
        End Property

        ''' <summary>
        ''' Strikethrough follows the same overload pattern as Italic: two corners, one cell with
        ''' optional whole-row/column spread, or row and column.
        ''' </summary>
        Public WriteOnly Property Strikethrough(ByVal cel As sRange, ByVal cel2 As sRange) As Boolean
            Set(value As Boolean)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                cell.Font.Strikethrough = value
            End Set
        End Property
        Public WriteOnly Property Strikethrough(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
        Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(value As Boolean)
                Dim cell As Excel.Range = GetRange(cel)
                cell.Font.Strikethrough = value
                If bEntireRow Then cell.EntireRow.Font.Strikethrough = value
                If bEntireCol Then cell.EntireColumn.Font.Strikethrough = value
            End Set
        End Property
        Public WriteOnly Property Strikethrough(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
        Optional ByVal bEntireCol As Boolean = False) As Boolean
            Set(value As Boolean)
                ' Goes through MyRange and the sRange overload, so the whole-row and whole-column
                ' handling lives in one place.
                Dim cell As sRange = MyRange(row, col)
                Strikethrough(cell, bEntireRow, bEntireCol) = value
            End Set
        End Property
        ''' <summary>
        ''' These are this class's own numbers from 0 to 4, not Excel's XlUnderlineStyle values.
        ''' SetUnderline maps them, so never assign them to Font.Underline directly.
        ''' </summary>
        Public Enum eUnderline As Integer
            xlNone = 0
            xlSingle = 1
            xlDouble = 2
            xlSingleAccounting = 3
            xlDoubleAccounting = 4
        End Enum
        ''' <summary>
        ''' All Underline overloads resolve their range and call SetUnderline. Only the one-cell
        ''' forms can spread to whole rows or columns.
        ''' </summary>
        Public WriteOnly Property Underline(ByVal cel As sRange, ByVal cel2 As sRange) As eUnderline
            Set(ByVal value As eUnderline)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                SetUnderline(value, cell)
            End Set
        End Property
        Public WriteOnly Property Underline(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
            Optional ByVal bEntireCol As Boolean = False) As eUnderline
            Set(ByVal value As eUnderline)
                Dim cell As Excel.Range = GetRange(cel)
                SetUnderline(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        Public WriteOnly Property Underline(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
          Optional ByVal bEntireCol As Boolean = False) As eUnderline
            Set(ByVal value As eUnderline)
                Dim cell As Excel.Range = GetRange(row, col)
                SetUnderline(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        ''' <param name="underLineTyp">Tipo of Underline (eUnderline member)</param>
        Private Sub SetUnderline(ByVal underLineTyp As eUnderline, ByVal cel As Excel.Range, Optional ByVal bEntireRow As Boolean = False, _
         Optional ByVal bEntireCol As Boolean = False)
            ' The default of none means any number outside the enum's members turns underlining
            ' off.
            Dim ulTyp As Excel.XlUnderlineStyle = Excel.XlUnderlineStyle.xlUnderlineStyleNone
            Select Case underLineTyp
                Case eUnderline.xlNone
                    ulTyp = Excel.XlUnderlineStyle.xlUnderlineStyleNone
                Case eUnderline.xlSingle
                    ulTyp = Excel.XlUnderlineStyle.xlUnderlineStyleSingle
                Case eUnderline.xlDouble
                    ulTyp = Excel.XlUnderlineStyle.xlUnderlineStyleDouble
                Case eUnderline.xlSingleAccounting
                    ulTyp = Excel.XlUnderlineStyle.xlUnderlineStyleSingleAccounting
                Case eUnderline.xlDoubleAccounting
                    ulTyp = Excel.XlUnderlineStyle.xlUnderlineStyleDoubleAccounting
            End Select
            ' The cell is set first, then the full row and full column when asked. Row and column
            ' formats therefore also cover the cell itself.
            cel.Font.Underline = ulTyp
            If bEntireRow Then cel.EntireRow.Font.Underline = ulTyp
            If bEntireCol Then cel.EntireColumn.Font.Underline = ulTyp
        End Sub

        ''' <summary>
        ''' ToOle turns the .NET colour into the OLE integer that Excel's Color property takes. The
        ''' three ForeColor overloads differ only in how the range is resolved.
        ''' </summary>
        Public WriteOnly Property ForeColor(ByVal cel As sRange, ByVal cel2 As sRange) As Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                cell.Font.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property ForeColor(ByVal cel As sRange) As Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(cel)
                cell.Font.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property ForeColor(ByVal row As Integer, ByVal col As Integer) As Drawing.Color
            Set(value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(row, col)
                cell.Font.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        'Background Color
        Public WriteOnly Property BackColor(ByVal cel As sRange, ByVal cel2 As sRange) As Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                cell.Interior.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property BackColor(ByVal cel As sRange) As Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(cel)
                cell.Interior.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property
        Public WriteOnly Property BackColor(ByVal row As Integer, ByVal col As Integer) As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                Dim cell As Excel.Range = GetRange(row, col)
                cell.Interior.Color = Drawing.ColorTranslator.ToOle(value)
            End Set
        End Property

        ''' <summary>
        ''' This class's own vertical positions. SetVerticalAlignment maps each one to the matching
        ''' Excel constant.
        ''' </summary>
        Public Enum eXlVerticalAlign As Integer
            Top = 0
            Middle = 1
            Bottom = 2
        End Enum
        ''' <summary>
        ''' The two-corner overload sets alignment only inside the range. The other overloads can
        ''' also spread it to whole rows or columns.
        ''' </summary>
        Public WriteOnly Property VerticalAlignment(ByVal cel As sRange, ByVal cel2 As sRange) As eXlVerticalAlign
            Set(ByVal value As eXlVerticalAlign)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                SetVerticalAlignment(value, cell)
            End Set
        End Property
        Public WriteOnly Property VerticalAlignment(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
          Optional ByVal bEntireCol As Boolean = False) As eXlVerticalAlign
            Set(ByVal value As eXlVerticalAlign)
                Dim cell As Excel.Range = GetRange(cel)
                SetVerticalAlignment(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        Public WriteOnly Property VerticalAlignment(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
            Optional ByVal bEntireCol As Boolean = False) As eXlVerticalAlign
            Set(ByVal value As eXlVerticalAlign)
                Dim cell As Excel.Range = GetRange(row, col)
                SetVerticalAlignment(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        ''' <param name="underLineTyp">Type of Vertical Alignment to be applied (eXlVerticalAlign member)</param>
        Private Sub SetVerticalAlignment(ByVal underLineTyp As eXlVerticalAlign, ByVal cel As Excel.Range, Optional ByVal bEntireRow As Boolean = False, _
         Optional ByVal bEntireCol As Boolean = False)
            ' underLineTyp here holds a vertical alignment member. Top becomes xlTop, Middle
            ' becomes xlCenter and Bottom becomes xlBottom.
            Dim ulTyp As Excel.Constants = Excel.Constants.xlLeft
            Select Case underLineTyp
                Case eXlVerticalAlign.Top
                    ulTyp = Excel.Constants.xlTop
                Case eXlVerticalAlign.Middle
                    ulTyp = Excel.Constants.xlCenter
                Case eXlVerticalAlign.Bottom
                    ulTyp = Excel.Constants.xlBottom
            End Select
            ' The cell is set first, then its full row and column when the flags are set.
            cel.VerticalAlignment = ulTyp
            If bEntireRow Then cel.EntireRow.VerticalAlignment = ulTyp
            If bEntireCol Then cel.EntireColumn.VerticalAlignment = ulTyp
        End Sub

        ''' <summary>
        ''' Horizontal alignment uses eHoriAlign. Every overload passes the resolved range to
        ''' SetHorizontalAlignment.
        ''' </summary>
        Public WriteOnly Property HorizontalAlignment(ByVal cel As sRange, ByVal cel2 As sRange) As eHoriAlign
            Set(ByVal value As eHoriAlign)
                Dim cell As Excel.Range = GetRange(cel, cel2)
                SetHorizontalAlignment(value, cell)
            End Set
        End Property
        Public WriteOnly Property HorizontalAlignment(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
            Optional ByVal bEntireCol As Boolean = False) As eHoriAlign
            Set(ByVal value As eHoriAlign)
                Dim cell As Excel.Range = GetRange(cel)
                SetHorizontalAlignment(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        Public WriteOnly Property HorizontalAlignment(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
           Optional ByVal bEntireCol As Boolean = False) As eHoriAlign
            Set(ByVal value As eHoriAlign)
                Dim cell As Excel.Range = GetRange(row, col)
                SetHorizontalAlignment(value, cell, bEntireRow, bEntireCol)
            End Set
        End Property
        Private Sub SetHorizontalAlignment(ByVal underLineTyp As eHoriAlign, ByVal cel As Excel.Range, Optional ByVal bEntireRow As Boolean = False, _
          Optional ByVal bEntireCol As Boolean = False)
            ' The mapping starts at xlLeft, so Left and any eHoriAlign member not listed below
            ' both give left alignment. Center and Right map to xlCenter and xlRight.
            Dim ulTyp As Excel.Constants = Excel.Constants.xlLeft
            Select Case underLineTyp
                Case eHoriAlign.Left
                    ulTyp = Excel.Constants.xlLeft
                Case eHoriAlign.Center
                    ulTyp = Excel.Constants.xlCenter
                Case eHoriAlign.Right
                    ulTyp = Excel.Constants.xlRight
            End Select
            cel.HorizontalAlignment = ulTyp
            If bEntireRow Then cel.EntireRow.HorizontalAlignment = ulTyp
            If bEntireCol Then cel.EntireColumn.HorizontalAlignment = ulTyp
        End Sub

        ''' <summary>
        ''' Excel text orientation is an angle in degrees from -90 to 90. A value that Between
        ''' rejects is ignored without any error, and the range is not even resolved.
        ''' </summary>
        Public WriteOnly Property Orientation(ByVal cel As sRange, ByVal cel2 As sRange) As Integer
            Set(value As Integer)
                If Between(value, -90, 90) Then
                    Dim cell As Excel.Range = GetRange(cel, cel2)
                    cell.Orientation = value
                End If
            End Set
        End Property
        Public WriteOnly Property Orientation(ByVal cel As sRange, Optional ByVal bEntireRow As Boolean = False, _
            Optional ByVal bEntireCol As Boolean = False) As Integer
            Set(value As Integer)
                ' The angle is checked before any range is used, so an out-of-range value never
                ' changes the cell, its row or its column.
                If Between(value, -90, 90) Then
                    Dim cell As Excel.Range = GetRange(cel)
                    cell.Orientation = value
                    If bEntireRow Then cell.EntireRow.Orientation = value
                    If bEntireCol Then cell.EntireColumn.Orientation = value
                End If
            End Set
        End Property
        Public WriteOnly Property Orientation(ByVal row As Integer, ByVal col As Integer, Optional ByVal bEntireRow As Boolean = False, _
           Optional ByVal bEntireCol As Boolean = False) As Integer
            Set(value As Integer)
                If Between(value, -90, 90) Then
                    Dim cell As Excel.Range = GetRange(row, col)
                    cell.Orientation = value
                    If bEntireRow Then cell.EntireRow.Orientation = value
                    If bEntireCol Then cell.EntireColumn.Orientation = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Merges the block between two corners. If either corner is empty nothing happens. And,
        ''' not AndAlso, is used here, so both IsEmpty checks always run.
        ''' </summary>
        Public Sub Merge(ByVal c1 As sRange, ByVal c2 As sRange)
            If Not c1.IsEmpty() And Not c2.IsEmpty Then
                With Me.oSheet
                    ' Each corner is resolved to its own Range, and oSheet.Range(first, last) then
                    ' spans them into one block to merge.
                    .Range(GetRange(c1), GetRange(c2)).Merge()
                End With
            End If
        End Sub
        ''' <summary>
        ''' The row and column form turns both corners into sRange values with MyRange and reuses
        ''' the sRange Merge, empty check included.
        ''' </summary>
        Public Sub Merge(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            Dim c1 As sRange = MyRange(row1, col1)
            Dim c2 As sRange = MyRange(row2, col2)
            Merge(c1, c2)
        End Sub

        ''' <summary>
        ''' The assigned value is the target cell, not a flag. Setting this property always turns
        ''' wrapping on and can never turn it off.
        ''' </summary>
        Public WriteOnly Property WrapText As sRange
            Set(ByVal value As sRange)
                Dim rg As Excel.Range = GetRange(value)
                rg.WrapText = True
            End Set
        End Property

        ''' <summary>
        ''' Wraps text across a block. If either corner is empty nothing happens, like Merge.
        ''' </summary>
        Public Sub WrapTextRang(ByVal c1 As sRange, ByVal c2 As sRange)
            If Not c1.IsEmpty() And Not c2.IsEmpty Then
                Dim rg As Excel.Range = GetRange(c1, c2)
                rg.WrapText = True
            End If
        End Sub
        Public Sub WrapTextRang(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            ' Each corner is resolved on its own, then the two Range objects are combined into one
            ' block that spans both.
            Dim rg As Excel.Range = GetRange(GetRange(row1, col1), GetRange(row2, col2))
            rg.WrapText = True
        End Sub
        ''' <summary>
        ''' Any cell in the column gives its EntireColumn, so row 1 is used. True hides the column
        ''' and False shows it again.
        ''' </summary>
        Public WriteOnly Property HideColumn(ByVal col As Integer) As Boolean
            Set(ByVal value As Boolean)
                Dim rg As Excel.Range = GetRange(1, col)
                rg.EntireColumn.Hidden = value
            End Set
        End Property

        ''' <summary>
        ''' Adds a cell note with the given text. Excel's AddComment fails when the cell already has
        ''' a comment, so existing comments must be removed first.
        ''' </summary>
        Public WriteOnly Property CommentAdd(ByVal cel As sRange) As String
            Set(ByVal value As String)
                Dim R As Excel.Range = GetRange(cel)
                R.AddComment(value)
            End Set
        End Property
        ''' <summary>
        ''' Here cel is a column number, not an sRange. Together with row it gives the single cell
        ''' that gets the comment.
        ''' </summary>
        Public WriteOnly Property CommentAdd(ByVal row As Integer, ByVal cel As Integer) As String
            Set(ByVal value As String)
                Dim R As Excel.Range = GetRange(row, cel)
                R.AddComment(value)
            End Set
        End Property

        ''' <summary>
        ''' This class's own border weight numbers from 0 to 3. CellBorder converts them with
        ''' GetExcelBorderWeight before Excel sees them.
        ''' </summary>
        Public Enum eXlBorderWeight As Integer
            xlThin = 0
            xlMedium = 1
            xlThick = 2
            xlHairline = 3
        End Enum
        ''' <summary>
        ''' A direction list numbered 0 to 3 in this class's own order. It does not use Excel's
        ''' XlDirection values.
        ''' </summary>
        Public Enum eXlDirection As Integer
            xlDown = 0
            xlToLeft = 1
            xlToRight = 2
            xlUp = 3
        End Enum
        ''' <summary>
        ''' This class's own line style numbers from 0 to 5. GetExcelLineStyle converts them, and
        ''' xlSolid is the default style in CellBorder.
        ''' </summary>
        Public Enum eXlLineStyle As Integer
            xlDash = 0
            xlDashDot = 1
            xlDashDotDot = 2
            xlDot = 3
            xlSolid = 4
            xlDouble = 5
        End Enum
    End Class

    Partial Public Class Constants
        ''' <summary>
        ''' The Making object this Constants instance belongs to. It is set once in the constructor.
        ''' </summary>
        Private owner As Making
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly can create a Constants object
        ''' and link it to its owner.
        ''' </summary>
        Friend Sub New(ByVal owner_v As Making)
            owner = owner_v
        End Sub

    End Class

End Class
End Namespace
