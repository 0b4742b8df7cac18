' Copies the formatting held in a tDocuTbl onto Word interop objects (cells, paragraphs and
' ranges): font, alignment, borders, background shading and pictures. The public CellBorder
' overloads turn the dash style and thickness into Word line values once, then pass them to four
' private side helpers. Each side helper decides from dc.CellBorder whether its own side is drawn.
' Pictures come either from a file path through AddPicture or from an in-memory bitmap pasted
' through the clipboard. The only shared state is the value behind ColorDimmer.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports HisabSys.ZENVAREX
Namespace HisabSys.Reports

    Friend Class WTWord
        ''' <summary>
        ''' Backing value for ColorDimmer; it is shared by every caller in the process and starts at
        ''' 0.
        ''' </summary>
        Private Shared ColumnDimmer_v As Single = 0

        '''============Font Section
        Public Shared Sub Font(ByVal dc As tDocuTbl, ByVal cel As Word.Cell)
            ' Sizes below 11 leave the cell's existing font size alone. For example, 10 keeps
            ' whatever Word already has, while 12 sets 12.
            If dc.Font.Size >= 11 Then
                cel.Range.Font.Size = dc.Font.Size
            End If
            With cel.Range.Font
                .Name = dc.Font.Name
                .Bold = dc.Bold
                .Italic = dc.Italic
                .Underline = dc.Underline
                .StrikeThrough = dc.Strikeout
            End With
            ' Black is skipped, so the text keeps its existing colour. Any other colour is packed
            ' by RGB into Word's integer form, R + G*256 + B*65536.
            If Not dc.Color = Color.Black Then _
                cel.Range.Font.Color = RGB(dc.Color.R, dc.Color.G, dc.Color.B)
        End Sub
        ''' <summary>
        ''' Paragraph counterpart of the Cell overload, with the same size threshold and
        ''' black-skipping rule.
        ''' </summary>
        Public Shared Sub Font(ByVal dc As tDocuTbl, ByVal cel As Word.Paragraph)
            If dc.Font.Size >= 11 Then
                cel.Range.Font.Size = dc.Font.Size
            End If
            With cel.Range.Font
                .Name = dc.Font.Name
                .Bold = dc.Bold
                .Italic = dc.Italic
                .Underline = dc.Underline
                .StrikeThrough = dc.Strikeout
            End With
            If Not dc.Color = Color.Black Then _
                cel.Range.Font.Color = RGB(dc.Color.R, dc.Color.G, dc.Color.B)
        End Sub
        Public Shared Sub TextAlign(ByVal dc As tDocuTbl, ByVal cel As Word.Paragraph)
            ' Any Align value other than Center, Right or Left leaves the paragraph's current
            ' alignment unchanged.
            Select Case dc.Align
                Case eHoriAlign.Center
                    cel.Format.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                Case eHoriAlign.Right
                    cel.Format.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                Case eHoriAlign.Left
                    cel.Format.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End Select
        End Sub
        Public Shared Sub TextAlign(ByVal dc As tDocuTbl, ByVal cel As Word.Cell)
            Select Case dc.Align
                Case eHoriAlign.Center
                    ' Setting the alignment through the cell's range applies it to every paragraph
                    ' inside the cell.
                    cel.Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                Case eHoriAlign.Right
                    cel.Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                Case eHoriAlign.Left
                    cel.Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End Select
        End Sub
        Public Shared Sub CellBorder(ByVal dc As tDocuTbl, ByVal cel As Word.Cell)
            Dim CellStyle As Word.WdLineStyle
            ' With None, the cell is left untouched. Otherwise the style and width are worked out
            ' once and shared by all four sides.
            If Not dc.CellBorder = eCellBorder.None Then
                ' A DashStyle missing from this list leaves CellStyle at its zero default,
                ' wdLineStyleNone. Custom is mapped to a double line.
                Select Case dc.CellBorderLineStyl
                    Case Drawing2D.DashStyle.Dash
                        CellStyle = Word.WdLineStyle.wdLineStyleDashSmallGap
                    Case Drawing2D.DashStyle.DashDot
                        CellStyle = Word.WdLineStyle.wdLineStyleDashDot
                    Case Drawing2D.DashStyle.DashDotDot
                        CellStyle = Word.WdLineStyle.wdLineStyleDashDotDot
                    Case Drawing2D.DashStyle.Dot
                        CellStyle = Word.WdLineStyle.wdLineStyleDot
                    Case Drawing2D.DashStyle.Solid
                        CellStyle = Word.WdLineStyle.wdLineStyleSingle
                    Case Drawing2D.DashStyle.Custom
                        CellStyle = Word.WdLineStyle.wdLineStyleDouble
                End Select
                Dim CellWidth As Word.WdLineWidth
                ' Thickness 1, 2 and 3 give 1pt, 1.5pt and 2.25pt. Any other value, such as 0 or
                ' 4, falls back to 0.5pt.
                If dc.CellBorderThik = 1 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth100pt
                ElseIf dc.CellBorderThik = 2 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth150pt
                ElseIf dc.CellBorderThik = 3 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth225pt
                Else : CellWidth = Word.WdLineWidth.wdLineWidth050pt
                End If
                DrawCellBorderTop(dc, cel, CellStyle, CellWidth)
                DrawCellBorderBottom(dc, cel, CellStyle, CellWidth)
                DrawCellBorderLeft(dc, cel, CellStyle, CellWidth)
                DrawCellBorderRight(dc, cel, CellStyle, CellWidth)
            End If
        End Sub
        ''' <summary>
        ''' Range overload: it uses the same style and width mapping as the Cell overload, then
        ''' borders every cell the range covers.
        ''' </summary>
        Public Shared Sub CellBorder(ByVal dc As tDocuTbl, ByVal cel As Word.Range)
            Dim CellStyle As Word.WdLineStyle
            If Not dc.CellBorder = eCellBorder.None Then
                Select Case dc.CellBorderLineStyl
                    Case Drawing2D.DashStyle.Dash
                        CellStyle = Word.WdLineStyle.wdLineStyleDashSmallGap
                    Case Drawing2D.DashStyle.DashDot
                        CellStyle = Word.WdLineStyle.wdLineStyleDashDot
                    Case Drawing2D.DashStyle.DashDotDot
                        CellStyle = Word.WdLineStyle.wdLineStyleDashDotDot
                    Case Drawing2D.DashStyle.Dot
                        CellStyle = Word.WdLineStyle.wdLineStyleDot
                    Case Drawing2D.DashStyle.Solid
                        CellStyle = Word.WdLineStyle.wdLineStyleSingle
                    Case Drawing2D.DashStyle.Custom
                        CellStyle = Word.WdLineStyle.wdLineStyleDouble
                End Select
                Dim CellWidth As Word.WdLineWidth
                If dc.CellBorderThik = 1 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth100pt
                ElseIf dc.CellBorderThik = 2 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth150pt
                ElseIf dc.CellBorderThik = 3 Then
                    CellWidth = Word.WdLineWidth.wdLineWidth225pt
                Else : CellWidth = Word.WdLineWidth.wdLineWidth050pt
                End If
                ' Each cell in the range gets its own sides. With Grid, for example, the edges
                ' between neighbouring cells are drawn as well as the outer edge.
                For Each rngCel As Word.Cell In cel.Cells
                    DrawCellBorderTop(dc, rngCel, CellStyle, CellWidth)
                    DrawCellBorderBottom(dc, rngCel, CellStyle, CellWidth)
                    DrawCellBorderLeft(dc, rngCel, CellStyle, CellWidth)
                    DrawCellBorderRight(dc, rngCel, CellStyle, CellWidth)
                Next
            End If
        End Sub
        'drawing border
        Private Shared Sub DrawCellBorderTop(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, _
                                ByVal lineStyl As Word.WdLineStyle, ByVal lineWt As Word.WdLineWidth)
            ' The top edge is drawn for every combination that names Top, including Grid. Style,
            ' width and colour are set in that order on the same border, and the colour comes from
            ' CellBorderColo rather than the text colour.
            Select Case dc.CellBorder
                Case eCellBorder.Top, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, _
                eCellBorder.TopBottomRight, eCellBorder.LeftTop, eCellBorder.RightTop, eCellBorder.LeftTopRight
                    cel.Borders(Word.WdBorderType.wdBorderTop).LineStyle = lineStyl
                    cel.Borders(Word.WdBorderType.wdBorderTop).LineWidth = lineWt
                    cel.Borders(Word.WdBorderType.wdBorderTop).Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End Select
        End Sub
        'drawing border
        Private Shared Sub DrawCellBorderBottom(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, _
                                ByVal lineStyl As Word.WdLineStyle, ByVal lineWt As Word.WdLineWidth)
            Select Case dc.CellBorder
                ' The bottom edge is drawn for every combination that names Bottom.
                ' FirstLeftRightAll is not in this list, so it draws no bottom edge.
                Case eCellBorder.Bottom, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, _
               eCellBorder.TopBottomRight, eCellBorder.LeftBottom, eCellBorder.RightBottom, eCellBorder.LeftBottomRight
                    cel.Borders(Word.WdBorderType.wdBorderBottom).LineStyle = lineStyl
                    cel.Borders(Word.WdBorderType.wdBorderBottom).LineWidth = lineWt
                    cel.Borders(Word.WdBorderType.wdBorderBottom).Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End Select
        End Sub
        'drawing border
        Private Shared Sub DrawCellBorderLeft(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, _
                                ByVal lineStyl As Word.WdLineStyle, ByVal lineWt As Word.WdLineWidth)
            Select Case dc.CellBorder
                ' The left edge list includes FirstLeftRightAll, which none of the top or bottom
                ' lists contain.
                Case eCellBorder.Left, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomLeft, eCellBorder.FirstLeftRightAll, _
                    eCellBorder.LeftTop, eCellBorder.LeftBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders(Word.WdBorderType.wdBorderLeft).LineStyle = lineStyl
                    cel.Borders(Word.WdBorderType.wdBorderLeft).LineWidth = lineWt
                    cel.Borders(Word.WdBorderType.wdBorderLeft).Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End Select
        End Sub
        'drawing border
        Private Shared Sub DrawCellBorderRight(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, _
                                ByVal lineStyl As Word.WdLineStyle, ByVal lineWt As Word.WdLineWidth)
            Select Case dc.CellBorder
                ' The right edge mirrors the left-edge list, again including FirstLeftRightAll.
                Case eCellBorder.Right, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomRight, eCellBorder.FirstLeftRightAll, _
                eCellBorder.RightTop, eCellBorder.RightBottom, eCellBorder.LeftTopRight, eCellBorder.LeftBottomRight
                    cel.Borders(Word.WdBorderType.wdBorderRight).LineStyle = lineStyl
                    cel.Borders(Word.WdBorderType.wdBorderRight).LineWidth = lineWt
                    cel.Borders(Word.WdBorderType.wdBorderRight).Color = RGB(dc.CellBorderColo.R, dc.CellBorderColo.G, dc.CellBorderColo.B)
            End Select
        End Sub
        '''============FillColor Section
