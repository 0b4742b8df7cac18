' Renders a list of tDosTbl rows onto preview pages and, while doing so, writes the same rows as
' plain text to a file for a DOS printer. DosTablePreview stores the options, opens the text file
' and writes the line-eject and pitch escapes. It then hands off to DosTablePrint, which wires a
' PrintDocument to pd_PrintPage3 and shows either the custom preview form or a preview that a
' timer closes before sending the file to the DOS printer. pd_PrintPage3 runs once per page and
' resumes through read_line and IsCurPageCompleted_v, which persist between calls. On each page it
' writes the repeated header, optional detail title, body rows, optional running total, page break
' and padding lines. The final page adds the summary rows from DosTableRepeat, undoes the pitch,
' writes the eject lines and closes the file.
Imports System.Drawing.Printing

Namespace HisabSys.Reports

Class PrintDosTable : Inherits PrintBase
    ''' <summary>
    ''' Body rows of the report. The list passed to DosTablePreview replaces this one by reference,
    ''' so later changes to that list are seen here.
    ''' </summary>
    Dim pdDosTableLst As List(Of tDosTbl) = New List(Of tDosTbl)
    ''' <summary>
    ''' Rows repeated at the top of a page whenever IsCurPageCompleted_v is True at the start of a
    ''' pd_PrintPage3 call.
    ''' </summary>
    Dim pdDosRepeat As List(Of tDosTbl) = New List(Of tDosTbl)
    ''' <summary>
    ''' Detail title rows, printed after the repeated header only when the first row to be printed
    ''' on the page has DetailBand set.
    ''' </summary>
    Dim pdDetailTitle As List(Of tDosTbl) = New List(Of tDosTbl)
    ''' <summary>
    ''' Summary rows printed once, after the last body row. Their count decides whether they fit on
    ''' the current page or are pushed to a new one.
    ''' </summary>
    Dim pdDosSummary As List(Of tDosTbl) = New List(Of tDosTbl)


    '------------ for each Print Response & Also for User Options ------
    Dim LineEjector_v As Integer = 0 'Int32
    Dim PreviewTextMode_v As Boolean = False
    Dim ShowMarginBoundsInPreview_v As Boolean = False
    Dim LineNoPrint_v As Boolean = False
    Dim FullCompressPrint_vv As Boolean = False
    Dim bPrint_v As Boolean = False
    Dim PageBreakShow_v As Boolean = True
    Dim PageNumberNOfM_v As Boolean = False
    Dim DvgPreviewAlso As Boolean = True
    Dim DvgPreviewInitially As Boolean = False
    Dim HelperRectangleShow_v As Boolean = False
    Dim PreviewZoomAuto_v As Boolean = True
    Dim HelperWidthShow_v As Boolean = False
    Dim UseExternalDGV_v As Boolean = False


    '---------------------- (_) = for each Block of report ; g_ or gElse = Global or highest order
    Dim bHasRunTotal As Boolean = False
    ''' <summary>
    ''' Set True whenever a page is broken. The next pd_PrintPage3 call then starts with the
    ''' repeated header and detail title. It is cleared once the body loop begins.
    ''' </summary>
    Dim IsCurPageCompleted_v As Boolean
    Dim X1, Y As Integer
    '-----DOS----
    Const gLINE_HT As Integer = 20 'Default Line Height
    ''' <summary>
    ''' Height of one text line in the hundredths of an inch used by PrintPageEventArgs bounds (six
    ''' lines per inch). For example, a MarginBounds.Height of 950 gives 950 / 16.66667 = 57 lines.
    ''' </summary>
    Const PG_ONE36thLINE As Single = 16.66667F
    Const DOS_PerMMtoLINE As Double = 0.06 'For StandardSettings only ACT(MM) * This = Lines
    ''' <summary>
    ''' Line count that FillBottomLines pads the text file up to after a running-total page break.
    ''' </summary>
    Const DOS_PgLINE1 As Integer = 36 'Standard Dos for Table
    'Color ColoGrph = the Line Color of Grid
    Dim brNoGrph As Brush = Brushes.Black
    Dim brGrph As Brush = Brushes.RoyalBlue
    Dim coloNoGrph As Color = Color.Black
    Dim coloGrph As Color = Color.RoyalBlue
    ''' <summary>
    ''' Index of the next body row to print. It survives between pd_PrintPage3 calls so a page
    ''' resumes where the previous one stopped, and it is reset to 0 only after the last page.
    ''' </summary>
    Dim read_line As Integer = 0
    Dim nTotalPages As Integer = 0
    ''' <summary>
    ''' Preview dialog and text-file path saved by DosTablePrint so tDosPrint_Tick can close the one
    ''' and print the other.
    ''' </summary>
    Dim pDosRefPREVER As PrintPreviewDialog
    Dim cDosRefTxtFileCreated As String = ""

    Friend ReadOnly Property LineEjector() As Integer
        Get
            Return LineEjector_v
        End Get
    End Property
    ''' <summary>
    ''' Does nothing when pdList is empty or txtFile is empty. Otherwise it copies every option into
    ''' the fields that pd_PrintPage3 reads, because the page handler gets no arguments of its own.
    ''' </summary>
    Friend Sub DosTablePreview(ByVal txtFile As String, ByVal pdList As List(Of tDosTbl), _
                         ByVal PgSettings As tPgSettings, _
                         ByVal nLineEjector As Integer, _
                         Optional ByVal bPrint As Boolean = False, _
                         Optional ByVal bPreviewTextMode As Boolean = False, _
                         Optional ByVal bShowMarginBoundsInPreview As Boolean = False, _
                         Optional ByVal bLineNoPrint As Boolean = False, _
                         Optional ByVal nPitch As eDotPitch = eDotPitch.CPI10, _
                         Optional ByVal bShowPB As Boolean = True, _
                         Optional ByVal bPageNOfM As Boolean = False, _
                         Optional ByVal bDvgPreviewAlso As Boolean = True, _
                          Optional ByVal bDvgPreviewInitially As Boolean = False, _
                          Optional ByVal bHelperRectangleShow As Boolean = False, _
                          Optional ByVal bPreviewZoomAuto As Boolean = True, _
                          Optional ByVal bHasRunTotal As Boolean = False, _
                          Optional ByVal bHelperWidthShow As Boolean = False, _
                          Optional ByVal bUseExternalDgv As Boolean = False)


        If pdList.Count > 0 Then
            If txtFile.Length > 0 Then
                PreviewTextMode_v = bPreviewTextMode 'Preview Mode (Text)
                ShowMarginBoundsInPreview_v = bShowMarginBoundsInPreview
                bPrint_v = bPrint
                LineNoPrint_v = bLineNoPrint
                PageBreakShow_v = bShowPB
                PageNumberNOfM_v = bPageNOfM
                Pitch_v = nPitch
                DvgPreviewAlso = bDvgPreviewAlso
                DvgPreviewInitially = bDvgPreviewInitially
                HelperRectangleShow_v = bHelperRectangleShow
                PreviewZoomAuto_v = bPreviewZoomAuto
                ' The optional argument shadows the field, so Me is needed to store it.
                Me.bHasRunTotal = bHasRunTotal
                HelperWidthShow_v = bHelperWidthShow
                UseExternalDGV_v = bUseExternalDgv

                pdDosTableLst = pdList
                LineEjector_v = nLineEjector
                ' A missing settings object is replaced by a default one so the page handler
                ' always has one to read.
                If PgSettings Is Nothing Then PgSettings = New tPgSettings
                '----OPEN the File in ANSI -------------
                cFileNm = PrintToTextFile.GetCopyFilePath(txtFile)
                FileNoV = FreeFile()
                ' OpenMode.Output creates or truncates the file. FileNoV stays open across all
                ' page callbacks until the last page closes it.
                FileOpen(FileNoV, cFileNm, OpenMode.Output)

                '----- EJECT a Line ----------
                If LineEjector > 0 Then
                    ' Builds one escape sequence per eject count. For example, LineEjector 2 gives
                    ' two copies. Print writes them without a trailing newline.
                    Dim sBlankLine As String = ""
                    For nL As Integer = 0 To LineEjector - 1
                        sBlankLine &= ChrW(27) & "j$"
                    Next
                    FileSystem.Print(FileNoV, sBlankLine)
                End If
                '----SET Pitch in the File-----
                Select Case Pitch_v
                    Case eDotPitch.CPI12 : FileSystem.Print(FileNoV, ChrW(27) & "M!" & ChrW(1))
                    Case eDotPitch.CPI15 : FileSystem.Print(FileNoV, ChrW(27) & "g")
                    Case eDotPitch.CPI17 : FileSystem.Print(FileNoV, ChrW(15))
                End Select

                ' bCustom is passed as Not bPrint, so a non-printing call always takes the custom
                ' preview form. A printing call takes the timer-driven preview.
                DosTablePrint(txtFile, PgSettings, Not bPrint, bPrint)
                ' The last page already closes the file and sets FileNoV to -1. This guard closes
                ' it only when printing stopped before the last page.
                If FileNoV > 0 Then FileClose(FileNoV) : FileNoV = -1

            End If
        End If


    End Sub

    ''' <summary>
    ''' bCustom chooses between the standard preview dialog and frmPRINT_PREVIEW, and bPrint chooses
    ''' the path that prints the text file once preview generation ends. Any exception while setting
    ''' up or showing them is reported in a message box.
    ''' </summary>
    Private Sub DosTablePrint(ByVal txtFile As String, _
                               ByVal PgSettings As tPgSettings, _
                               Optional ByVal bCustom As Boolean = False, _
                               Optional ByVal bPrint As Boolean = False, _
                               Optional ByVal bPrnSettings As Boolean = False)
        If txtFile.Length > 0 Then
            Try
                If PgSettings Is Nothing Then PgSettings = New tPgSettings
                ' Stored for the page handler, which reads the settings without qualification.
                PgSettings_v = PgSettings
                Try

                    Dim pd As New Printing.PrintDocument()
                    pd.DocumentName = txtFile
                    ' pd_PrintPage3 is called once per page until it sets HasMorePages to False.
                    ' pd_BeginPrint and pd_EndPrint come from the base class.
                    AddHandler pd.PrintPage, AddressOf pd_PrintPage3
                    AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                    AddHandler pd.EndPrint, AddressOf pd_EndPrint
                    pd.DefaultPageSettings = Me.PgSettings.PageSettings

                    If Not bPrint Then


                        ' The plain preview dialog is reached only when a caller passes bCustom as
                        ' False. DosTablePreview never does.
                        If Not bCustom Then
                            Using ppd As PrintPreviewDialog = getPrintPreviewDial()

                                ppd.Document = pd
                                If Not Me.PgSettings Is Nothing Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                                ppd.UseAntiAlias = True
                                ppd.ShowDialog()
                            End Using
                        Else
                            Dim frm As frmPRINT_PREVIEW = CustomPreviewer(pd)
                            frm.lblREPORT_TITLE1.Text = Options.WinTitle
                            frm.FilePath = txtFile
                            ' The DOS button takes the place of the hidden graphic Print button,
                            ' so this form can print only the text output.
                            frm.btnDOS.Location = frm.BtnPrint.Location
                            frm.btnDOS.Visible = Not Me.PgSettings.HideDosPrnButton
                            frm.BtnPrint.Visible = False
                            frm.ChkShowPrinter1.Visible = False
                            frm.chkDvg.Visible = DvgPreviewAlso
                            frm.bDvgChkInit = DvgPreviewInitially
                            If PreviewZoomAuto_v Then PgSettings.PreviewZoom = ePreviewZoom.Auto
                            ' Must be assigned before ShowDialog, because the form reads it while
                            ' showing.
                            frm.PgSettings = PgSettings '<--- Very Important if we show THEN SET here
                            If Not Me.PgSettings Is Nothing Then _
                                pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                            frm.PrnRepoTypUsed = etPrnRepoTypUsed.TextFile
                            If UseExternalDGV_v Then
                                ' Takes the grid from the first body row. DosTablePreview only
                                ' gets here when the list has at least one row.
                                frm.oDVG = pdDosTableLst(0).DosTable.oDVG
                            End If

                            frm.ShowDialog()
                            ' Copies back whether the user printed from the form, before the form
                            ' is disposed.
                            Me.PgSettings.Printed = frm.PgSettings.IsPrinted
                            frm.Dispose()
                            ' After the form closes, both the original file and its copy path are
                            ' deleted. A failed delete is silently ignored.
                            If IO.File.Exists(txtFile) Then
                                Try
                                    IO.File.Delete(txtFile)
                                Catch ex As Exception
                                End Try
                            End If
                            Dim sTmpFile As String = txtFile
                            sTmpFile = PrintToTextFile.GetCopyFilePath(sTmpFile)
                            If IO.File.Exists(sTmpFile) Then
                                Try
                                    IO.File.Delete(sTmpFile)
                                Catch ex4 As Exception
                                End Try
                            End If
                            frm = Nothing
                        End If

                    Else
                        ' When the DOS printer is not ready, nothing is shown or printed and no
                        ' message appears here.
                        If Printer.IsDosPrinterReady(True) Then
                            Using ppd As PrintPreviewDialog = getPrintPreviewDial()
                                ppd.Document = pd
                                If Not Me.PgSettings Is Nothing Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize
                                ppd.UseAntiAlias = True
                                pDosRefPREVER = ppd

                                cDosRefTxtFileCreated = PrintToTextFile.GetCopyFilePath(txtFile)
                                ' The timer ticks while ShowDialog blocks. tDosPrint_Tick closes
                                ' the dialog once printing has ended and then prints the copy
                                ' file.
                                Dim closeTimer As New Timer
                                closeTimer.Enabled = True
                                AddHandler closeTimer.Tick, AddressOf tDosPrint_Tick
                                ppd.ShowDialog()
                            End Using

                        End If
                    End If


                Finally

                End Try
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Does not exist the file: " & txtFile, "Print Preview [DosTable]")
        End If
    End Sub

    ''' <summary>
    ''' Each argument replaces the stored list. Passing an empty list removes that section from the
    ''' report.
    ''' </summary>
    Friend Sub DosTableRepeat(ByVal pdList As List(Of tDosTbl), _
                        ByVal pdDetailTitleList As List(Of tDosTbl), _
                        ByVal pdSummaryList As List(Of tDosTbl))
        If pdList.Count >= 0 Then pdDosRepeat = pdList
        If pdDetailTitleList.Count >= 0 Then pdDetailTitle = pdDetailTitleList
        If pdSummaryList.Count >= 0 Then pdDosSummary = pdSummaryList
    End Sub

    Protected Overrides Sub pd_PrintPage3(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' pgCount is the running page number. Both the preview form's counter and the choice to
        ' skip the page number on page 1 depend on it.
        pgCount += 1
        PrintBase.RefPreviewForm.SetPgCount(pgCount)
        '*** requirement to be modified only after each print page initiation. Otherwise wrong page no occurs.
        If HisabSys.SystemData.Master.z_user = False Then brGrph = brNoGrph : coloGrph = coloNoGrph


        ' Late-bound access to the PrintDocument that raised the event. It tells preview rendering
        ' apart from real printing, which alone controls the red marker text.
        Dim isPreview As Boolean = sender.PrintController.IsPreview

        Dim intCounter As Integer = 0
        Dim SngPageHeight As Single = 0
        Dim sngLeft As Single = e.MarginBounds.Left
        Dim sngTop As Single = 0.0F
        Dim sngSpacing As Single = e.MarginBounds.Top
        Dim aRecord As String
        Dim sFormat3 As StringFormat = New StringFormat()
        ' Printable width and height in hundredths of an inch. actW is shown as "PW=" in preview,
        ' and actH places the running-total line.
        Dim actW As Integer = sender.DefaultPageSettings.PaperSize.Width - _
                              sender.DefaultPageSettings.Margins.Left - _
                              sender.DefaultPageSettings.Margins.Right

        Dim actH As Integer = sender.DefaultPageSettings.PaperSize.Height - _
                              sender.DefaultPageSettings.Margins.Top - _
                              sender.DefaultPageSettings.Margins.Bottom

        SngPageHeight = e.MarginBounds.Height / PG_ONE36thLINE
        ' CInt rounds to the nearest whole line. For example, 57.4 becomes 57. That value limits
        ' how many lines fit on this page.
        SngPageHeight = CInt(SngPageHeight) 'To remove fraction
        LinesPerPage_v = CInt(SngPageHeight) 'For future each Call Back
        ' Lines covered by the top and bottom margins. For example, a top margin of 100 gives 6
        ' lines, which are written as blank lines so the text file matches the physical page.
        Dim nStart As Integer = CInt(e.MarginBounds.Top / PG_ONE36thLINE)
        Dim nBottom As Integer = CInt((e.PageBounds.Bottom - e.MarginBounds.Bottom) / PG_ONE36thLINE)
        '-----AutoPgn Option insert --------
        Dim nLines2Subtract As Integer = 0
        Dim nLinesUsed As Integer = 0
        '-------------------------------
        Dim cntr As Integer = 0
        '------------ For MArker to find ht of page. In Actual stuffs this should not exist.
        If LineNoPrint_v AndAlso isPreview Then
            ' Preview-only ruler that numbers every line of the paper in red from the top edge.
            For nMarkLineH As Integer = 0 To (e.PageSettings.PaperSize.Height / PG_ONE36thLINE)
                e.Graphics.DrawString((nMarkLineH + 1).ToString & " >", Me.PgSettings.printFont, Brushes.Red, _
                                      e.PageBounds.Left, nMarkLineH * PG_ONE36thLINE, sFormat3)
                cntr = nMarkLineH
            Next
        End If
        ' Equals Ceiling(rows / lines per page), ignoring headers and summary. For example, 130
        ' rows on a 57-line page gives 3.
        Dim nReportPageSize As Integer = Math.Ceiling((pdDosTableLst.Count * PG_ONE36thLINE) / (SngPageHeight * PG_ONE36thLINE))
        nTotalPages = nReportPageSize
        '------------ For MArker to find ht of page. In Actual stuffs this should not exist.
        If ShowMarginBoundsInPreview_v AndAlso isPreview Then
            'The Actual Margin Bounds or Usable
            e.Graphics.DrawRectangle(Pens.DarkGray, e.MarginBounds)
        End If
        '--------------------
        Dim pdd As Integer = pdDosSummary.Count
        Dim curlineOnPg As Integer = 0
        ' Two lines are held back at the page foot for the running-total line and the line drawn
        ' with it. Without running totals nothing is reserved.
        Dim AllBlockToadd As Integer = 2 '<--- Records Total / Line draw
        If bHasRunTotal = False Then AllBlockToadd = 0
        '--------------------
        Dim bRunTotalDone As Boolean = False
        Dim isPgNoAbovePageBreak As Boolean = False
        ' A top-aligned page number is flagged only when auto numbering is on. SkipPage1 delays it
        ' until pgCount exceeds 1.
        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, _
                 eAutoPgnoAlign.TopCenter, _
                 eAutoPgnoAlign.TopRight

                If PgSettings.AutoPgNo.SwithOn Then
                    If PgSettings.AutoPgNo.SkipPage1 = True Then
                        If pgCount > 1 Then isPgNoAbovePageBreak = True
                    Else
                        isPgNoAbovePageBreak = True
                    End If

                End If
        End Select

        ' Same test for bottom alignment. When this flag is set, one extra line is reserved at the
        ' foot of every page for the number.
        Dim isPgNoBelowPageBreak As Boolean = False
        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.BottomLeft, _
                 eAutoPgnoAlign.BottomCenter, _
                 eAutoPgnoAlign.BottomRight

                If PgSettings.AutoPgNo.SwithOn Then
                    If PgSettings.AutoPgNo.SkipPage1 = True Then
                        If pgCount > 1 Then isPgNoBelowPageBreak = True
                    Else
                        isPgNoBelowPageBreak = True
                    End If

                End If
        End Select

        '----------- TextMode printing will not work -------
        Dim dsZ As String = "G" 'Using it for Graph Mode ON
        ' Preview label letter: T for text mode, G for graphic.
        If PreviewTextMode_v Then dsZ = "T" 'Turn Indicative TEXT Mode
        '-----------------------------------------------------

        '***********Print First Line Again*******************
        If isPreview Then
            Using fntMode As New Font(PgSettings.printFont.FontFamily, PgSettings.printFont.Size * 1.25)
                ' Preview-only label, for example "(G)12cpi". CPI10 gives just "(G)" and CPI17
                ' gives "(G)cmp".
                e.Graphics.DrawString("(" & dsZ & ")" + IIf(Pitch_v = eDotPitch.CPI12, "12cpi", _
                      IIf(Pitch_v = eDotPitch.CPI15, "15cpi", _
                      IIf(Pitch_v = eDotPitch.CPI17, "cmp", ""))), _
                      fntMode, Brushes.Red, _
                      e.PageBounds.Left + 17, 0 * PG_ONE36thLINE, sFormat3)
            End Using
            If HisabSys.SystemData.Master.z_user Then
                Using fntPw As New Font(PgSettings.printFont.FontFamily, PgSettings.printFont.Size)
                    e.Graphics.DrawString("PW=" & actW.ToString, _
                      fntPw, Brushes.Red, _
                      e.PageBounds.Left + 17, 20, sFormat3)
                End Using
            End If
        End If

        '*****************************************************

        Dim IsPageNoPrinted_v As Integer = 0
        ' Y position for the running total: bottom of the printable area minus two line heights,
        ' and minus a third when the page number sits at the bottom. For example, with actH 950
        ' and top margin 100, this gives 1010, or 990 with a bottom page number.
        If bHasRunTotal Then IsPageNoPrinted_v = actH + e.PageSettings.Margins.Top - gLINE_HT - gLINE_HT - IIf(isPgNoBelowPageBreak, gLINE_HT, 0)

        '--------------------------Page Start.............................
        Dim nLine As Integer
        ' With no body rows, the page goes straight to the summary and padding.
        If pdDosTableLst.Count > 0 Then
            ' Blank lines go only to the text file. Drawing is already offset by MarginBounds.Top
            ' through sngSpacing.
            If nStart > 0 Then
                For nLine = 1 To nStart
                    curlineOnPg = nLine
                    FeedBlankLineToTextFile(nLine)
                Next
            End If

            '----- AutoPgno Call 1: @Start ABOVE Page Break -----
            Select Case PgSettings.AutoPgNo.Align
                Case eAutoPgnoAlign.TopLeft, _
                     eAutoPgnoAlign.TopCenter, _
                     eAutoPgnoAlign.TopRight
                    ' A top-aligned page number uses the lines AutoPgNumbering returns. Each
                    ' counter advances by that amount: intCounter is the drawn row offset,
                    ' nLinesUsed is checked against page height, and curlineOnPg is the text-file
                    ' line including the top margin.
                    nLines2Subtract = AutoPgNumbering(e, False, 0, 0)
                    intCounter += nLines2Subtract
                    nLinesUsed += nLines2Subtract
                    curlineOnPg += nLines2Subtract

            End Select

            '************************ Print Repeated Header ************************
            If IsCurPageCompleted_v Then 'FirstTime or AfterSummary FirstDtlLine
                ' Each header row is drawn on the page, written to the text file and optionally
                ' copied to the grid. Each row takes one line on all three counters.
                If pdDosRepeat.Count > 0 Then
                    For Each pd As tDosTbl In pdDosRepeat
                        aRecord = pd.GetExpression(True) '**** Make Text for Printing
                        sngTop = sngSpacing + intCounter * PG_ONE36thLINE 'calc new pos
                        If PreviewTextMode_v Then
                            e.Graphics.DrawString(aRecord, pd.GetFont(), Brushes.Black, sngLeft, sngTop, New StringFormat())
                        Else 'Photographic
                            sngTop = pd.DrawMe(e, sngTop, coloGrph)
                            If HelperWidthShow_v Then _
                                     e.Graphics.DrawString(pd.Tag & " >", Me.PgSettings.printFont, Brushes.Teal, _
                                                             e.PageBounds.Left, (curlineOnPg) * PG_ONE36thLINE, sFormat3)
                        End If '**** Draw in Gr Obj IF Preview  '**** Else In Printing Exec.For All
                        PrintLine(FileNoV, pd.GetExpression(False))
                        If UseExternalDGV_v Then pd.ToDgv()
                        intCounter += 1
                        nLinesUsed += 1
                        curlineOnPg += 1
                    Next

                End If

            End If

            ' Resumes at read_line rather than 0, so each page continues the body from where the
            ' previous page broke.
            Do While read_line <= pdDosTableLst.Count - 1 'read_line Is because of more than 1 page Print to be done

                '************************** Print Detail Block Title *********************
                If IsCurPageCompleted_v Then
                    ' The title is added only when the row that opens the page is a detail-band
                    ' row.
                    If pdDetailTitle.Count > 0 _
                    AndAlso pdDosTableLst(read_line).DetailBand Then
                        For Each pd As tDosTbl In pdDetailTitle
                            aRecord = pd.GetExpression(True) '**** Make Text for Printing
                            sngTop = sngSpacing + intCounter * PG_ONE36thLINE 'calc new pos
                            If PreviewTextMode_v Then
                                e.Graphics.DrawString(aRecord, pd.GetFont(), Brushes.Black, sngLeft, sngTop, New StringFormat())
                            Else 'Photographic 
                                sngTop = pd.DrawMe(e, sngTop, coloGrph)
                                If HelperWidthShow_v Then _
                                    e.Graphics.DrawString(pd.Tag & " >", Me.PgSettings.printFont, Brushes.LightSeaGreen, _
                                                    e.PageBounds.Left, (curlineOnPg) * PG_ONE36thLINE, sFormat3)
                            End If '**** Draw in Gr Obj IF Preview  '**** Else In Printing Exec.For All
                            PrintLine(FileNoV, pd.GetExpression(False))
                            If UseExternalDGV_v Then pd.ToDgv()
                            intCounter += 1
                            nLinesUsed += 1
                            curlineOnPg += 1
                        Next

                    End If
                    IsCurPageCompleted_v = False 'After 1st line FILLED Complete=FALSE REALLY
                End If


                '----------PRINT A LINE FOR Rec Text
                If IsValidLineUsed(nLinesUsed) Then

                    sngTop = sngSpacing + intCounter * PG_ONE36thLINE 'calc new pos

                    If bHasRunTotal Then
                        ' Fires when the rows drawn, plus the reserved total lines, plus one for a
                        ' bottom page number, exactly fill the page. For example, with 57 lines
                        ' and a bottom page number it fires at intCounter 54.
                        If intCounter + AllBlockToadd + IIf(isPgNoBelowPageBreak, 1, 0) = SngPageHeight Then
                            Dim pi As tDosTbl = pdDosTableLst(read_line - 1)
                            If Not (pi.IsMasterSum) Then pi = pdDosTableLst(read_line - 1)
                            ' The running total is printed only when the row just printed is a
                            ' master-sum row. Otherwise the row is printed normally.
                            If pi.IsMasterSum Then

                                ' DrawSum draws the total at the foot position computed earlier.
                                ' TextFile_Sum writes it to the text file. Two lines are counted
                                ' for it.
                                Y = pi.DrawSum(e, IsPageNoPrinted_v, pi, coloGrph)
                                intCounter += 1
                                nLinesUsed += 1
                                curlineOnPg += 1
                                pi.TextFile_Sum(FileNoV)
                                If UseExternalDGV_v Then
                                    pi.ToDgv(pi.Replicate)
                                    pi.ToDgv(pi.GetExpressionSum(True))
                                End If

                                bRunTotalDone = True

                                intCounter += 1
                                nLinesUsed += 1
                                curlineOnPg += 1

                                '-----AutoPgno Call: At End BELOW i.e. Last LINE+SUMMARY  & ABOVE Page Break -
                                If isPgNoBelowPageBreak Then
                                    nLines2Subtract = AutoPgNumbering(e, False, 0, 0)
                                    intCounter += nLines2Subtract
                                    nLinesUsed += nLines2Subtract
                                    curlineOnPg += nLines2Subtract
                                End If

                                'Print PAGE BREAK LINE
                                PrintPageBreak(sender, e)
                                ' Pads the text file up to DOS_PgLINE1 lines rather than by
                                ' nBottom.
                                If nBottom > 0 Then
                                    Dim sps As Integer = FillBottomLines(curlineOnPg)
                                    intCounter += sps
                                    nLinesUsed += sps
                                    curlineOnPg += sps
                                End If
                                ' Exits before read_line advances, so the current row opens the
                                ' next page after the repeated header.
                                IsCurPageCompleted_v = True 'INIT NEXT LINE 1 is Written a Line after
                                e.HasMorePages = True
                                Exit Sub
                            End If

                        End If



                    End If
                    '-------------------------------------------------------
                    '--AutoPgno Call: When Needs to print above page break
                    If isPgNoBelowPageBreak Then
                        ' With a bottom page number, it is written when exactly one line remains
                        ' before the page height.
                        If nLinesUsed + 1 = SngPageHeight Then
                            nLines2Subtract = AutoPgNumbering(e, False, 0, 0)
                            intCounter += nLines2Subtract
                            nLinesUsed += nLines2Subtract
                            curlineOnPg += nLines2Subtract
                        End If
                    End If

                    '***************************FILL ROWS***************************
                    If nLinesUsed = SngPageHeight Then
                        'Print PAGE BREAK LINE
                        PrintPageBreak(sender, e)

                        ' Page full. Marking it complete makes the next call print the headers
                        ' first. Exiting before read_line advances carries the current row to that
                        ' page.
                        IsCurPageCompleted_v = True 'INIT NEXT LINE 1 is Written a Line after
                        e.HasMorePages = True

                        ' Writes one blank line per bottom-margin line so the next page starts at
                        ' the correct physical line.
                        If nBottom > 0 Then
                            Dim sps As Integer = nBottom
                            For j As Integer = 1 To sps
                                intCounter += 1
                                nLinesUsed += 1
                                curlineOnPg += 1
                                FeedBlankLineToTextFile(curlineOnPg)
                            Next
                        End If
                        Exit Sub '************************** The Return of Function
                    End If
                    Dim pd As tDosTbl = pdDosTableLst(read_line)

                    aRecord = pd.GetExpression(True) '**** Make Text for Printing
                    sngTop = sngSpacing + intCounter * PG_ONE36thLINE 'calc new pos
                    If PreviewTextMode_v Then
                        ' Text preview mode draws the row in black instead of the grid colour. The
                        ' text file gets the same output either way.
                        pd.DrawMe(e, sngTop, Color.Black)
                    Else 'Photographic 
                        sngTop = pd.DrawMe(e, sngTop, coloGrph)
                        If HelperWidthShow_v Then _
                               e.Graphics.DrawString(pd.Tag & " >", Me.PgSettings.printFont, Brushes.Purple, _
                                                       e.PageBounds.Left, (curlineOnPg) * PG_ONE36thLINE, sFormat3)
                    End If '**** Draw in Gr Obj IF Preview  '**** Else In Printing Exec.For All
                    PrintLine(FileNoV, pd.GetExpression(False))
                    If UseExternalDGV_v Then pd.ToDgv()
                    intCounter += 1
                    nLinesUsed += 1
                    curlineOnPg += 1
                End If

                read_line += 1
            Loop


        End If
        '----------- End Of Main Report Print  --------
        'Also print LAST Line Total here
        If pdd > 0 Then

            ' Checks whether the summary, plus an optional page-number line, still fits. For
            ' example, 52 used + 5 summary + 1 = 58 > 57 forces a new page. Because read_line is
            ' already past the end, the next call prints only the header and the summary.
            If nLinesUsed + pdd + IIf(isPgNoBelowPageBreak, 1, 0) > LinesPerPage Then
                ' Blank lines needed to finish this page and its bottom margin in the text file,
                ' less one when the page-number line is written inside the loop.
                Dim pdd22 As Integer = LinesPerPage - nLinesUsed + nBottom - IIf(isPgNoBelowPageBreak, 1, 0)
                PrintPageBreak(sender, e) : IsCurPageCompleted_v = True : e.HasMorePages = True
                If pdd22 > 0 Then
                    For nL As Integer = 1 To pdd22
                        intCounter += 1
                        nLinesUsed += 1
                        curlineOnPg += 1

                        FeedBlankLineToTextFile(curlineOnPg)
                        If isPgNoBelowPageBreak Then
                            If nLinesUsed + 1 = LinesPerPage Then
                                nLines2Subtract = AutoPgNumbering(e, False, 0, 0)
                                intCounter += nLines2Subtract
                                nLinesUsed += nLines2Subtract
                                curlineOnPg += nLines2Subtract
                            End If
                        End If
                    Next
                End If
                Exit Sub
            Else '<--- So as never to remain the last line empty
                ' Pushes the summary to the page foot. For example, with 57 lines, 5 summary rows
                ' and a bottom page number, padding stops at 51. The test at 531 guarantees
                ' nLinesUsed never starts above this target.
                While nLinesUsed <> LinesPerPage - pdd - IIf(isPgNoBelowPageBreak, 1, 0)
                    intCounter += 1
                    nLinesUsed += 1
                    curlineOnPg += 1
                    FeedBlankLineToTextFile(curlineOnPg)
                End While
            End If
        End If
        ' Summary rows take one line each. With no summary, nothing is written here.
        For Each pdw As tDosTbl In pdDosSummary
            sngTop = sngSpacing + intCounter * PG_ONE36thLINE 'calc new pos
            If PreviewTextMode_v Then
                pdw.DrawMe(e, sngTop, Color.Black)
            Else 'Photographic 
                sngTop = pdw.DrawMe(e, sngTop, coloGrph)
                If HelperWidthShow_v Then _
                    e.Graphics.DrawString(pdw.Tag & " >", Me.PgSettings.printFont, Brushes.Teal, _
                                            e.PageBounds.Left, (curlineOnPg) * PG_ONE36thLINE, sFormat3)
            End If '**** Draw in Gr Obj IF Preview  '**** Else In Printing Exec.For All
            PrintLine(FileNoV, pdw.GetExpression(False))
            If UseExternalDGV_v Then pdw.ToDgv()
            intCounter += 1
            nLinesUsed += 1
            curlineOnPg += 1
        Next
        '-------------------------------

        If LinesPerPage - nLinesUsed > 0 Then
            For nLastLine As Integer = 1 To LinesPerPage - nLinesUsed
                nLinesUsed += 1
                curlineOnPg += 1
                If LinesPerPage = nLinesUsed Then
                    If isPgNoBelowPageBreak Then
                        AutoPgNumbering(e, False, 0, 0)
                    Else
                        If LineNoPrint_v Then
                            PrintLine(FileNoV, curlineOnPg.ToString)
                        Else
                            PrintLine(FileNoV, "")
                        End If
                        If UseExternalDGV_v Then pdDosTableLst(0).ToDgvNul()
                    End If
                Else
                    If LineNoPrint_v Then
                        PrintLine(FileNoV, curlineOnPg.ToString)
                    Else
                        PrintLine(FileNoV, "")
                    End If
                    If UseExternalDGV_v Then pdDosTableLst(0).ToDgvNul()

                End If
            Next
        End If


        ' The closing break and bottom-margin lines complete the physical page in the text file.
        PrintPageBreak(sender, e)
        If nBottom > 0 Then
            For nRemainL As Integer = 1 To nBottom
                curlineOnPg += 1
                If LineNoPrint_v Then
                    PrintLine(FileNoV, curlineOnPg.ToString)
                Else
                    PrintLine(FileNoV, "")
                End If
                If UseExternalDGV_v Then pdDosTableLst(0).ToDgvNul()
            Next

        End If

        ' Undoes the pitch escape written by DosTablePreview, so CPI10 again writes nothing.
        Select Case Pitch_v
            Case eDotPitch.CPI12
                FileSystem.Print(FileNoV, ChrW(27) & "P")
            Case eDotPitch.CPI15 : FileSystem.Print(FileNoV, ChrW(27) & "@")
            Case eDotPitch.CPI17 : FileSystem.Print(FileNoV, ChrW(18))
        End Select
        If LineEjector > 0 Then
            ' Writes one escape-plus-linefeed line per eject count.
            For i As Integer = 0 To LineEjector - 1 : PrintLine(FileNoV, ChrW(27) & vbLf) : Next
        End If

        e.HasMorePages = False
        ' Resetting read_line lets a second run over the same document, such as printing after
        ' preview, start from the first row.
        read_line = 0
        FileClose(FileNoV)
        FileNoV = -1

    End Sub

    Private Function FillBottomLines(ByVal nCurrentlyUsedLine As Integer) As Integer
        FillBottomLines = 0
        If DOS_PgLINE1 - nCurrentlyUsedLine > 0 Then
            For i As Integer = 1 To DOS_PgLINE1 - nCurrentlyUsedLine
                FillBottomLines += 1
                FeedBlankLineToTextFile(FillBottomLines)
            Next
        End If
    End Function

    ''' <summary>
    ''' Writes one empty line, or its line number when LineNoPrint_v is set. With bAddToNextLine the
    ''' number is one higher. A grid row is added through the first body row, so grid output needs
    ''' at least one body row.
    ''' </summary>
    Private Sub FeedBlankLineToTextFile(ByVal nAtThisLine As Integer, Optional ByVal bAddToNextLine As Boolean = False)
        If bAddToNextLine Then nAtThisLine += 1
        If LineNoPrint_v Then
            PrintLine(FileNoV, nAtThisLine.ToString)
        Else
            PrintLine(FileNoV, "")
        End If
        If UseExternalDGV_v Then pdDosTableLst(0).ToDgvNul()
    End Sub

    Private Sub PrintPageBreak(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If PageBreakShow_v = True Then
            Dim nStart As Integer = CInt(e.MarginBounds.Top / PG_ONE36thLINE)
            Dim sFormat As StringFormat = New StringFormat()
            If sender.PrintController.IsPreview = True Then
                e.Graphics.DrawString(Options.PageBreakText, Me.PgSettings.printFont, _
                                      Brushes.Black, e.PageBounds.Left, (nStart + LinesPerPage - 1) * PG_ONE36thLINE, _
                                      sFormat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticks do nothing until bEndPrint is set. After that, the timer stops, the preview closes,
    ''' and the _x file is sent to DOS printing and deleted. A printing error is shown; a delete error is swallowed.
    ''' </summary>
    Private Sub tDosPrint_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If bEndPrint Then
            ' Closing the dialog lets ShowDialog in DosTablePrint return, so DosTablePreview can
            ' go on and close the file handle.
            pDosRefPREVER.Close()
            sender.Enabled = False
            If IO.File.Exists(cDosRefTxtFileCreated) Then
                Try
                    TextFile.PrintDos(cDosRefTxtFileCreated, True)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            End If
            If IO.File.Exists(cDosRefTxtFileCreated) Then
                Try
                    IO.File.Delete(cDosRefTxtFileCreated)
                Catch ex As Exception
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' True while the count is at or below LinesPerPage, so the line that exactly fills the page
    ''' still counts as valid.
    ''' </summary>
    Private Function IsValidLineUsed(ByVal nLinesUsed As Integer) As Boolean
        If nLinesUsed <= LinesPerPage Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Numbers rows and their columns by position and pushes the current pitch and helper-rectangle
    ''' flag into them. bHasRunTotal turns on at the first master-sum row and is never cleared here.
    ''' </summary>
    Private Sub ResetDosIndex(ByVal pdList As List(Of tDosTbl))
        For i As Integer = 0 To pdList.Count - 1
            pdList(i).Index = i : pdList(i).Pitch = Pitch_v : pdList(i).HelperRectangleShow = HelperRectangleShow_v
            If Not bHasRunTotal Then bHasRunTotal = pdList(i).IsMasterSum
            If pdList(i).Cols.Count > 0 Then
                For j As Integer = 0 To pdList(i).Cols.Count - 1
                    pdList(i).Cols(j).Index = j : pdList(i).Cols(j).Pitch = Pitch_v
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the given number of empty lines. It is skipped when the count or the file number is
    ''' not positive.
    ''' </summary>
    Private Sub addMarginFillLinesToFile(ByVal no As Integer, ByVal nFileNo As Integer)
        If no > 0 AndAlso nFileNo > 0 Then
            For i As Integer = 1 To no : PrintLine(nFileNo, "") : Next
        End If
    End Sub
End Class
End Namespace
