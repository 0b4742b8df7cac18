' Lays out a list of table rows on printed pages through a PrintDocument, and either shows the
' result in a preview form or sends it to a printer. WinTableInit stores the body rows, repeat
' rows, summary rows and the WinTable reference, then callMyPrintDocument wires the BeginPrint,
' PrintPage and EndPrint handlers and runs the preview or the print. Each PrintPage call resumes
' at read_line and draws rows while they fit. A page is broken early when a row does not fit, when
' a master sum row passes the printable limit, when the summary does not fit under the last row,
' or when a row asks for a new page. pd_PrintThisPageCompleted closes such a page and raises
' IsCurPageCompleted_v, so the next page first redraws repeat rows, the brought-forward balance,
' the carried row and the group heading. Y, read_line, PrintedRowsList and pgCount are shared by
' every step of a print run.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Namespace HisabSys.Reports
    ''' <summary>
    ''' Holds the state of one print run of a WinTable on top of PrintBase, which supplies the page
    ''' counter, page settings, previewers and page numbering used below.
    ''' </summary>
    Friend Class PrintWinTable
        Inherits PrintBase
        '**********************************************************************
        Private Const gLINE_HT As Integer = 20
        ''' <summary>
        ''' Set to True only when a page ends early. PrintRepeatedRows and PrintBalanceBf act only
        ''' while it is True, and PrintRepeatedRows clears it. Because it starts as False, the first
        ''' page gets no repeated header.
        ''' </summary>
        Private IsCurPageCompleted_v As Boolean
        Private X1 As Integer
        ''' <summary>
        ''' Current vertical drawing position, measured from the page top. It is reset to the top
        ''' margin on each page and advanced by the value each DrawMe returns.
        ''' </summary>
        Private Y As Integer
        ''' <summary>
        ''' Index of the next row in pdDocuTable to handle. It survives between PrintPage calls so a
        ''' page continues where the previous one stopped, and it is reset to 0 after the last page
        ''' so a later run starts from the first row again.
        ''' </summary>
        Private read_line As Integer = 0
        ''' <summary>
        ''' Set by the constructor; callMyPrintDocument builds and runs the document only while it
        ''' is True.
        ''' </summary>
        Private IsDocuTableOpened As Boolean = False
        ''' <summary>
        ''' Body rows, walked in order by PrintPage.
        ''' </summary>
        Private pdDocuTable As New List(Of tDocuTbl)
        ''' <summary>
        ''' Rows redrawn at the top of every page that follows an early page break.
        ''' </summary>
        Private pdRepeat As New List(Of tDocuTbl)
        ''' <summary>
        ''' Rows anchored to the bottom of the final page by PrintSummary; each takes one gLINE_HT.
        ''' </summary>
        Private pdSummary As New List(Of tDocuTbl)
        Private WinTableRef_v As WinTable = Nothing
        '**********************************************************************
        Sub New(PgSettings As tPgSettings)
            ' A missing settings object is replaced with a default one so the later reads of
            ' PgSettings.AutoPgNo and PageSettings have an object to work on.
            If PgSettings Is Nothing Then PgSettings = New tPgSettings
            Me.PgSettings_v = PgSettings
            pdDocuTable.Clear()
            pdRepeat.Clear()
            pdSummary.Clear()
            IsDocuTableOpened = True
        End Sub

        Friend ReadOnly Property WinTableRef As WinTable
            Get
                Return WinTableRef_v
            End Get
        End Property
        ''' <summary>
        ''' Indexes of rows already drawn in the current run, keyed by their position in
        ''' pdDocuTable. It is created in pd_BeginPrint, so both helpers below need BeginPrint to
        ''' have run first.
        ''' </summary>
        Private PrintedRowsList As Hashtable = Nothing
        ''' <summary>
        ''' True when the row at this index was already drawn on some page of this run.
        ''' </summary>
        Private Function IsRowPrinted(ByVal index As Integer) As Boolean
            Return PrintedRowsList.ContainsKey(index)
        End Function
        ''' <summary>
        ''' Records a drawn row. It returns True when the index is new and False when it was already
        ''' recorded, so a duplicate index leaves the first entry in place.
        ''' </summary>
        Private Function RowPrinted(ByVal index As Integer, ByVal value As tDocuTbl) As Boolean
            If Not PrintedRowsList.ContainsKey(index) Then
                PrintedRowsList.Add(index, value)
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' True when the WinTable has sum blocks. It turns on the running-total band at the bottom
        ''' of each page and the brought-forward figures on continuation pages.
        ''' </summary>
        Private bHasRunTotal As Boolean = False
        ''' <summary>
        ''' An empty row list returns at once and prints nothing. Otherwise the lists and the
        ''' WinTable are stored, and then the whole preview or print runs synchronously inside
        ''' callMyPrintDocument.
        ''' </summary>
        Friend Sub WinTableInit(pdList As List(Of tDocuTbl), refWinTable As WinTable,
                                pdListRepeat As List(Of tDocuTbl), pdSummaryList As List(Of tDocuTbl),
                                Optional ByVal bPrinterSettings As Boolean = False)
            If pdList.Count <= 0 Then Return
            pdDocuTable = pdList
            WinTableRef_v = refWinTable
            ' WinTableRef reads the field set on the line above, so this order is required.
            bHasRunTotal = (WinTableRef.SumBlocks.Count > 0)
            If pdList.Count >= 0 Then pdRepeat = pdListRepeat
            If pdSummaryList.Count >= 0 Then pdSummary = pdSummaryList
            ' The PrintDocument returned is not kept; all output happens during this call.
            Me.callMyPrintDocument(bPrinterSettings)
        End Sub
        ''' <summary>
        ''' The last row seen with CarryNextPage set. It is redrawn near the top of every
        ''' continuation page until a later flagged row replaces it.
        ''' </summary>
        Private NextPgRepeat_tDocuTbl As tDocuTbl = Nothing
        ''' <summary>
        ''' Group tag value of the current group. It starts as Nothing, and the first tagged row
        ''' sets it to a sentinel of the same type.
        ''' </summary>
        Private lastGTag As Object = Nothing
        ''' <summary>
        ''' The row that started the current group. Its copy, with the tag as text, is redrawn as a
        ''' heading when a group runs across a page break.
        ''' </summary>
        Private lastGTagItem As tDocuTbl = Nothing
        ''' <summary>
        ''' Set to True for the fast previewer. It stops the gray margin rectangle from being drawn
        ''' in preview, and it stays set for later runs of this instance.
        ''' </summary>
        Friend skipDisplayPageMarine As Boolean = False
        ''' <summary>
        ''' Colour handed to DrawPB for the page-break text.
        ''' </summary>
        Private wPbColor As Color = Color.Blue
        '**********************************************************************
        '**********************************************************************
        Private Sub test()
            For Each i As tDocuTbl In pdDocuTable
                If Not IsEmpty(i.ImageFile) Then
                End If
                If i.Cols.Count > 0 Then
                    For Each ii As tDocuTbl In i.Cols
                    Next
                End If
            Next
        End Sub
        '**********************************************************************
        Friend Function callMyPrintDocument(Optional ByVal bPrnSettings As Boolean = False) As PrintDocument
            Dim pd As New PrintDocument
            If IsDocuTableOpened Then
                pd.DocumentName = myPrnDoc
                AddHandler pd.PrintPage, AddressOf pd_PrintPage3

                AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                AddHandler pd.EndPrint, AddressOf Me.pd_EndPrint

                ' Page settings come from PgSettings; the paper size is assigned again below
                ' because the preview form and the printer dialog paths each depend on it.
                pd.DefaultPageSettings = Me.PgSettings.PageSettings
                '**********************************************************************
                If Not WinTableRef.Print Then

                    ' The fast preview turns every diagnostic overlay off on the WinTable itself,
                    ' so these flags stay off after the preview closes.
                    If WinTableRef.PreviewCool Then
                        If WinTableRef.DisplayToBlank Then
                            WinTableRef.DisplayToBlank = False
                        End If
                        If WinTableRef.PreviewAtMorePage Then
                            WinTableRef.PreviewAtMorePage = False
                        End If
                        WinTableRef.DisplayLineNo = False
                        WinTableRef.DisplaySettingsTop = False

                        WinTableRef.DisplayRectangles = False
                        WinTableRef.DisplayPixelRuler = False

                        WinTableRef.PrintAtMorePage = False


                        skipDisplayPageMarine = True
                        With Me.FastPreviewer(pd)
                            .ShowDialog()
                            .Dispose()
                        End With

                    Else
                        With Me.CustomPreviewer(pd)
                            .lblREPORT_TITLE1.Text = Options.WinTitle
                            .FilePath = ""
                            .btnDOS.Visible = False
                            .lnkExcel.Visible = True
                            ' Hands this printer object to the preview form so the form can drive
                            ' it again, for example for the Excel link.
                            .pdPRINTER = Me
                            .PgSettings = PgSettings
                            If Not PgSettings Is Nothing Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize 'SET PAGESIZE TO PREVIEW DIALOG FORM
                            .PrnRepoTypUsed = etPrnRepoTypUsed.WinTable
                            If Not .Focused Then
                                .Activate()
                                .Focus()
                            End If
                            .ShowDialog()
                            .Dispose()
                        End With
                    End If
                Else
                    If Not PgSettings Is Nothing Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize     'SET PAGESIZE TO PRINT DIALOG
                    ' The dialog starts from the document's current printer settings, and only an
                    ' OK result copies the user's choice back.
                    If bPrnSettings Then
                        Dim prDialog As New PrintDialog
                        prDialog.PrinterSettings = pd.PrinterSettings
                        If prDialog.ShowDialog = DialogResult.OK Then pd.PrinterSettings = prDialog.PrinterSettings
                        prDialog = Nothing
                    End If

                    ' An invalid printer setting shows a message instead of calling Print, so no
                    ' page events run and pgCount stays unchanged.
                    If pd.PrinterSettings.IsValid Then
                        pd.Print()
                    Else
                        MessageBox.Show("Printer is invalid.")
                    End If

                End If
            End If
            WinTable.PageCountLast_v = pgCount
            Return pd
        End Function

        ''' <summary>
        ''' Draws a brought-forward balance at the top of a continuation page for the first row, but
        ''' only when that row is one of the WinTable's sum rows. bf_colIndex 0 handles every column
        ''' that has a Sum and is not sum text, while a value above 0 handles only that column. The
        ''' figure is Val(Sum.Text) minus Sum.Value; for example "1500.50" with a Value of 200.25
        ''' gives 1300.25. It is formatted with the index that ExtractDec returns for the text.
        ''' </summary>
        Private Sub PrintBalanceBf(ByVal e As PrintPageEventArgs, Optional ByVal curRow As tDocuTbl = Nothing)
            Dim bSummaryPrinted As Boolean = False
            If IsCurPageCompleted_v Then
                Dim Y_Ref As Integer = 0
                ' The line below the current Y. Y moves there only if a figure was drawn;
                ' otherwise Y stays where it was.
                Dim Y_cur As Integer = Me.Y + gLINE_HT
                Dim text As String, Width As Integer, xPos As Integer
                If WinTableRef.bf_colIndex = 0 Then
                    text = WinTableRef.bf_desc
                    Width = WinTableRef.bf_w
                    xPos = WinTableRef.bf_x
                    ' A width of -1 means no widening. Any other bf_w widens the figure's cell to
                    ' the left.
                    Width = CInt(IIf(Width = -1, 0, Width))
                    If bHasRunTotal And (Not curRow Is Nothing) Then
                        If WinTableRef.SumRows.Contains(curRow) Then
                            Dim bPrinted As Boolean = False
                            For Each i As tDocuTbl In curRow.Cols
                                If Not i.Sum Is Nothing And Not i.IsSumText Then
                                    Dim summery As tDocuTbl = curRow.GetNew
                                    Dim curIndex As Integer = summery.ExtractDec(i.Sum.Text)
                                    summery.Text = summery.FormatDec(CDec(Val(i.Sum.Text) - i.Sum.Value), curIndex)
                                    ' Moving X left and growing the width by the same amount keeps
                                    ' the right edge fixed. For example, X 400, width 100 and bf_w
                                    ' 50 give X 350 and width 150, which still end at 500.
                                    summery.X = i.X - Width
                                    summery.Width = i.Width + Width
                                    summery.WidthOfCol = i.WidthOfCol + Width
                                    summery.Align = eHoriAlign.Right
                                    summery.Italic = True
                                    summery.Bold = True
                                    summery.DrawMe(e, Me.Y, WinTableRef.BottomAlign)
                                    bSummaryPrinted = True
                                    ' The description is drawn once per row at the left margin,
                                    ' even when several columns get a figure.
                                    If Not IsEmpty(text) AndAlso Not bPrinted Then
                                        Using brsh As New SolidBrush(summery.Color)
                                            e.Graphics.DrawString(text, summery.Font, brsh, e.MarginBounds.Left + 3, CSng(Me.Y))
                                        End Using
                                        bPrinted = True
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
                If WinTableRef.bf_colIndex > 0 Then
                    Dim index2 As Integer = CInt(WinTableRef.bf_colIndex), text2 As String = WinTableRef.bf_desc, Width2 As Integer = WinTableRef.bf_w, x2 As Integer = WinTableRef.bf_x
                    Width2 = CInt(IIf(Width2 = -1, 0, Width2))
                    If bHasRunTotal And (Not curRow Is Nothing) Then
                        If WinTableRef.SumRows.Contains(curRow) Then
                            ' Guards the column index: a row with fewer columns than bf_colIndex +
                            ' 1 gets no figure.
                            If Not (curRow.Cols.Count - 1) < index2 Then
                                If Not curRow.Cols(index2).Sum Is Nothing Then
                                    Dim summery As tDocuTbl = curRow.GetNew
                                    Dim curIndex As Integer = summery.ExtractDec(curRow.Cols(index2).Sum.Text)
                                    summery.Text = summery.FormatDec(CDec(Val(curRow.Cols(index2).Sum.Text) - curRow.Cols(index2).Sum.Value), curIndex)
                                    summery.X = curRow.Cols(index2).X - Width2
                                    summery.Width = curRow.Cols(index2).Width + Width2
                                    summery.WidthOfCol = curRow.Cols(index2).WidthOfCol + Width2
                                    summery.Align = eHoriAlign.Right
                                    summery.Italic = True
                                    summery.Bold = True
                                    summery.DrawMe(e, Me.Y, WinTableRef.BottomAlign)
                                    bSummaryPrinted = True
                                    Using brsh2 As New SolidBrush(summery.Color)
                                        e.Graphics.DrawString(text2, summery.Font, brsh2, e.MarginBounds.Left + 10, CSng(Me.Y))
                                    End Using
                                End If
                            End If
                        End If
                    End If
                End If
                ' Y_Ref is 0, so for any non-negative Y this leaves Y unchanged.
                Me.Y = Math.Max(Me.Y, Y_Ref)
                If bSummaryPrinted Then Me.Y = Y_cur
            End If
        End Sub

        ''' <summary>
        ''' Builds the header of a page that follows an early break, in this order: repeat rows,
        ''' brought-forward balance, carried row, group heading, then the page-top text. PrintPage
        ''' calls it on every pass of its row loop, but the flag check and the reset at the end make
        ''' it act once per continuation page.
        ''' </summary>
        Private Sub PrintRepeatedRows(ByVal e As PrintPageEventArgs, Optional ByVal curRow As tDocuTbl = Nothing)
            If IsCurPageCompleted_v Then
                If pdRepeat.Count > 0 Then
                    For Each i As tDocuTbl In pdRepeat
                        ' Each repeat row is drawn below the previous one because DrawMe returns
                        ' the next Y.
                        Me.Y = i.DrawMe(e, Me.Y, WinTableRef.BottomAlign)
                    Next
                End If
                PrintBalanceBf(e, curRow)
                If Not NextPgRepeat_tDocuTbl Is Nothing Then
                    ' With page numbers switched on and aligned at the top, the carried row is
                    ' pushed down one more line. When page 1 is set to be skipped, this happens
                    ' only when PageCount is above 1.
                    If PgSettings.AutoPgNo.SwithOn Then
                        Select Case PgSettings.AutoPgNo.Align
                            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                                If PgSettings.AutoPgNo.SkipPage1 Then
                                    If PageCount > 1 Then
                                        Me.Y += gLINE_HT '20
                                    End If
                                Else
                                    Me.Y += gLINE_HT '20
                                End If
                        End Select
                    End If
                    Me.Y = NextPgRepeat_tDocuTbl.DrawMe(e, Me.Y, False)
                End If
                ' The group heading is considered only while read_line still points to a row.
                If Not (pdDocuTable.Count - 1) < read_line Then
                    If Not pdDocuTable(read_line).GTag Is Nothing Then
                        If Not lastGTagItem Is Nothing Then
                            ' A heading is redrawn only when the next row has a tag and the group
                            ' that started before the break is still the current one. A copy is
                            ' drawn so that the original row keeps its own text and colour.
                            If lastGTagItem.GTag = lastGTag Then
                                Dim r As tDocuTbl = lastGTagItem.GetNew
                                r.Clone(lastGTagItem)
                                r.Text = lastGTagItem.GTag.ToString
                                r.Color = WinTableRef.GTagForeColor
                                Me.Y = r.DrawMe(e, Me.Y, False)
                            End If
                        End If
                    End If
                End If
                If Not (pdDocuTable.Count - 1) < read_line Then
                End If
                ' The page-top text is drawn at the top margin inside a box as wide as PgWidth and
                ' as tall as the measured text. Y is not advanced, so it shares space with
                ' whatever was drawn there.
                If Not IsEmpty(WinTableRef.PageTopText.Text) Then
                    Dim Top As Integer = e.MarginBounds.Top
                    Dim Left As Integer = e.MarginBounds.Left
                    Dim tdTemp As tDocuTbl = WinTableRef.GetNew
                    With tdTemp
                        .Text = WinTableRef.PageTopText.Text
                        .Color = WinTableRef.PageTopText.Color
                        .Align = WinTableRef.PageTopText.Align
                        .Font = WinTableRef.PageTopText.Font
                    End With
                    Dim r As New RectangleF(Left, Top, tdTemp.PgWidth, e.Graphics.MeasureString(tdTemp.Text, tdTemp.Font).Height)
                    Using brshTop As New SolidBrush(tdTemp.Color)
                        e.Graphics.DrawString(tdTemp.Text, tdTemp.Font, brshTop, r, tdTemp.Sf)
                    End Using
                End If
                ' Clearing the flag here stops the header from being drawn again on the next loop
                ' pass of the same page.
                IsCurPageCompleted_v = False
            End If
        End Sub
        ''' <summary>
        ''' Chooses which sum row supplies the running total and draws it at nRunTotLoc. When the
        ''' row at read_line is a master sum and the row before it is too, the earlier one is used.
        ''' If the WinTable has sum rows and the choice is not among them, including no choice at
        ''' all, the row at SumRowIndexLast is used. The caller must keep read_line inside
        ''' pdDocuTable.
        ''' </summary>
        Private Sub PrintRunningTotal(ByVal e As PrintPageEventArgs, ByVal nRunTotLoc As Integer)
            If Not bHasRunTotal Then Return
            Dim rowLast As tDocuTbl = pdDocuTable(read_line)
            Dim rowRT As tDocuTbl = Nothing
            ' The check on the previous index keeps read_line 0 from reading index -1.
            If rowLast.IsMasterSum Then
                Dim readline As Integer = read_line - 1
                If Not readline < 0 Then
                    If pdDocuTable(read_line - 1).IsMasterSum Then rowRT = pdDocuTable(read_line - 1)
                End If
            End If
            If WinTableRef.SumRows.Count > 0 Then
                If Not WinTableRef.SumRows.Contains(rowRT) Then rowRT = pdDocuTable(WinTableRef.SumRowIndexLast)
            End If
            If Not rowRT Is Nothing Then
                If rowRT.IsMasterSum Then Me.Y = rowRT.DrawSumNEW(e, rowRT, nRunTotLoc)
            End If
        End Sub
        ''' <summary>
        ''' Lets the WinTable draw its vertical lines for the page that is closing, given the page
        ''' count and the row reached.
        ''' </summary>
        Protected Sub OnCurPageCompleted(ByVal e As PrintPageEventArgs)
            WinTableRef.PrintVlines(e, pgCount, read_line)
        End Sub
        Protected Sub OnVerticalAxisChanged(ByVal e As PrintPageEventArgs, ByVal r As tDocuTbl)
            Dim oLinkToVL_Strt As tDocuTbl = Nothing
            PerformVL_LinkOperations(e, r)
        End Sub


        ''' <summary>
        ''' Extends a vertical-line link while rows are laid out. When the link's first column is
        ''' the current row, the row is in the table, and the tag is TopBottom or TopBottomAll, the
        ''' last row of the column block that holds the current row is appended to the link's
        ''' columns. This is skipped when that row is the current row itself. The Contains check
        ''' keeps repeated calls for the same row from adding it twice.
        ''' </summary>
        Private Sub PerformVL_LinkOperations(ByVal e As PrintPageEventArgs, ByVal r As tDocuTbl)
            Dim oLinkToVL_Strt As tDocuTbl = Nothing
            If pdDocuTable.Count > 0 Then
                If Not read_line > pdDocuTable.Count - 1 Then
                    If WinTableRef.IsPresentVL Then
                        If Not WinTableRef.oLinkToVL Is Nothing Then
                            oLinkToVL_Strt = pdDocuTable(read_line)
                            Dim oLinkToVL_End As tDocuTbl = WinTableRef.oLinkToVL
                            Dim VlTag As WinTable.LVLinkTag = oLinkToVL_End.TagLVLnk
                            If pdDocuTable.Contains(oLinkToVL_End.Cols(0)) And oLinkToVL_End.Cols(0) Is oLinkToVL_Strt Then
                                If VlTag = WinTable.LVLinkTag.TopBottom Or VlTag = WinTable.LVLinkTag.TopBottomAll Then
                                    If WinTableRef.ColumnBlocks.Count > 0 Then
                                        Dim colBlock As ColumnBlockInfo = WinTableRef.FindInColumnBlocks(oLinkToVL_Strt)
                                        If Not colBlock Is Nothing Then
                                            If Not colBlock.RowLast Is Nothing Then
                                                If Not colBlock.RowLast Is oLinkToVL_Strt AndAlso Not oLinkToVL_End.Cols.Contains(colBlock.RowLast) Then
                                                    oLinkToVL_End.Cols.Add(colBlock.RowLast)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Current Y, counted from the page top including the top margin.
        ''' </summary>
        Friend ReadOnly Property PrintablePixelsUsed As Integer
            Get
                Return Me.Y
            End Get
        End Property

        ''' <summary>
        ''' Space left above the bottom of the margin area. For example, top 100, height 900 and Y
        ''' 700 leave 300.
        ''' </summary>
        Default Friend ReadOnly Property PrintablePixelsRemain(ByVal e As PrintPageEventArgs) As Integer
            Get
                Return e.MarginBounds.Top + e.MarginBounds.Height - Me.Y
            End Get
        End Property
        ''' <summary>
        ''' New per-run tables make every row and every watermark draw again in each run, so a
        ''' preview followed by a print outputs both in full.
        ''' </summary>
        Protected Overrides Sub pd_BeginPrint(sender As Object, _
                                          e As System.Drawing.Printing.PrintEventArgs)
            MyBase.pd_BeginPrint(sender, e)
            PrintedRowsList = New Hashtable
            _dWaterMrkPrinted = New SortedDictionary(Of Integer, String)
        End Sub
        ''' <summary>
        ''' Handles one page. It updates the counters and the watermark, reserves the top
        ''' page-number line, works out the bottom bands, then loops over rows from read_line. It
        ''' ends either with an early break, which leaves HasMorePages True, or after the last row,
        ''' which draws the summary, bottom page number and page-break text and then ends the job.
        ''' </summary>
        Protected Overrides Sub pd_PrintPage3(ByVal sender As Object,
                                             ByVal e As PrintPageEventArgs)
            ' The page counter drives the page numbers, the watermark dictionary keys and the
            ' preview form's page display.
            pgCount += 1
            PrintBase.RefPreviewForm.SetPgCount(pgCount)
            ' A watermark that is not top-most is painted first so the content covers it; a
            ' top-most one is painted last, here or in pd_PrintThisPageCompleted.
            If Not WinTableRef.WaterMark.TopMost Then PaintWaterMark(e)
            ' The controller is stored on the WinTable so PrintWhereMorePage can tell a preview
            ' from real printing.
            Dim pdController As PrintController = CType(sender.PrintController, PrintController)
            WinTableRef_v.MyPrintController = pdController
            If pdController.IsPreview And Not skipDisplayPageMarine Then
                Dim myPen As Pen = Pens.DarkGray
                e.Graphics.DrawRectangle(myPen, e.MarginBounds)
            End If
            ' Every page starts drawing at the top margin.
            Me.Y = e.MarginBounds.Top
            If pgCount > 1 Then
            End If

            Me.X1 = e.MarginBounds.Left

            Select Case PgSettings.AutoPgNo.Align
                Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                    Dim Y_Start As Integer = 0
                    Dim AutoPgNumberRowHeight As Single = 0.0!
                    ' Draws a top page number. Y then advances by the height AutoPgNumberRowHeight
                    ' holds after the call, so body rows start below the number.
                    AutoPgNumbering(e, False, Y_Start, AutoPgNumberRowHeight)

                    Me.Y += AutoPgNumberRowHeight
                    ' True for every page except page 1 when page 1 is set to be skipped; it gates
                    ' the preview-only line-number and rectangle overlays.
                    If Not (pgCount = 1 AndAlso PgSettings.AutoPgNo.SkipPage1) Or (pgCount > 1) Then
                        If pdController.IsPreview Then
                            If WinTableRef.DisplayLineNo Then
                                e.Graphics.DrawString(e.MarginBounds.Top.ToString.Trim, PgSettings.printFont, Brushes.DarkViolet, e.PageBounds.X, e.MarginBounds.Top)
                                Dim txtFortH As String = ", " & AutoPgNumberRowHeight.ToString
                                e.Graphics.DrawString(txtFortH, PgSettings.printFont, Brushes.Green, e.PageBounds.X + e.Graphics.MeasureString(e.MarginBounds.Top.ToString.Trim, PgSettings.printFont).Width, e.MarginBounds.Top)
                            End If
                            If WinTableRef.DisplayRectangles Then
                                Dim r As RectangleF = e.MarginBounds
                                r.Height = AutoPgNumberRowHeight
                                e.Graphics.DrawRectangle(Pens.DarkViolet, r.ToRectangle)
                            End If
                        End If
                    End If
            End Select
            ' A bottom page number is drawn only when numbering is on, the alignment is at the
            ' bottom, and this is not page 1 while page 1 is skipped. The same rule is repeated in
            ' pd_PrintThisPageCompleted.
            Dim DisplayAutoPgNo2 As Boolean = False
            Select Case PgSettings.AutoPgNo.Align
                Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                    If PgSettings.AutoPgNo.SwithOn Then
                        If PgSettings.AutoPgNo.SkipPage1 Then
                            If pgCount > 1 Then DisplayAutoPgNo2 = True
                        Else
                            DisplayAutoPgNo2 = True
                        End If
                    End If
            End Select
            Dim pageBreakWidth As Integer = CInt(e.Graphics.MeasureString(Options.PageBreakText, PgSettings.printFont).Width)
            Dim pageMarginWidth As Integer = e.MarginBounds.Width
            Dim pageMarginHeight As Integer = e.MarginBounds.Height
            Dim IsPortrait As Boolean = False
            IsPortrait = pageBreakWidth <= e.PageSettings.PaperSize.Width - pageMarginWidth

            ' The running-total band sits two lines above the bottom of the margin area, or three
            ' lines above it when a bottom page number is drawn. For example, top 100 and height
            ' 900 give 960, or 940 with a bottom page number.
            Dim nSumRows As Integer = pdSummary.Count
            Dim nPixelRunTotalLoc As Integer = 0
            If bHasRunTotal Then
                nPixelRunTotalLoc = pageMarginHeight + e.MarginBounds.Top - gLINE_HT - gLINE_HT
                If DisplayAutoPgNo2 Then
                    nPixelRunTotalLoc -= gLINE_HT
                End If
                AutoSumTopUsed_v = nPixelRunTotalLoc
            End If

            Dim nPixelSummaryLoc As Integer = 0
            ' The summary block starts nSumRows lines above the bottom of the margin area. For
            ' example, 3 rows with a bottom at 1000 start at 940.
            If nSumRows > 0 Then nPixelSummaryLoc = pageMarginHeight + e.MarginBounds.Top - (nSumRows * gLINE_HT)
            ' Space reserved for the running total: one line, plus one more for a bottom page
            ' number. With no running total it stays 0.
            Dim nHowManyLineSpentForSumAndRunTot As Integer = 0
            If bHasRunTotal Then
                nHowManyLineSpentForSumAndRunTot = gLINE_HT
                If DisplayAutoPgNo2 Then nHowManyLineSpentForSumAndRunTot += gLINE_HT
            End If
            ' Division here is floating point, and the result is rounded to Integer. With height
            ' 900 and 40 reserved, (860 / 100) * 100 gives 860.
            Dim LimitFor_SummaryToon As Integer = (((pageMarginHeight - nHowManyLineSpentForSumAndRunTot) / 100) * 100)
            ' With height 900 and 40 reserved, 860 / 900 * 100 = 95.6, which rounds to 96; with no
            ' running total it is 100. This percentage sets the master-sum break limit below.
            Dim nPercentageSpentForSumAndRunTot As Integer = ((nHowManyLineSpentForSumAndRunTot / pageMarginHeight)) * 100
            Dim nPercentagePrintableArea As Integer = ((LimitFor_SummaryToon / pageMarginHeight)) * 100
            ' Preview-only overlays: the landscape label, the R and S marks at the running-total
            ' and summary positions, the settings line, and the pixel ruler.
            If pdController.IsPreview Then
                If e.PageSettings.Landscape Then
                    e.Graphics.DrawString("Landscape", PgSettings.printFont, Brushes.Green, e.PageBounds.X, e.PageBounds.Y + gLINE_HT)
                End If
                If bHasRunTotal Then
                    e.Graphics.DrawString("R--", PgSettings.printFont, Brushes.Blue, e.MarginBounds.X - 30, nPixelRunTotalLoc)
                    e.Graphics.DrawString("--R", PgSettings.printFont, Brushes.Blue, e.MarginBounds.X + e.MarginBounds.Width, nPixelRunTotalLoc)
                End If
                If nSumRows > 0 Then
                    e.Graphics.DrawString("S--", PgSettings.printFont, Brushes.Blue, e.MarginBounds.X - 30,
                                                         nPixelSummaryLoc)
                    e.Graphics.DrawString("--S", PgSettings.printFont, Brushes.Blue, e.MarginBounds.X + e.MarginBounds.Width,
                                                         nPixelSummaryLoc)
                End If
                If WinTableRef.DisplaySettingsTop Or WinTableRef.DisplayLineNo Then
                    e.Graphics.DrawString("pritable" & " (Width=" & (pageMarginWidth).ToString & ", " &
                                      "Height=" & (pageMarginHeight).ToString & " pixel), " &
                                      "Start Y = " & (e.MarginBounds.Top).ToString & ", " &
                                      "Start X = " & (e.PageSettings.Margins.Left).ToString & ", " &
                                      "Y = " & Me.Y.ToString,
                                      PgSettings.printFont, Brushes.Green, e.PageBounds.X, e.PageBounds.Y)
                End If
                '***********************************************************************************
                If WinTableRef.DisplayPixelRuler Then
                    Using rulerFont As New Font("Arial", 8, FontStyle.Italic)
                        Dim LastLine As Integer
                        Dim Top As Integer = e.MarginBounds.Top
                        Dim Bottom As Integer = e.MarginBounds.Height + e.MarginBounds.Top
                        ' Ruler marks every 50 units from the top to the bottom of the margin
                        ' area. If the bottom is not reached exactly, one more mark is added at
                        ' the bottom, so top 100 and height 925 give 100 to 1000 and then 1025.
                        For i As Integer = Top To Bottom Step 50
                            e.Graphics.DrawString("- " & i.ToString, rulerFont, Brushes.Blue, e.MarginBounds.Right, i)
                            LastLine = i
                        Next
                        Dim bMore As Integer = (e.MarginBounds.Height + e.MarginBounds.Top) - LastLine
                        If bMore > 0 Then
                            e.Graphics.DrawString("- " & (LastLine + bMore).ToString, rulerFont, Brushes.Blue, e.MarginBounds.Right, LastLine + bMore)
                        End If
                    End Using
                End If
            End If
            ' The label and GoTo form the row loop: each pass handles row read_line, and the loop
            ' ends either by breaking the page or by moving past the last row.
            If pdDocuTable.Count > 0 Then
L_1:
                If Not read_line > pdDocuTable.Count - 1 Then
                    ' Header rows for a continuation page are drawn before the first row is
                    ' fitted, so the fit check sees the space they used.
                    PrintRepeatedRows(e, pdDocuTable(read_line))
                    Dim curRow As tDocuTbl = pdDocuTable(read_line)
                    ' Records the Y at which this row is placed.
                    curRow.Ydynamic = Me.Y
                    OnVerticalAxisChanged(e, curRow)
                    ' A row that does not fit ends the page before it is drawn. read_line is not
                    ' advanced, so the row opens the next page.
                    If isMyRoomFited(e, curRow) Then
                        'do nothing'
                    Else
                        PrintWhereMorePage(e)
                        e.HasMorePages = True
                        pd_PrintThisPageCompleted(e, pdController)
                        Exit Sub
                    End If


                    ' Tracks groups by GTag. The first tagged row seeds lastGTag with -1 or an
                    ' empty string to match the tag's type, and each change of tag value records
                    ' the new value and the row that starts it.
                    If Not curRow.GTag Is Nothing Then
                        If lastGTag Is Nothing Then
                            If TypeOf curRow.GTag Is Integer Then
                                lastGTag = -1
                            ElseIf TypeOf curRow.GTag Is String Then
                                lastGTag = ""
                            End If
                        End If
                        ' Tags of another type than the current group's are ignored here.
                        If curRow.GTag.GetType Is lastGTag.GetType Then
                            If curRow.GTag <> lastGTag Then
                                If TypeOf lastGTag Is String Then
                                    ' An empty string tag that follows a non-empty one takes over
                                    ' the previous tag, so this row becomes the group's heading
                                    ' row while the group value stays the same.
                                    If IsEmpty(curRow.GTag.ToString) And Not IsEmpty(lastGTag.ToString) Then curRow.GTag = lastGTag
                                End If
                                lastGTag = curRow.GTag
                                lastGTagItem = curRow
                            End If
                        End If
                    End If
                    ' The newest row marked CarryNextPage replaces any earlier one.
                    If curRow.CarryNextPage Then NextPgRepeat_tDocuTbl = curRow

                    If curRow.IsMasterSum Then
                        ' A master sum row forces a page break once Y passes the printable share
                        ' of the margin height. With the numbers above, that is Y > 0.96 * 900 =
                        ' 864 below the top margin. The running total is drawn first. Y and the
                        ' limit both count from the page top.
                        If Y > e.MarginBounds.Top + ((nPercentagePrintableArea / 100) * e.MarginBounds.Height) Then
                            PrintRunningTotal(e, nPixelRunTotalLoc)
                            PrintWhereMorePage(e)
                            e.HasMorePages = True
                            pd_PrintThisPageCompleted(e, pdController)
                            Exit Sub
                        End If
                    End If
                    ' The printed-set check matters when the last row was drawn but the summary
                    ' forced a break. read_line is not advanced then, so the next page would
                    ' otherwise draw that row again.
                    Dim nIndexOfRow As Integer = pdDocuTable.IndexOf(curRow)
                    If Not IsRowPrinted(nIndexOfRow) Then
                        Me.Y = curRow.DrawMe(e, Me.Y, WinTableRef.BottomAlign)
                        RowPrinted(nIndexOfRow, curRow)
                    End If


                    ' On the last row the summary must fit below it. For example, 3 summary rows
                    ' need 60; with the bottom at 1000 and Y at 960 only 40 is left, so the page
                    ' breaks. The running total is drawn on it, and the summary goes to the next
                    ' page.
                    If read_line = pdDocuTable.Count - 1 Then
                        If nSumRows > 0 Then
                            Dim nPixelReqdForSummary As Single = nSumRows * gLINE_HT
                            Dim nPixelAvailable As Integer = (e.MarginBounds.Height + e.MarginBounds.Top) - Me.Y
                            If nPixelAvailable >= nPixelReqdForSummary Then
                                'do nothing
                            Else
                                '**********************************************************************************************************************
                                PrintWhereMorePage(e)
                                e.HasMorePages = True
                                If bHasRunTotal Then PrintRunningTotal(e, nPixelRunTotalLoc)
                                pd_PrintThisPageCompleted(e, pdController)
                                '**********************************************************************************************************************
                                Exit Sub
                            End If
                        End If
                    End If
                    Dim r As PageSettings = e.PageSettings
                    r = Nothing
                    ' Advanced only after the row has been handled, so every early exit above
                    ' leaves the current row to be resumed.
                    read_line += 1
                    ' A row marked NextPage ends the page after itself, unless Y is already past
                    ' the margin area or the row's RowIndex marks it as the last row.
                    If curRow.NextPage Then
                        If Me.Y <= e.PageSettings.Margins.Top + (e.MarginBounds.Height) And curRow.RowIndex < pdDocuTable.Count - 1 Then
                            PrintWhereMorePage(e)
                            e.HasMorePages = True
                            pd_PrintThisPageCompleted(e, pdController)
                            Exit Sub
                        End If
                    Else
                    End If
                    GoTo L_1
                End If
            End If
            ' Reached after the last row: the summary is anchored at the bottom, and then the
            ' vertical lines, page-break text and bottom page number follow.
            PrintSummary(e)
            If Not e.HasMorePages Then
                OnCurPageCompleted(e)
            End If
            If pdDocuTable.Count > 0 Then pdDocuTable(0).DrawPB(e, wPbColor, pdController.IsPreview, WinTableRef.ShowPageBreak) 'Draw page break text, if sufficient space
            If DisplayAutoPgNo2 Then
                AutoPgNumbering(e)
            End If
            ' Ends the job, and resetting read_line lets the next run start from the first row.
            e.HasMorePages = False
            read_line = 0
            If WinTableRef.WaterMark.TopMost Then PaintWaterMark(e)
        End Sub
        ''' <summary>
        ''' Diagnostic mark at the current Y showing Y and the space left to the margin bottom. In
        ''' preview it is drawn when PreviewAtMorePage is set; otherwise it is drawn when
        ''' PrintAtMorePage is set.
        ''' </summary>
        Private Sub PrintWhereMorePage(ByVal e As PrintPageEventArgs)
            If WinTableRef.PreviewAtMorePage And WinTableRef.MyPrintController.IsPreview Then
                e.Graphics.DrawString("E--" & Me.Y.ToString & ", " & (e.MarginBounds.Bottom - Me.Y).ToString, PgSettings.printFont, Brushes.Blue, e.MarginBounds.X - 30, Me.Y)
            Else
                If WinTableRef.PrintAtMorePage Then
                    e.Graphics.DrawString("E--" & Me.Y.ToString & ", " & (e.MarginBounds.Bottom - Me.Y).ToString, PgSettings.printFont, Brushes.Blue, e.MarginBounds.X - 30, Me.Y)
                End If
            End If
        End Sub

        Private Sub PrintDocument_QueryPageSettings(sender As Object, e As QueryPageSettingsEventArgs)
        End Sub
        ''' <summary>
        ''' Decides whether a row fits in the space left on the page. The need is the tallest image
        ''' and the tallest wrapped text among the row's columns, or of the row itself when it has
        ''' no columns. A row that needs no height always fits.
        ''' </summary>
        Private Function isMyRoomFited(ByVal e As PrintPageEventArgs, ByVal i As tDocuTbl) As Boolean
            ' Space left down to the bottom of the margin area, counted from the current Y.
            Dim YRemainForCurPg As Single = e.MarginBounds.Top + e.MarginBounds.Height - Me.Y
            Dim YReqdForMe As Single = 0
            Dim result As Boolean = True
            ' A blank row needs its LineSpaceBefore, plus 20 when that is 0 or less. If it does
            ' not fit and may auto-fit, it shrinks to the remaining space and is marked as
            ' reduced. For example, 30 needed with 15 left becomes 15, so the row fits.
            If i.IsForBlank Then
                YReqdForMe = i.LineSpaceBefore
                Dim nBlankHeightDefault As Integer = 20
                If i.LineSpaceBefore <= 0 Then YReqdForMe += nBlankHeightDefault
                If YReqdForMe > YRemainForCurPg Then
                    ' Changing LineSpaceBefore here alters the row itself, so the reduced height
                    ' is what DrawMe uses.
                    If i.BlankHeightAutoFit Then
                        YReqdForMe = YRemainForCurPg
                        i.LineSpaceBefore = YRemainForCurPg
                        i.IsBlankReduced = i.BlankHeightAutoFit
                    End If
                End If
            Else
                If i.Cols.Count > 0 Then
                    For Each itm As tDocuTbl In i.Cols
                        If Not itm.Image Is Nothing Then
                            ' An auto-fit image's need is capped at the remaining space, so the
                            ' image is cut at the bottom rather than moved to the next page.
                            If itm.ImageHeightAutoFit Then
                                If Not itm.ImageSize.Height <= e.MarginBounds.Height - Me.Y Then
                                    YReqdForMe = e.MarginBounds.Top + e.MarginBounds.Height - Me.Y
                                Else
                                    YReqdForMe = Math.Max(YReqdForMe, itm.ImageSize.Height)
                                End If
                                If YReqdForMe > YRemainForCurPg Then
                                    YReqdForMe = YRemainForCurPg 'let him display now, cut from bottom...
                                End If
                            Else
                                YReqdForMe = Math.Max(YReqdForMe, itm.ImageSize.Height)
                            End If
                        End If
                        ' Text is measured wrapped to the column width W, with the height limited
                        ' to the margin height, so long text counts as several lines.
                        If Not IsEmpty(itm.Text.ToString) Then
                            YReqdForMe = Math.Max(YReqdForMe, e.Graphics.MeasureString(itm.Text.ToString, itm.Font, New SizeF(itm.W, e.MarginBounds.Height), itm.Sf).Height)
                        End If
                    Next
                Else
                    If Not i.Image Is Nothing Then
                        If i.ImageHeightAutoFit Then
                            If Not i.ImageSize.Height <= e.MarginBounds.Height - Me.Y Then
                                YReqdForMe = Math.Max(YReqdForMe, e.MarginBounds.Top + e.MarginBounds.Height - Me.Y)
                            Else
                                YReqdForMe = Math.Max(YReqdForMe, i.ImageSize.Height)
                            End If
                            If YReqdForMe > YRemainForCurPg Then
                                YReqdForMe = YRemainForCurPg 'let him display now, cut from bottom...
                            End If
                        Else
                            YReqdForMe = Math.Max(YReqdForMe, i.ImageSize.Height)
                        End If
                    End If
                    If Not IsEmpty(i.Text.ToString) Then
                        YReqdForMe = Math.Max(YReqdForMe, e.Graphics.MeasureString(i.Text.ToString, i.Font, New SizeF(i.W, e.MarginBounds.Height), i.Sf).Height)
                    End If
                End If
            End If
            ' The row fits when the space left is at least the height it needs.
            If YReqdForMe > 0 Then
                result = (YRemainForCurPg >= YReqdForMe)
                If i.IsForBlank Then
                End If
            End If
            Return result
        End Function
        ''' <summary>
        ''' Closes a page that ends before the last row. It raises the continuation flag, draws the
        ''' vertical lines, and draws the page-break text from the row at read_line. It then draws
        ''' the bottom page number by the same rule PrintPage uses, the text for a further page in
        ''' that row's font, and a top-most watermark. read_line must still index a row.
        ''' </summary>
        Private Sub pd_PrintThisPageCompleted(ByVal e As PrintPageEventArgs, _
                                    ByVal pdController As PrintController)
            IsCurPageCompleted_v = True
            OnCurPageCompleted(e)
            ' The row at read_line is the next one to print, so the page-break text and the font
            ' come from the row that opens the next page.
            Dim ObjNow As tDocuTbl = pdDocuTable(read_line)
            ObjNow.DrawPB(e, wPbColor, pdController.IsPreview, WinTableRef.ShowPageBreak) 'Draw page break text, if sufficient space
            Dim DisplayAutoPgNo2 As Boolean = False
            Select Case PgSettings.AutoPgNo.Align
                Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                    If PgSettings.AutoPgNo.SwithOn Then
                        If PgSettings.AutoPgNo.SkipPage1 Then
                            If pgCount > 1 Then
                                DisplayAutoPgNo2 = True
                            End If
                        Else
                            DisplayAutoPgNo2 = True
                        End If
                    End If
            End Select
            If DisplayAutoPgNo2 Then
                AutoPgNumbering(e)
            End If
            ' Draws the text for a further page in the font of the row that opens the next page.
            PgSettings.DrawPTO(e, ObjNow.Font)
            If WinTableRef.WaterMark.TopMost Then PaintWaterMark(e)
        End Sub
        ''' <summary>
        ''' Y of the running-total band on the latest page; it stays -1 until a page with a running
        ''' total is laid out.
        ''' </summary>
        Private AutoSumTopUsed_v As Integer = -1
        Public ReadOnly Property AutoSumTopUsed() As Integer
            Get
                Return AutoSumTopUsed_v
            End Get
        End Property
        ''' <summary>
        ''' Holds -1 until PrintSummary runs; afterwards it holds the Y reached after the summary
        ''' rows.
        ''' </summary>
        Private SummaryTopUsed_v As Integer = -1
        Public ReadOnly Property SummaryTopUsed() As Integer
            Get
                Return SummaryTopUsed_v
            End Get
        End Property
        ''' <summary>
        ''' Anchors the summary rows to the bottom of the margin area, one gLINE_HT apiece whatever
        ''' height DrawMe reports. For example, top 100, height 900 and 3 rows are drawn at 940, 960
        ''' and 980.
        ''' </summary>
        Private Sub PrintSummary(ByVal e As PrintPageEventArgs)
            Dim nSumRows As Integer = pdSummary.Count
            If nSumRows > 0 Then
                If pdSummary.Count > 0 Then
                    Dim nHowManyLineSpentForSumAndRunTot As Single = nSumRows * gLINE_HT
                    ' Starts the block so that the last row ends exactly at the bottom of the
                    ' margin area.
                    Me.Y = (e.MarginBounds.Height + e.MarginBounds.Top) - nHowManyLineSpentForSumAndRunTot
                    SummaryTopUsed_v = Y
                    '***********************************************
                    Dim YTemp As Integer = Me.Y
                    ' YTemp steps by a fixed line height, so a taller summary row can overlap the
                    ' next one.
                    For Each i As tDocuTbl In pdSummary
                        i.DrawMe(e, YTemp, WinTableRef.BottomAlign)
                        YTemp += gLINE_HT
                    Next
                    ' After the loop, Y is back at the bottom of the margin area, and
                    ' SummaryTopUsed is given that value.
                    Me.Y = YTemp
                    SummaryTopUsed_v = Y
                End If
            End If
        End Sub
        ''' <summary>
        ''' Page numbers already watermarked in this run; it allows at most one watermark per page
        ''' number.
        ''' </summary>
        Private _dWaterMrkPrinted As SortedDictionary(Of Integer, String) = Nothing
        Private Sub PaintWaterMark(ByVal e As PrintPageEventArgs)
            If Not IsEmpty(WinTableRef.SetWaterMark) Then
                ' Page numbers come from pgCount, so the check works per page. The watermark is
                ' centred in the margin area and rotated by the configured angle.
                If Not _dWaterMrkPrinted.ContainsKey(pgCount) Then
                    Dim strWaterMrk As String = WinTableRef.SetWaterMark
                    DrawWaterMarkRotate(e.Graphics, strWaterMrk, WinTableRef.FontDefault,
                        New Point(CInt(e.MarginBounds.Left + e.MarginBounds.Width / 2),
                        CInt(e.MarginBounds.Top + e.MarginBounds.Height / 2)), WinTableRef.WaterMark.RotateAngle)
                    _dWaterMrkPrinted.Add(pgCount, strWaterMrk)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Draws the watermark as an outlined, semi-transparent text path rotated about the centre
        ''' point. The rotation replaces the Graphics transform and is reset at the end, so drawing
        ''' that follows is not rotated.
        ''' </summary>
        Private Sub DrawWaterMarkRotate(ByRef g As Graphics,
                                        ByVal txt As String,
                                        ByVal fnt As Font,
                                        ByVal center As Point,
                                        ByVal angle As Integer)
            Using mat As New System.Drawing.Drawing2D.Matrix()
                ' RotateAt turns the drawing by the given degrees around the centre point rather
                ' than around the origin.
                mat.RotateAt(angle, center)
                g.Transform = mat
                Dim txtSize As Size = g.MeasureString(txt, fnt).ToSize
                Dim txtRect As New Rectangle(CInt(center.X - txtSize.Width / 2 - 16),
                                             CInt(center.Y - txtSize.Height / 2 - 16),
                                             txtSize.Width + 32, txtSize.Height + 32)
                Using sf As New StringFormat
                    sf.LineAlignment = StringAlignment.Center
                    sf.Alignment = StringAlignment.Center

                    Using gp As New System.Drawing.Drawing2D.GraphicsPath()
                        ' The path's em size is the measured text height plus 32, so the watermark
                        ' is drawn larger than the font. Centre alignment in both directions
                        ' places the text's middle at the centre point.
                        gp.AddString(txt,
                                     fnt.FontFamily,
                                     CInt(fnt.Style),
                                     txtSize.Height + 32,
                                     New PointF(center.X, center.Y),
                                     sf)
                        Dim p As PointF() = New PointF() _
                        {
                            New PointF(txtRect.Left, txtRect.Top),
                            New PointF(txtRect.Right, txtRect.Top),
                            New PointF(txtRect.Left, txtRect.Bottom)
                        }
                        ' Fill and outline share the configured alpha, so both are equally
                        ' transparent.
                        Dim alpha As Byte = WinTableRef.WaterMark.Alpha
                        Dim BrushClr As Color = WinTableRef.WaterMark.BrushColor
                        Dim PenColor As Color = WinTableRef.WaterMark.PenColor
                        Using br As New SolidBrush(Color.FromArgb(alpha, BrushClr))
                            g.FillPath(br, gp)
                        End Using
                        Using pen As New Pen(Color.FromArgb(alpha, PenColor))
                            g.DrawPath(pen, gp)
                        End Using
                    End Using
                End Using
                ' Clearing the transform stops the rotation from reaching any drawing that follows
                ' on this page.
                g.ResetTransform()
            End Using
        End Sub
        ''' <summary>
        ''' Draws the watermark stretched rather than rotated. The text path is mapped by a matrix
        ''' from its bounds onto a rectangle 32 units wider and taller than the measured text,
        ''' centred on the given point. It uses fixed light-gray fill and blue outline colours at
        ''' alpha 100, and resets the transform afterwards.
        ''' </summary>
        Private Sub DrawWaterMarkRotateExpanded(ByRef g As Graphics,
                                                ByVal txt As String,
                                                ByVal fnt As Font,
                                                ByVal center As Point,
                                                ByVal angle As Integer)

            Dim txtSize As Size = g.MeasureString(txt, fnt).ToSize
            Dim txtRect As Rectangle = New Rectangle(center.X - txtSize.Width / 2 - 16,
                                         center.Y - txtSize.Height / 2 - 16,
                                         txtSize.Width + 32, txtSize.Height + 32)
            Using sf As New StringFormat()
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center

                Using gp As New System.Drawing.Drawing2D.GraphicsPath()
                    gp.AddString(txt,
                                 fnt.FontFamily,
                                 CInt(fnt.Style),
                                 txtSize.Height + 64,
                                 New PointF(center.X - txtSize.Width / 2 - 16,
                        center.Y - txtSize.Height / 2 - 16),
                                 sf)
                    Dim p As PointF() = New PointF() _
                    {
                    New PointF(txtRect.Left, txtRect.Top),
                    New PointF(txtRect.Right, txtRect.Top),
                    New PointF(txtRect.Left, txtRect.Bottom)
                    }
                    ' A Matrix built from a rectangle and three points maps the rectangle's
                    ' top-left, top-right and bottom-left corners onto those points. The path's
                    ' bounds are therefore scaled to fill txtRect exactly.
                    Using transformation As New System.Drawing.Drawing2D.Matrix(gp.GetBounds, p)
                        g.Transform = transformation
                        Dim alpha As Byte = 100
                        Dim BrushClr As Color = Color.LightGray
                        Dim PenColor As Color = Color.Blue
                        Using br As New SolidBrush(Color.FromArgb(alpha, BrushClr))
                            g.FillPath(br, gp)
                        End Using
                        Using pen As New Pen(Color.FromArgb(alpha, PenColor))
                            g.DrawPath(pen, gp)
                        End Using
                    End Using
                End Using
            End Using
            g.ResetTransform()
        End Sub

        ''' <summary>
        ''' Adds the text to the given path at the origin, with an em size equal to the height of a
        ''' target box. It then sets a transform on the Graphics that maps the path's bounds onto
        ''' that box, a third of the bound's width placed in the middle third at half its height.
        ''' </summary>
        Private Sub MakeTextPath(ByRef path As System.Drawing.Drawing2D.GraphicsPath,
ByRef g As Graphics,
ByVal txt As String, ByVal fnt As Font,
ByVal bound As RectangleF)
            'Make the path.
            Dim sf As New StringFormat
            Dim nHeigh As Single = bound.Height / 4
            ' Immediately replaced below. For example, a bound 300 wide and 400 high at left 0
            ' gives a box at left 100, top 200, width 100 and height 100.
            Dim txt_rect As New RectangleF(bound.Left, (bound.Height + nHeigh) / 2, bound.Width, nHeigh)
            txt_rect = New RectangleF(bound.Left + (bound.Width / 3), bound.Height / 2, bound.Width / 3, nHeigh)
            Dim rct As New Rectangle(CInt(txt_rect.Left), CInt(txt_rect.Top), CInt(txt_rect.Width), CInt(txt_rect.Height))
            Dim p As PointF() = New PointF() _
                      {
                          New PointF(rct.Left, rct.Top),
                          New PointF(rct.Right, rct.Top),
                          New PointF(rct.Left, rct.Bottom)
                      }

            path.AddString(txt, fnt.FontFamily, CInt(fnt.Style), rct.Height,
                         New PointF(0, 0), sf)

            Dim bounds As RectangleF = path.GetBounds()
            ' The matrix maps the path's bounds onto the box, so the text is stretched to fill it
            ' whatever the font's proportions.
            g.Transform = New Matrix(bounds, p)
        End Sub
    End Class
End Namespace
