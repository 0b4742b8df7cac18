' Renders two DataGridViews that describe a report layout onto a single print-preview page, with
' one class for DOS-style reports and one for Windows-style reports. Each constructor wires a
' PrintDocument's PrintPage event to pd_PrintPage3, copies page settings from the report's
' PgSettings and shows a modal preview dialog, so creating the object is what displays the
' preview. pd_PrintPage3 draws page and margin captions and lays out the first grid with drawDgv.
' If the second grid has rows, it then draws a SUMMARY BAND banner with that grid below it.
' drawDgv walks the rows and hands each placed cell to DrawString, which picks font and alignment
' from the row's cells and outlines the cell box. The line counter and x offset are passed ByRef,
' so the summary grid continues where the first one ended.
Imports HisabSys.Reports
Imports System.Drawing.Printing

Namespace HisabSys
#Region "---------------------- DOS REPORT PREVIEW ------------------------"
''' <summary>
''' Draws DOS report layouts, where cell widths are counted in characters and scaled to drawing
''' units by POINTS_PER_CHAR.
''' </summary>
Friend Class PreviewByDgvDOS
    Private oDos As DosTable
    Private dgv1 As DataGridView
    Private dgv2 As DataGridView
    Private Const PG_ONE36thLINE As Single = 16.66667

    ''' <summary>USED only for drawing SummaryBand</summary>
    Protected PgSettings As tPgSettings
    ''' <summary>
    ''' Set by pd_PrintPage3 before each drawDgv call; DrawString reads it to outline summary-grid
    ''' cells in green and main-grid cells in red.
    ''' </summary>
    Dim is_SUMMARY As Boolean = False
    ''' <summary>
    ''' Converts a width in characters to drawing units; a CPOS of 10 gives 88.6, which becomes 89
    ''' when GetRect builds its integer Rectangle.
    ''' </summary>
    Private Const POINTS_PER_CHAR As Single = 8.86076

    ''' <summary>
    ''' All the work happens here: page settings are copied before the dialog opens, and ShowDialog
    ''' blocks until the user closes the preview, after which the Using block disposes the dialog.
    ''' </summary>
    Public Sub New(ByVal d1 As DataGridView, ByVal d2 As DataGridView, ByVal dos As Reports.DosTable)
        dgv1 = d1
        dgv2 = d2
        oDos = dos
        PgSettings = dos.PgSettings
        Dim pd As New PrintDocument()
        pd.DocumentName = "DosReportDesigner[Hisab]"
        AddHandler pd.PrintPage, AddressOf pd_PrintPage3
        ' The whole PageSettings is assigned first and PaperSize is set again afterwards, so the
        ' preview starts with the report's orientation, margins and paper.
        pd.DefaultPageSettings = PgSettings.PageSettings 'Must sync to begin with. In some case, useful for Landscape printing Dos
        pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
        Using dPreview As PrintPreviewDialog = getPrintPreviewDial()
            dPreview.Document = pd
            dPreview.UseAntiAlias = True
            dPreview.ShowDialog()
        End Using
    End Sub

#Region "-------------------------- PREVIEW DIALOG STUFFS -------------------"
    ''' <summary>
    ''' Builds the preview window with a 900 by 1000 client area, auto zoom and a print button;
    ''' KeyPreview lets the form see key presses before its controls do.
    ''' </summary>
    Protected Function getPrintPreviewDial() As PrintPreviewDialog
        Dim pdPreviewDial As ZENVAREX.PrintPreviewDialog = New ZENVAREX.PrintPreviewDialog(True)
        With pdPreviewDial
            .ClientSize = New Size(900, 1000)
            .PrintPreviewControl.AutoZoom = True
            .ShowPrint = True
            .KeyPreview = True
        End With
        Return pdPreviewDial
    End Function
#End Region


    ''' <summary>
    ''' Renders the whole preview in one PrintPage call; HasMorePages is left unset, so the document
    ''' has a single page.
    ''' </summary>
    Protected Overridable Sub pd_PrintPage3(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

        ' The gray outline of the printable area is optional and follows the report's
        ' ShowMarginBoundsInPreview flag.
        If oDos.ShowMarginBoundsInPreview Then
            Dim pen_DarkGray As Pen = Pens.DarkGray
            e.Graphics.DrawRectangle(pen_DarkGray, e.MarginBounds)
        End If
        Using fnt As Font = New Font("Arial", 9, FontStyle.Italic)
            ' Only horizontal centering is applied, so the paper size caption sits along the top
            ' edge of the page.
            e.Graphics.DrawString(e.PageSettings.PaperSize.ToString, fnt, Brushes.Red, e.PageBounds, sf("Center"))
            Dim h As Single = e.Graphics.MeasureString("X", fnt).Height
            ' Builds a bottom strip one text line high; PaperSize reports portrait dimensions, so
            ' for an 850 by 1100 paper in landscape the strip is placed at y 850 - h with width
            ' 1100.
            Dim r As New Rectangle(0, e.PageSettings.PaperSize.Height - h, e.PageSettings.PaperSize.Width, h)
            If e.PageSettings.Landscape Then
                r = New Rectangle(0, e.PageSettings.PaperSize.Width - h, e.PageSettings.PaperSize.Height, h)
            End If
            e.Graphics.DrawString("Margin " + e.MarginBounds.ToString, fnt, Brushes.Red, r, sf("Center"))
        End Using
        Dim iLine As Integer = 0
        Dim fUSED_Y As Single = 0
        Dim fUSED_X As Integer = PgSettings.PageSettings.Margins.Left
        Dim leftMargin As Single = e.MarginBounds.Left    'See - There is 0.12 gap in MarginBounds Vs PageSettings
        Dim TopMargin As Single = e.MarginBounds.Top
        Dim key As String = ""
        Dim pDgvRow As DataGridViewRow = Nothing
        Dim iCELLCount As Integer = 0
        Dim cTEXT As String = ""
        Dim last_key As String = ""
        Dim available_width As Integer = e.MarginBounds.Width
        Dim i_WIDTHused As Integer = 0
        ' Reset on each page render so the first grid is outlined in red, even if the previous
        ' render ended inside the summary grid.
        is_SUMMARY = False
        ' iLine and i_WIDTHused come back updated, so the summary band is placed after the last
        ' line the first grid used.
        drawDgv(e, dgv1, fUSED_Y, iLine, i_WIDTHused)
        If dgv2.RowCount > 0 Then
            iLine += 2
            fUSED_Y = (TopMargin + (iLine * PG_ONE36thLINE))
            Dim R As New Rectangle(leftMargin, fUSED_Y, available_width, 16)
            e.Graphics.FillPath(Brushes.Black, AdjustRect.RoundedPath(R, New CornersProperty(8)))
            e.Graphics.DrawString("SUMMARY BAND", PgSettings.printFont, Brushes.Yellow, R, sf("Center"))
            ' Rows of the summary grid start on the line after the banner.
            iLine += 1
            is_SUMMARY = True
            drawDgv(e, dgv2, fUSED_Y, iLine, i_WIDTHused)
        End If
    End Sub

    ''' <summary>
    ''' Lays out one grid row by row. Column 0 selects the row kind: BANKLINE and LINE rows each
    ''' take a full line, and sum rows take a line of their own. Other rows are cells grouped under
    ''' the parent row held in their Tag and are placed side by side until the parent's Cells(5)
    ''' count is reached.
    ''' </summary>
    Private Sub drawDgv(ByVal e As PrintPageEventArgs, ByVal dgv As DataGridView, ByRef yPos As Single, ByRef count As Integer, ByRef i_WidthUsed As Integer)
        Dim leftMargin As Single = e.MarginBounds.Left    'See - There is 0.12 gap in MarginBounds Vs PageSettings
        Dim TopMargin As Single = e.MarginBounds.Top
        Dim pDgvRow As DataGridViewRow = Nothing          'STORE PREVIOUS Row; Useful in corner case(SUM & AVG is at End)
        Dim iCELLCount As Integer = 0                     'SOURCE CELL WIDTH Tracker
        Dim cTEXT As String = ""
        Dim last_key As String = ""
        For Each dgvRow As DataGridViewRow In dgv.Rows
            With dgvRow
                ' key is assigned twice; only the bracketed form from the later assignment is used
                ' below, so key AMT with prop Total becomes [AMT] Total.
                Dim key As String = .Cells(ZENVAREX.ColIndx.prop).Value
                If IsEmpty(key) Then key = .Cells(ZENVAREX.ColIndx.key).Value.ToString
                Dim key_head As String = .Cells(ZENVAREX.ColIndx.prop).Value
                If IsEmpty(key_head) Then key_head = ""
                key = "[" + .Cells(ZENVAREX.ColIndx.key).Value.ToString + "] " + key_head     'If header is removed as brs is executed, The report is screwed up.

                ' A CPOS of 0 makes the cell span the report's full PgWidth.
                Dim iCPOS As Integer = .Cells(ZENVAREX.ColIndx.CPOS).Value
                If iCPOS = 0 Then iCPOS = oDos.PgWidth
                ' y always comes from the line counter, so every cell of a group shares the same y
                ' until count is advanced.
                yPos = (TopMargin + (count * PG_ONE36thLINE))

                ' A hatched bar drawn from the left margin that takes one line.
                If (.Cells(0).Value = "BANKLINE") Then
                    yPos = DrawString(e, key, yPos, iCPOS, dgvRow)
                    count += 1
                ElseIf (.Cells(0).Value = "LINE") Then
                    ' Builds a separator of CPOS dashes, e.g. 80 hyphens for CPOS 80; DrawString
                    ' skips the colored box for LINE rows.
                    key = Replicate("-", iCPOS)
                    yPos = DrawString(e, key, yPos, iCPOS, dgvRow)
                    count += 1
                Else
                    Dim last_key_head As String = ""
                    last_key_head = .Cells(ZENVAREX.ColIndx.key).Value.ToString
                    Dim IS_SUM_ROW As Boolean = .Cells(ZENVAREX.ColIndx.is_sum).Value
                    If IS_SUM_ROW Then
                        ' Sum rows show the key followed by the width, e.g. [AMT] Total12 for CPOS
                        ' 12, and each one advances one line.
                        yPos = DrawString(e, key + iCPOS.ToString, yPos, iCPOS, dgvRow)
                        count += 1
                    Else
                        If dgvRow.Tag IsNot Nothing Then
                            ' Compares against the previous row's Tag, not the previous row
                            ' itself, so consecutive rows sharing a parent continue the same
                            ' printed line.
                            If dgvRow.Tag IsNot pDgvRow Then
                                ' For the first cell of a new group, x resets to the left margin
                                ' and the parent's column 0 text prefixes the label; the count is
                                ' not compared with Cells(5) in this branch, so the line can only
                                ' advance from the group's second cell on.
                                iCELLCount = 1
                                last_key_head = .Tag.Cells(0).Value.ToString + key
                                i_WidthUsed = leftMargin
                                DrawString(e, last_key_head + iCPOS.ToString, i_WidthUsed, yPos, iCPOS, dgvRow)
                                ' x moves right by the cell width in characters: starting from
                                ' 100, a 10-character cell moves x to 189 after rounding to
                                ' Integer.
                                i_WidthUsed += iCPOS * POINTS_PER_CHAR
                            Else
                                iCELLCount += 1
                                last_key_head = .Tag.Cells(0).Value.ToString + "_" + last_key_head
                                DrawString(e, key + iCPOS.ToString, i_WidthUsed, yPos, iCPOS, dgvRow)
                                i_WidthUsed += iCPOS * POINTS_PER_CHAR
                                ' The line advances only once the number of cells drawn equals the
                                ' parent row's Cells(5) value. iCELLCount restarts at 1 when a new
                                ' group starts.
                                If iCELLCount = dgvRow.Tag.Cells(5).Value Then count += 1
                            End If
                        Else
                            ' Rows without a parent draw nothing and clear the cell counter.
                            iCELLCount = 0        'GOTO NEXT LINE 
                            cTEXT = last_key_head
                            last_key = ""
                        End If
                        ' Kept for the group test on the next row; when this is Nothing, the next
                        ' tagged row always starts a new group.
                        pDgvRow = dgvRow.Tag      'SAVE TILL PROCESSING current row
                    End If
                End If
            End With   'END OF "dgvRow Properties"
        Next dgvRow

    End Sub

    ''' <summary>
    ''' Maps escape-style codes to fonts. Bold alone gives a bold copy of the page font, and
    ''' Compressed takes oDos.GetNew.FontCompress. Enlarged gives a bold font one point larger than
    ''' whatever was chosen before, so a 10pt page font becomes 11pt bold. Any other code returns
    ''' the page font itself.
    ''' </summary>
    Private Function GetFont(ByVal EscCode As String) As Font
        Dim fntCurr As Font = PgSettings.printFont
        If Not IsEmpty(EscCode) Then   'If not supplied or unknown Font, defaults to "Normal".
            If EscCode.Contains("Bold") AndAlso Not EscCode.Contains("Compressed") AndAlso Not EscCode.Contains("Enlarged") Then fntCurr = New Font(fntCurr.FontFamily, fntCurr.Size, FontStyle.Bold)
            If EscCode.Contains("Compressed") Then fntCurr = oDos.GetNew.FontCompress
            If EscCode.Contains("Enlarged") Then fntCurr = New Font(fntCurr.FontFamily, fntCurr.Size + 1, FontStyle.Bold)
        End If
        Return fntCurr
    End Function

    ''' <summary>
    ''' Only horizontal alignment is set. Center is tested after Right, so a value containing both
    ''' centers the text, and an empty value leaves it left-aligned.
    ''' </summary>
    Private Function sf(ByVal cAlign As String) As StringFormat
        Dim sf1 As New StringFormat()
        If Not IsEmpty(cAlign) Then
            If cAlign.Contains("Right") Then sf1.Alignment = StringAlignment.Far
            If cAlign.Contains("Center") Then sf1.Alignment = StringAlignment.Center
        End If
        Return sf1
    End Function

    ''' <summary>
    ''' Places text at the page settings' left margin and returns Y unchanged, so callers that
    ''' assign yPos keep the same position.
    ''' </summary>
    Private Function DrawString(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal Y As Integer, ByVal w As Integer, ByVal r As DataGridViewRow) As Integer
        Return DrawString(e, txt, PgSettings.PageSettings.Margins.Left, Y, w, r)
    End Function
    ''' <summary>
    ''' Draws one cell box at x, Y that is w characters wide and 16 high, filling BANKLINE rows with
    ''' a gray hatch before drawing the text.
    ''' </summary>
    Private Function DrawString(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal x As Integer, ByVal Y As Integer, ByVal w As Integer, ByVal r As DataGridViewRow) As Integer
        Dim cAlign As String = r.Cells(ZENVAREX.ColIndx.Align).Value
        Dim pnRed As Pen = Pens.Red
        Dim pnGreen As Pen = Pens.Green
        Dim rct As Rectangle = GetRect(x, Y, w)
        If r.Cells(0).Value = "BANKLINE" Then
            Using hb As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.Gray, Color.White)
                e.Graphics.FillRectangle(hb, rct) ' TO FILL RECTANGLE
            End Using
        End If
        Dim cFont As String = r.Cells(ZENVAREX.ColIndx.font).Value
        Dim fnt As Font = GetFont(cFont)
        e.Graphics.DrawString(txt, fnt, Brushes.Black, rct, sf(cAlign))
        ' Fonts that GetFont returns for these codes are disposed after drawing; the plain page
        ' font is left alone because other rows reuse it.
        If Not IsEmpty(cFont) AndAlso (cFont.Contains("Bold") OrElse cFont.Contains("Compressed") OrElse cFont.Contains("Enlarged")) Then fnt.Dispose()
        If r.Cells(0).Value <> "LINE" Then
            'Should be drawn only for NON-LINE
            If is_SUMMARY Then
                e.Graphics.DrawRectangle(pnGreen, rct)
            Else
                e.Graphics.DrawRectangle(pnRed, rct)
            End If
        End If
        Return Y
    End Function

    ''' <summary>
    ''' Turns a width in characters into a box 16 high; w 12 gives a width of 106 after 106.33 is
    ''' rounded.
    ''' </summary>
    Private Function GetRect(ByVal leftMargin As Single, ByVal Y As Single, ByVal w As Single) As Rectangle
        Return New Rectangle(leftMargin, _
                             Y, _
                             w * POINTS_PER_CHAR, _
                             16)
    End Function

End Class
#End Region

#Region "---------------------- WIN REPORT PREVIEW ------------------------"
''' <summary>
''' Draws Windows report layouts from the same grid columns, using cell widths as given in drawing
''' units and picking fonts by name from the supplied list.
''' </summary>
Friend Class PreviewByDgvWIN
    Private oWin As WinTable
    ''' <summary>
    ''' Holds fonts numbered from 2 upward in layout names; GetFont reads entry n - 2 of this list.
    ''' </summary>
    Private oFONTS As New List(Of Font)
    Private dgv1 As DataGridView
    Private dgv2 As DataGridView
    Private Const PG_ONE36thLINE As Single = 16.66667
    ''' <summary>
    ''' These are the exact names GetFont checks before falling back to numbered fonts.
    ''' </summary>
    Private Const FNT1 As String = "font"
    Private Const FNT_TITLE As String = "fontTitle"
    ''' <summary>
    ''' In this class only GetRect applies this factor; drawDgv and DrawString use CPOS values
    ''' without scaling.
    ''' </summary>
    Private Const POINTS_PER_CHAR As Single = 8.86076

    ''' <summary>USED only for drawing SummaryBand</summary>
    Protected PgSettings As tPgSettings
    ''' <summary>
    ''' Chooses the outline color in DrawString: green while the summary grid is drawn, red
    ''' otherwise.
    ''' </summary>
    Dim is_SUMMARY As Boolean = False

    ''' <summary>
    ''' Also keeps the caller's font list; otherwise it prepares and shows the preview the same way
    ''' as the DOS class and returns only after the dialog closes.
    ''' </summary>
    Public Sub New(ByVal d1 As DataGridView, ByVal d2 As DataGridView, ByVal win_rpt As Reports.WinTable, ByVal fntLst As List(Of System.Drawing.Font))
        dgv1 = d1
        dgv2 = d2
        oFONTS = fntLst
        oWin = win_rpt
        PgSettings = win_rpt.PgSettings
        Dim pd As New PrintDocument()
        pd.DocumentName = "WinReportDesigner[Hisab]"
        AddHandler pd.PrintPage, AddressOf pd_PrintPage3
        pd.DefaultPageSettings = PgSettings.PageSettings 'Must sync to begin with. In some case, Print to WIN report is Landscape-Care is needed.
        pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
        Using dPreview As PrintPreviewDialog = getPrintPreviewDial()
            dPreview.Document = pd
            ' sync papersize if available
            If PgSettings IsNot Nothing Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
            dPreview.UseAntiAlias = True
            dPreview.ShowDialog()
        End Using
    End Sub

