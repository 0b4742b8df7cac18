' Turns the formatting described by a tDocuTbl into properties on an Excel interop cell or range:
' number format, font, alignment, borders, fill and pictures. It also defines a vertical-line
' settings class that decides, from a page filter string, whether the line applies to a given
' page. The WTExcel methods are shared and independent, so a caller applies whichever ones it
' needs to the same tDocuTbl and range. Each method leaves a property alone when its tDocuTbl
' setting is at its default. ColorDimmer is the only shared state, and FillColor applies it to
' every filled cell until it is changed.
Imports HisabSys.ZENVAREX

Namespace HisabSys.Reports
Friend Class WTExcel

    ''' <summary>
    ''' Total width, in Excel column-width units, that is split evenly across the columns when text
    ''' wrapping is requested in Font.
    ''' </summary>
    Const PG_WDTH As Integer = 84

    Public Shared Sub NumberFormat(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range)

        ' Both tests are evaluated because And does not short-circuit. Text that is not numeric,
        ' or that is flagged SkipAsNumber, keeps the cell's existing format.
        If IsNumeric(dc.Text) And Not dc.SkipAsNumber Then


            ' "#0" always shows at least one integer digit. A DecPlace of zero or less leaves an
            ' integer-only format, and only a positive DecPlace appends the decimal part.
            Dim frmt As String = "#0"

            If dc.DecPlace > 0 Then
                frmt &= "." & oLIB.Strings.Replicate("0", dc.DecPlace)
            End If

            cel.NumberFormat = frmt
        End If
    End Sub
    Public Shared Sub Font(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range, _
                           nMaxCols As Integer, Optional bWrapTxt As Boolean = False)


        ' Name, style and size are copied only for sizes of 11 and up, so smaller fonts keep the
        ' sheet's existing face and size. Bold, italic, underline and strikeout below are applied
        ' regardless of size.
        If dc.Font.Size >= 11 Then

            With cel.Font
                .Name = dc.Font.Name
                .FontStyle = dc.Font.Style
                .Size = dc.Font.Size
            End With

        End If

        If bWrapTxt Then
            cel.WrapText = True

            ' The fixed width of 84 is shared evenly, for example 84 / 5 = 16.8, which CInt rounds
            ' to 17. nMaxCols must be nonzero here, because dividing by zero gives a value CInt
            ' cannot convert.
            cel.ColumnWidth = CInt(PG_WDTH / nMaxCols)
            cel.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignTop
        End If
        With cel.Font
            .Bold = dc.Bold
            .Italic = dc.Italic
            .Underline = dc.Underline
            .Strikethrough = dc.Strikeout
        End With
        ' Black is treated as "no colour set", so the cell keeps whatever font colour it already
        ' has. RGB packs red into the low byte, which is the order Excel's Color property expects.
        If dc.Color <> Drawing.Color.Black Then
            cel.Font.Color = RGB(dc.Color.R, dc.Color.G, dc.Color.B)
        End If

    End Sub
    Public Shared Sub TextAlign(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range)

        ' Any alignment value other than these three leaves the cell's horizontal alignment
        ' unchanged.
        Select Case dc.Align
            Case eHoriAlign.Center
                cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case eHoriAlign.Right
                cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
            Case eHoriAlign.Left
                cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
        End Select

    End Sub
    Public Shared Sub CellBorder(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range)

        ' The enum is used as a Boolean here, so any nonzero border kind enters the branch. The
        ' four edge helpers then decide which edges that kind actually includes.
        If dc.CellBorder Then

            Dim lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle

            Select Case dc.CellBorderLineStyl

                Case Drawing.Drawing2D.DashStyle.Dash
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlDash

                Case Drawing.Drawing2D.DashStyle.DashDot
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlDashDot

                Case Drawing.Drawing2D.DashStyle.DashDotDot
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlDashDotDot

                Case Drawing.Drawing2D.DashStyle.Dot
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlDot

                Case Drawing.Drawing2D.DashStyle.Solid
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous

                ' Custom is drawn as a double line, and further down it is also forced to thick
                ' weight, whatever CellBorderThik says.
                Case Drawing.Drawing2D.DashStyle.Custom
                    lineStyl = Microsoft.Office.Interop.Excel.XlLineStyle.xlDouble

            End Select

            Dim lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight

            ' Thickness 1, 2 and 3 map to thin, medium and thick. Any other value, including 0,
            ' becomes hairline.
            If dc.CellBorderThik = 1 Then
                lineWt = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
            ElseIf dc.CellBorderThik = 2 Then
                lineWt = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
            ElseIf dc.CellBorderThik = 3 Then
                lineWt = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick
            Else
                lineWt = Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
            End If

            If dc.CellBorderLineStyl = Drawing.Drawing2D.DashStyle.Custom Then lineWt = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick

            DrawCellBorderTop(dc, cel, lineStyl, lineWt)
            DrawCellBorderBottom(dc, cel, lineStyl, lineWt)
            DrawCellBorderLeft(dc, cel, lineStyl, lineWt)
            DrawCellBorderRight(dc, cel, lineStyl, lineWt)

        End If

    End Sub
    Private Shared Sub DrawCellBorderTop(dc As tDocuTbl, _
                                  cel As Microsoft.Office.Interop.Excel.Range, _
                                  lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, _
                                  lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight)

        ' Top is drawn for every border kind that contains a top edge. Grid is listed in all four
        ' helpers, so it draws every edge, while FirstLeftRightAll appears only in the left and
        ' right helpers.
        If dc.CellBorder = eCellBorder.Top _
        OrElse dc.CellBorder = eCellBorder.TopBottom _
        OrElse dc.CellBorder = eCellBorder.Grid _
        OrElse dc.CellBorder = eCellBorder.TopBottomLeft _
        OrElse dc.CellBorder = eCellBorder.TopBottomRight _
        OrElse dc.CellBorder = eCellBorder.LeftTop _
        OrElse dc.CellBorder = eCellBorder.RightTop _
        OrElse dc.CellBorder = eCellBorder.LeftTopRight Then

            With cel.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = lineStyl
                .Weight = lineWt
                .Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End With

        End If
    End Sub
    Private Shared Sub DrawCellBorderBottom(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range, _
                                  lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, _
                                  lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight)

        If dc.CellBorder = eCellBorder.Bottom _
        OrElse dc.CellBorder = eCellBorder.TopBottom _
        OrElse dc.CellBorder = eCellBorder.Grid _
        OrElse dc.CellBorder = eCellBorder.TopBottomLeft _
        OrElse dc.CellBorder = eCellBorder.TopBottomRight _
        OrElse dc.CellBorder = eCellBorder.LeftBottom _
        OrElse dc.CellBorder = eCellBorder.RightBottom _
        OrElse dc.CellBorder = eCellBorder.LeftBottomRight Then

            With cel.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = lineStyl
                .Weight = lineWt
                .Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End With

        End If

    End Sub
    Private Shared Sub DrawCellBorderLeft(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range, _
                                      lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, _
                                      lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight)

        If dc.CellBorder = eCellBorder.Left _
        OrElse dc.CellBorder = eCellBorder.LeftRight _
        OrElse dc.CellBorder = eCellBorder.Grid _
        OrElse dc.CellBorder = eCellBorder.TopBottomLeft _
        OrElse dc.CellBorder = eCellBorder.FirstLeftRightAll _
        OrElse dc.CellBorder = eCellBorder.LeftTop _
        OrElse dc.CellBorder = eCellBorder.LeftBottom _
        OrElse dc.CellBorder = eCellBorder.LeftTopRight _
        OrElse dc.CellBorder = eCellBorder.LeftBottomRight Then

            With cel.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = lineStyl
                .Weight = lineWt
                .Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End With

        End If

    End Sub
    Private Shared Sub DrawCellBorderRight(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range, _
                                  lineStyl As Microsoft.Office.Interop.Excel.XlLineStyle, _
                                  lineWt As Microsoft.Office.Interop.Excel.XlBorderWeight)

        If dc.CellBorder = eCellBorder.Right _
         OrElse dc.CellBorder = eCellBorder.LeftRight _
         OrElse dc.CellBorder = eCellBorder.Grid _
         OrElse dc.CellBorder = eCellBorder.TopBottomRight _
         OrElse dc.CellBorder = eCellBorder.FirstLeftRightAll _
         OrElse dc.CellBorder = eCellBorder.RightTop _
         OrElse dc.CellBorder = eCellBorder.RightBottom _
         OrElse dc.CellBorder = eCellBorder.LeftTopRight _
         OrElse dc.CellBorder = eCellBorder.LeftBottomRight Then
            With cel.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = lineStyl
                .Weight = lineWt
                .Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End With


        End If
    End Sub
    ''' <summary>
    ''' Tint shared by every FillColor call. It stays in effect until ColorDimmer is set again.
    ''' </summary>
    Private Shared ColumnDimmer_v As Single = 0.0F
    Public Shared Property ColorDimmer() As Single
        Get
            Return ColumnDimmer_v
        End Get
        Set(ByVal value As Single)
            ' Excel's TintAndShade accepts -1 to 1, so any value outside that range is replaced
            ' with 0 (no tint) rather than rejected. For example, 1.5 is stored as 0.
            If value > 1.0F OrElse value < -1.0F Then value = 0.0F
            ColumnDimmer_v = value
        End Set
    End Property
    Public Shared Sub FillColor(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range)
        ' Color.Empty means no background was set, and the cell interior is then left untouched.
        If dc.BackColor <> Drawing.Color.Empty Then

            cel.Interior.Color = RGB(dc.BackColor.R, dc.BackColor.G, dc.BackColor.B)
            cel.Interior.TintAndShade = ColorDimmer

        End If
    End Sub
    Public Shared Sub Image(dc As tDocuTbl, cel As Microsoft.Office.Interop.Excel.Range, _
                            oSheet As Microsoft.Office.Interop.Excel.Worksheet, _
                            nMaxCols As Integer)

        ' A file path takes priority over an in-memory Image. If ImageFile is set but
        ' Images.GetPicPATH returns an empty result, nothing is drawn, even when dc.Image is
        ' present.
        If Not IsEmpty(dc.ImageFile) Then
            Dim p As tDocuTbl = dc.Parent
            ' When the parent table has a single column, the target widens from this cell to
            ' column nMaxCols on the same row, so the picture is scaled to the full row width.
            If p Is dc = False AndAlso p IsNot Nothing Then
                If Not p.Cols Is Nothing Then
                    If p.Cols.Count = 1 Then
                        Dim c As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(cel.Row, nMaxCols)
                        cel = oSheet.Range(cel, c)
                    End If
                End If
            End If
            Dim s As String = dc.ImageFile
            s = Images.GetPicPATH(s)
            If Not IsEmpty(s) Then
                ' With text in the same cell, top alignment keeps the text at the picture's upper
                ' edge.
                If Not IsEmpty(dc.Text) Then
                    cel.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignTop
                End If
                ' The height comes from Images.Util.GetScaledHeight for the range width and is
                ' truncated into an Integer row height.
                Dim dX As Double = Images.Util.GetScaledHeight(s, cel.Width, 100)
                Dim vH As Integer = dX
                ' Heights above 400 are set to 405; for example, 612 becomes 405, while 380 is
                ' kept.
                If vH > 400 Then vH = 405
                With oSheet.Shapes.AddPicture(s, Microsoft.Office.Core.MsoTriState.msoFalse, _
                                              Microsoft.Office.Core.MsoTriState.msoTrue, _
                                              cel.Top, cel.Left, cel.Width, cel.Height)

                    ' The shape is added with the range's size, then locked to its aspect ratio
                    ' and re-anchored to the range's Left and Top. xlMoveAndSize makes it follow
                    ' later row and column resizing.
                    .LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                    .Left = cel.Left
                    .Top = cel.Top
                    .Placement = Microsoft.Office.Interop.Excel.XlPlacement.xlMoveAndSize
                End With
                cel.Rows.RowHeight = vH
            End If

        Else

            If dc.Image IsNot Nothing Then
                Dim b As Bitmap = Images.ResizeImage(dc.Image, dc.ImageSize, True)

                ' The bitmap reaches the sheet through the system clipboard, so this replaces the
                ' user's clipboard contents. The True argument keeps the data available after the
                ' process exits.
                Clipboard.Clear()
                Clipboard.SetDataObject(b, True)
                oSheet.Paste(cel)
                If Not IsEmpty(dc.Text) Then
                    cel.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignTop
                End If

                ' The height is read before the bitmap is disposed. The same 400/405 cap as the
                ' file path then sets the row height.
                Dim vH As Integer = b.Height
                b.Dispose()
                If vH > 400 Then vH = 405
                cel.Rows.RowHeight = vH
            End If

        End If
    End Sub


End Class
''' <summary>
''' Settings for a vertical line drawn on report pages. Position, size, colour, dash and thickness
''' take their defaults in setDefault, and pg restricts which pages the line appears on.
''' </summary>
Friend Class tVerticalLine

    Public x As System.Int32
    Public y As System.Int32

    Public height As Integer
    Public color As System.Drawing.Color
    Public DashType As System.Drawing.Drawing2D.DashStyle
    Public thick As Integer
    Public customGap As Integer
    ''' <summary>
    ''' Page filter text: a single number, a comma list, or a dash range, each optionally containing
    ''' NOT to invert the match. Empty means every page.
    ''' </summary>
    Public pg As String = ""
    Public pgNotEqual As Boolean = False
    Public visible As Boolean
    Public SkipSummary As Boolean = True

    Public SkipAutoRuntot As Boolean = True

    Private Name_v As String = ""

    Public Sub New()

        setDefault()

    End Sub
    Private Sub setDefault()

        Me.x = 0
        ' y starts at -1 while x starts at 0, so y has its own initial value rather than sharing
        ' the zero default.
        Me.y = -1
        Me.height = 100
        Me.color = System.Drawing.Color.Black
        Me.DashType = System.Drawing.Drawing2D.DashStyle.Solid
        Me.thick = 1
        Me.customGap = 3
        Me.visible = True

    End Sub
    ''' <summary>
    ''' Returns True when the line should appear on page pgCount. A pgCount of zero or less, an
    ''' empty filter, or non-numeric single text all leave the default of True.
    ''' </summary>
    Public Function IsValidForPage(pgCount As Integer) As Boolean
        Dim isOk As Boolean = True

        If pgCount > 0 Then
            If Not IsEmpty(pg) Then

                Dim pgs As String = pg.Trim.ToUpper

                Dim isNotEqual As Boolean = False
                isNotEqual = pgs.Contains("NOT")

                ' NOT is stripped here and inverts the result for lists, ranges and single numbers; the
                ' range path strips it again on its own.
                If isNotEqual Then pgs = pgs.Replace("NOT", "")

                ' A filter that mixes commas and dashes is not parsed and matches every page; NOT
                ' is ignored in that case.
                If pgs.Contains(",") And pgs.Contains("-") Then
                    Return isOk
                ElseIf pgs.Contains(",") Then
                    ' Membership in the comma list is decided by oLIB.Strings.InList using the
                    ' page number as text, after NOT has been removed.
                    isOk = oLIB.Strings.InList(pgCount.ToString, pgs)
                    If isNotEqual Then isOk = Not isOk
                ElseIf pgs.Contains("-") Then
                    isOk = isValidPgRange(pgCount)
                    If isNotEqual Then isOk = Not isOk
                Else
                    If IsNumeric(pgs) Then
                        ' Val reads the leading number, so "NOT 3" becomes " 3", matches page 3,
                        ' and is then inverted to False.
                        isOk = (Val(pgs) = pgCount)
                        If isNotEqual Then isOk = Not isOk
                    End If
                End If

            End If
        End If

        Return isOk

    End Function
    ''' <summary>
    ''' Reads pg again from scratch instead of using the already-stripped copy, so it removes NOT
    ''' itself. f ends as the smallest numeric part and r as the largest.
    ''' </summary>
    Private Function isValidPgRange(pgCount As Integer) As Boolean

        Dim pgs As String = pg.Trim.ToUpper
        pgs = pgs.Replace("NOT", "")

        Dim splits() As String = pgs.Split(New Char() {"-"c})

        Dim f As Integer = -1
        Dim r As Integer = -1

        For Each splt As String In splits
            ' Non-numeric parts are skipped. For "7-3", f becomes 3 and r becomes 7, so reversed
            ' ranges still work. For "5-", only 5 is numeric, so only page 5 matches.
            If IsNumeric(splt) Then
                f = CInt(IIf(f = -1, CInt(Val(splt)), _
                Math.Min(f, CInt(Val(splt)))))
                r = Math.Max(r, CInt(Val(splt)))
            End If
        Next

        ' If no part is numeric, f and r stay at -1. Because IsValidForPage only calls this for
        ' positive pages, such a filter never matches.
        Return pgCount >= f And pgCount <= r

    End Function
    Public ReadOnly Property Name As String
        Get
            Return Name_v
        End Get
    End Property
    ''' <summary>
    ''' Only code in the same assembly can rename the line; everyone else sees Name as read-only.
    ''' </summary>
    Friend WriteOnly Property SetName As String
        Set(value As String)
            Name_v = value
        End Set
    End Property

End Class
End Namespace