#Region "Fill Cell Color"
        Public Shared Property ColorDimmer() As Single
            Get
                ColorDimmer = ColumnDimmer_v
            End Get
            Set(ByVal value As Single)
                ' Out-of-range values are reset to 0 rather than clamped. For example, 1.5 stores
                ' 0, while -0.3 is stored as given. Both -1 and 1 themselves are kept.
                If value > 1 Or value < -1 Then value = 0
                ColumnDimmer_v = value
            End Set
        End Property

        Public Shared Sub FillColor(ByVal dc As tDocuTbl, ByVal cel As Word.Cell)
            ' Only an Empty back colour leaves the shading alone. Any other colour, including
            ' black, is written as the cell's background pattern colour.
            If Not dc.BackColor = Color.Empty Then
                cel.Shading.BackgroundPatternColor = RGB(dc.BackColor.R, dc.BackColor.G, dc.BackColor.B)
            End If
        End Sub
        Public Shared Sub FillColor(ByVal dc As tDocuTbl, ByVal cel As Word.Paragraph)
            ' Same rule as the Cell overload, applied to the paragraph's shading.
            If Not dc.BackColor = Color.Empty Then
                cel.Shading.BackgroundPatternColor = RGB(dc.BackColor.R, dc.BackColor.G, dc.BackColor.B)
            End If
        End Sub