#Region "-------------------------- PREVIEW DIALOG STUFFS -------------------"
    Protected Function getPrintPreviewDial() As PrintPreviewDialog
        Dim pdPreviewDial As ZENVAREX.PrintPreviewDialog = New ZENVAREX.PrintPreviewDialog(True)
        With pdPreviewDial
            .ClientSize = New Size(900, 1000)
            .PrintPreviewControl.AutoZoom = True
            .ShowPrint = True
            .KeyPreview = True
        End With
        Return pdPreviewDial
    End Function
#End Region


    ''' <summary>
    ''' Paints the area outside the margins pale yellow and the printable area white with a gray
    ''' outline, then adds blue captions and lays out the grids with the same line arithmetic as the
    ''' DOS preview.
    ''' </summary>
    Protected Overridable Sub pd_PrintPage3(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        ' Clear fills the whole page first, so the white fill of MarginBounds shows the printable
        ' area against it.
        e.Graphics.Clear(Color.FromArgb(255, 255, 205))
        e.Graphics.FillRectangle(Brushes.White, e.MarginBounds)
        e.Graphics.DrawRectangle(Pens.DarkGray, e.MarginBounds)
        Using fnt As Font = New Font("Arial", 9, FontStyle.Italic)
            e.Graphics.DrawString(e.PageSettings.PaperSize.ToString, fnt, Brushes.Blue, e.PageBounds, sf("Center"))
            Dim h As Single = e.Graphics.MeasureString("X", fnt).Height
            Dim r As New Rectangle(0, e.PageSettings.PaperSize.Height - h, e.PageSettings.PaperSize.Width, h)
            If e.PageSettings.Landscape Then
                r = New Rectangle(0, e.PageSettings.PaperSize.Width - h, e.PageSettings.PaperSize.Height, h)
            End If
            e.Graphics.DrawString("Margin " + e.MarginBounds.ToString, fnt, Brushes.Blue, r, sf("Center"))
        End Using
        Dim iLine As Integer = 0
        Dim fUSED_Y As Single = 0
        Dim fUSED_X As Integer = PgSettings.PageSettings.Margins.Left
        Dim leftMargin As Single = e.MarginBounds.Left    'See - There is 0.12 gap in MarginBounds Vs PageSettings
        Dim TopMargin As Single = e.MarginBounds.Top
        Dim key As String = ""
        Dim pDgvRow As DataGridViewRow = Nothing
        Dim iCELLCount As Integer = 0
        Dim cTEXT As String = ""
        Dim last_key As String = ""
        Dim available_width As Integer = e.MarginBounds.Width
        Dim i_WIDTHused As Integer = 0
        is_SUMMARY = False
        drawDgv(e, dgv1, fUSED_Y, iLine, i_WIDTHused)
        ' The summary band follows the same spacing: one blank line, the banner, then the second
        ' grid.
        If dgv2.RowCount > 0 Then
            iLine += 2
            fUSED_Y = (TopMargin + (iLine * PG_ONE36thLINE))

            Dim R As New Rectangle(leftMargin, fUSED_Y, available_width, 16)
            e.Graphics.FillPath(Brushes.Black, AdjustRect.RoundedPath(R, New CornersProperty(8)))
            e.Graphics.DrawString("SUMMARY BAND", PgSettings.printFont, Brushes.Yellow, R, sf("Center"))
            iLine += 1
            is_SUMMARY = True
            drawDgv(e, dgv2, fUSED_Y, iLine, i_WIDTHused)
        End If
    End Sub

    ''' <summary>
    ''' Walks the rows like the DOS layout, with three differences: keys carry the width in
    ''' brackets, sum rows also fill oWin.GetNew, and x advances by the raw CPOS.
    ''' </summary>
    Private Sub drawDgv(ByVal e As PrintPageEventArgs, ByVal dgv As DataGridView, ByRef yPos As Single, ByRef count As Integer, ByRef i_WidthUsed As Integer)
        Dim leftMargin As Single = e.MarginBounds.Left    'See - There is 0.12 gap in MarginBounds Vs PageSettings
        Dim TopMargin As Single = e.MarginBounds.Top
        Dim pDgvRow As DataGridViewRow = Nothing          'STORE PREVIOUS Row; Useful in corner case(SUM & AVG is at End)
        Dim iCELLCount As Integer = 0                     'SOURCE CELL WIDTH Tracker
        Dim cTEXT As String = ""
        Dim last_key As String = ""
        For Each dgvRow As DataGridViewRow In dgv.Rows
            With dgvRow
                Dim key As String = .Cells(ZENVAREX.ColIndx.prop).Value
                If IsEmpty(key) Then key = .Cells(ZENVAREX.ColIndx.key).Value.ToString
                Dim key_head As String = .Cells(ZENVAREX.ColIndx.prop).Value
                If IsEmpty(key_head) Then key_head = ""
                key = "[" + .Cells(ZENVAREX.ColIndx.key).Value.ToString + "] " + key_head     'If header is removed as brs is executed, The report is screwed up.

                Dim iCPOS As Integer = .Cells(ZENVAREX.ColIndx.CPOS).Value
                If iCPOS = 0 Then iCPOS = oWin.PgWidth
                yPos = (TopMargin + (count * PG_ONE36thLINE))

                If (.Cells(0).Value = "BANKLINE") Then
                    yPos = DrawString(e, key, yPos, iCPOS, dgvRow)
                    count += 1
                ElseIf (.Cells(0).Value = "LINE") Then
                    key = Replicate("-", iCPOS)
                    yPos = DrawString(e, key, yPos, iCPOS, dgvRow)
                    count += 1
                Else
                    Dim last_key_head As String = ""
                    last_key_head = .Cells(ZENVAREX.ColIndx.key).Value.ToString
                    ' Replaces the earlier key, so key AMT with CPOS 12 and prop Total gives
                    ' [AMT][12] Total.
                    key = "[" + .Cells(ZENVAREX.ColIndx.key).Value.ToString + "][" + iCPOS.ToString + "] " + key_head     'If header is removed as brs is executed, The report is screwed up.
                    Dim IS_SUM_ROW As Boolean = .Cells(ZENVAREX.ColIndx.is_sum).Value
                    If IS_SUM_ROW Then
                        yPos = DrawString(e, key, yPos, iCPOS, dgvRow)
                        ' Besides being drawn, each sum row fills the object from oWin.GetNew with
                        ' its text, its width taken from the raw CPOS cell (so 0 stays 0), its
                        ' font and its alignment.
                        With oWin.GetNew
                            .Text = key
                            .Width = dgvRow.Cells(ZENVAREX.ColIndx.CPOS).Value
                            .Font = GetFont(dgvRow.Cells(ZENVAREX.ColIndx.font).Value)
                            .Align = align(dgvRow.Cells(ZENVAREX.ColIndx.Align).Value)
                        End With
                        count += 1
                    Else
                        If dgvRow.Tag IsNot Nothing Then
                            If dgvRow.Tag IsNot pDgvRow Then
                                iCELLCount = 1
                                last_key_head = .Tag.Cells(0).Value.ToString + key
                                i_WidthUsed = leftMargin
                                DrawString(e, last_key_head, i_WidthUsed, yPos, iCPOS, dgvRow)
                                ' x advances by the width without scaling: starting from 50, a
                                ' CPOS of 120 moves x to 170.
                                i_WidthUsed += iCPOS
                            Else
                                iCELLCount += 1
                                last_key_head = .Tag.Cells(0).Value.ToString + "_" + last_key_head
                                DrawString(e, key, i_WidthUsed, yPos, iCPOS, dgvRow)
                                i_WidthUsed += iCPOS
                                ' The line advances once the group's cell count matches the
                                ' parent's Cells(5).
                                If iCELLCount = dgvRow.Tag.Cells(5).Value Then count += 1
                            End If
                        Else
                            iCELLCount = 0        'GOTO NEXT LINE 
                            cTEXT = last_key_head
                            last_key = ""
                        End If
                        pDgvRow = dgvRow.Tag      'SAVE TILL PROCESSING current row
                    End If
                End If
            End With   'END OF "dgvRow Properties"
        Next dgvRow

    End Sub

    ''' <summary>
    ''' Resolves a layout font name: font gives oWin.FontDefault, fontTitle gives an 11-point bold
    ''' form of it, and a name ending in number n maps to oFONTS(n - 2). So font2 gives oFONTS(0)
    ''' and font12 reads two digits to give oFONTS(10). font1, a name ending in 0 such as font10, or
    ''' an index past the list keeps the page font.
    ''' </summary>
    Private Function GetFont(ByVal fontNAME As String) As Font
        Dim fntCurr As Font = PgSettings.printFont   'IF NOT DEFINED.
        Dim fntDef As Font = oWin.FontDefault
        If Not IsEmpty(fontNAME) Then   'If not supplied or Unknown Font, Defaults to "Normal".
            If fontNAME = FNT1 Then
                fntCurr = fntDef     'Default Font
            ElseIf fontNAME = FNT_TITLE Then
                fntCurr = oWin.Font2Font(fntDef, 11, FontStyle.Bold)    'Report TITLE
            Else
                If oFONTS.Count > 0 Then
                    Dim idx As Integer = Val(Right(fontNAME, 1))
                    If idx > 0 Then
                        ' Val of the last two characters is 0 when the first of them is a letter,
                        ' as with t3, so single-digit names keep the index taken from the last
                        ' character.
                        If Val(Right(fontNAME, 2)) > 0 Then idx = Val(Right(fontNAME, 2))
                    End If
                    If idx > 0 Then
                        Dim indx As Integer = idx - 2  'Printing Font0 is Default here.
                        If indx >= 0 Then
                            If indx <= oFONTS.Count - 1 Then fntCurr = oFONTS(indx)
                        End If
                    End If
                End If
            End If
        End If
        Return fntCurr
    End Function

    ''' <summary>
    ''' Converts the Align cell text to eHoriAlign for sum-row objects, using the same precedence as
    ''' sf: Center wins over Right, and the default is Left.
    ''' </summary>
    Private Function align(ByVal cAlign As String) As eHoriAlign
        Dim eAlign As eHoriAlign = eHoriAlign.Left
        If Not IsEmpty(cAlign) Then
            If cAlign.Contains("Right") Then eAlign = eHoriAlign.Right
            If cAlign.Contains("Center") Then eAlign = eHoriAlign.Center
        End If
        Return eAlign
    End Function

    Private Function sf(ByVal cAlign As String) As StringFormat
        Dim sf1 As New StringFormat()
        If Not IsEmpty(cAlign) Then
            If cAlign.Contains("Right") Then sf1.Alignment = StringAlignment.Far
            If cAlign.Contains("Center") Then sf1.Alignment = StringAlignment.Center
        End If
        Return sf1
    End Function

    ''' <summary>
    ''' Places text at the page settings' left margin and returns Y unchanged.
    ''' </summary>
    Private Function DrawString(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal Y As Integer, ByVal w As Integer, ByVal r As DataGridViewRow) As Integer
        Return DrawString(e, txt, PgSettings.PageSettings.Margins.Left, Y, w, r)
    End Function
    ''' <summary>
    ''' Draws a cell box w units wide and 18 high with no character scaling; the font comes from
    ''' GetFont by name and is not disposed here.
    ''' </summary>
    Private Function DrawString(ByVal e As PrintPageEventArgs, ByVal txt As String, ByVal x As Integer, ByVal Y As Integer, ByVal w As Integer, ByVal r As DataGridViewRow) As Integer
        Dim cAlign As String = r.Cells(ZENVAREX.ColIndx.Align).Value
        Dim pnRed As Pen = Pens.Red
        Dim pnGreen As Pen = Pens.Green
        Dim rct As New RectangleF(x, Y, w, 18)
        If r.Cells(0).Value = "BANKLINE" Then
            Using hb As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.Gray, Color.White)
                e.Graphics.FillRectangle(hb, rct) ' TO FILL RECTANGLE
            End Using
        End If
        e.Graphics.DrawString(txt, GetFont(r.Cells(ZENVAREX.ColIndx.font).Value), Brushes.Black, rct, sf(cAlign))
        If r.Cells(0).Value <> "LINE" Then
            'Should be drawn only for NON-LINE
            If is_SUMMARY Then
                e.Graphics.DrawRectangle(pnGreen, ToRectangle(rct))
            Else
                e.Graphics.DrawRectangle(pnRed, ToRectangle(rct))
            End If
        End If
        Return Y
    End Function

    ''' <summary>
    ''' Builds a box 16 high scaled by POINTS_PER_CHAR; w 5 gives a width of 44.
    ''' </summary>
    Private Function GetRect(ByVal leftMargin As Single, ByVal Y As Single, ByVal w As Single) As Rectangle
        Return New Rectangle(leftMargin, _
                             Y, _
                             w * POINTS_PER_CHAR, _
                             16)
    End Function

End Class
#End Region
End Namespace