#End Region 'Fill Cell Color
        '''============Image Insert Section
#Region "Image"

        ''' <summary>
        ''' Range overload: it always goes through the clipboard and never uses ImageFile. Whatever
        ''' the clipboard held before is replaced.
        ''' </summary>
        Public Shared Sub Image(ByVal dc As tDocuTbl, ByVal cel As Word.Range, ByVal oDocs As Word.Document)
            If dc.Image Is Nothing Then
                Exit Sub
            End If
            Dim bm As System.Drawing.Bitmap = Images.ResizeImage(dc.Image, dc.ImageSize, True)
            Clipboard.Clear()
            ' Passing True asks for the data to stay on the clipboard after the program exits. The
            ' paste has already read it by the time the bitmap is disposed.
            Clipboard.SetDataObject(bm, True)
            cel.Paste()
            bm.Dispose()
        End Sub

        Public Shared Sub Image(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, ByVal parent As tDocuTbl)
            If dc.Image Is Nothing Then
                Exit Sub
            End If
            ' A non-empty ImageFile takes priority. If GetPicPATH then yields an empty path,
            ' nothing is inserted and the in-memory bitmap is not used as a fallback.
            If Not ModuleSystem.IsEmpty(dc.ImageFile) Then
                If Not ModuleSystem.IsEmpty(Images.GetPicPATH(dc.ImageFile)) Then
                ' The picture is added inline, converted to a shape, and then given inline
                ' wrapping so that it stays in the text flow of the cell.
                With cel.Range.InlineShapes.AddPicture(Images.GetPicPATH(dc.ImageFile))
                    With .ConvertToShape
                        .WrapFormat.Type = Word.WdWrapType.wdWrapInline

                        ' The height is forced only when dc is a separate child object of parent
                        ' and parent has more than one column. For example, with 3 columns the
                        ' height becomes dc.ImageSize.Height, while a single column keeps the
                        ' picture's own size.
                        If Not dc Is parent Then 'for image object processing
                            If Not parent.Cols Is Nothing Then
                                If parent.Cols.Count > 1 Then
                                    .Height = dc.ImageSize.Height
                                End If
                            End If 'parent.Cols
                        End If 'Not dc Is parent

                    End With
                End With
                End If
            Else
                ' The bitmap is resized to dc.ImageSize, then pasted into the cell through the
                ' clipboard. The bitmap is disposed only after Paste has copied it into Word.
                Dim bm As System.Drawing.Bitmap = Images.ResizeImage(dc.Image, dc.ImageSize, True)
                Clipboard.Clear()
                Clipboard.SetImage(bm)
                cel.Range.Paste()
                bm.Dispose()
            End If
        End Sub
        ''' <summary>
        ''' The target cell is reached through oDocs by index, and Word collections count from 1, so
        ''' ObjIndex and ColIndex must start at 1. Unlike the overload taking a parent, this one
        ''' never changes the picture height.
        ''' </summary>
        Public Shared Sub Image(ByVal dc As tDocuTbl, ByVal cel As Word.Cell, ByVal oDocs As Word.Document, ByVal ObjIndex As Integer, ByVal ColIndex As Integer)
            If dc.Image Is Nothing Then
                Exit Sub
            End If
            ' As in the other overloads, an unresolved file path inserts nothing, and the
            ' clipboard route runs only when ImageFile is empty.
            If Not ModuleSystem.IsEmpty(dc.ImageFile) Then
                If Not ModuleSystem.IsEmpty(Images.GetPicPATH(dc.ImageFile)) Then
                With oDocs.Tables(ObjIndex).Cell(1, ColIndex).Range.InlineShapes.AddPicture(Images.GetPicPATH(dc.ImageFile))
                    With .ConvertToShape
                        .WrapFormat.Type = Word.WdWrapType.wdWrapInline
                    End With
                End With
                End If
            Else
                Dim bm As System.Drawing.Bitmap = Images.ResizeImage(dc.Image, dc.ImageSize, True)
                Clipboard.Clear()
                Clipboard.SetImage(bm)
                ' This paste goes to row 1 of table ObjIndex, column ColIndex.
                oDocs.Tables(ObjIndex).Cell(1, ColIndex).Range.Paste()
                bm.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' Paragraph overload: the picture goes to the ObjIndex-th paragraph of oDocs, a 1-based
        ''' index, counted over the whole document.
        ''' </summary>
        Public Shared Sub Image(ByVal dc As tDocuTbl, ByVal cel As Word.Paragraph, ByVal oDocs As Word.Document, ByVal ObjIndex As Integer)
            If dc.Image Is Nothing Then
                Exit Sub
            End If
            If Not ModuleSystem.IsEmpty(dc.ImageFile) Then
                If Not ModuleSystem.IsEmpty(Images.GetPicPATH(dc.ImageFile)) Then
                ' The same inline-then-shape-then-inline-wrap sequence used for cells keeps the
                ' picture within the paragraph's text.
                With oDocs.Paragraphs.Item(ObjIndex).Range.InlineShapes.AddPicture(Images.GetPicPATH(dc.ImageFile))
                    With .ConvertToShape
                        .WrapFormat.Type = Word.WdWrapType.wdWrapInline
                    End With
                End With
                End If
            Else
                Dim bm As System.Drawing.Bitmap = Images.ResizeImage(dc.Image, dc.ImageSize, True)
                Clipboard.Clear()
                Clipboard.SetImage(bm)
                ' The paste replaces the contents of the whole paragraph range with the resized
                ' bitmap, then the bitmap is disposed.
                oDocs.Paragraphs.Item(ObjIndex).Range.Paste()
                bm.Dispose()
            End If
        End Sub

#End Region 'Image

    End Class
End Namespace
