Imports System.Drawing.Printing

Namespace HisabSys.Reports
Friend Class PrintDocuTable : Inherits PrintBase

    ''' <summary>
    ''' Set only by DocuTableInit. While this is False, DocuTable returns an empty PrintDocument
    ''' without attaching handlers.
    ''' </summary>
    Dim IsDocuTableOpened As Boolean = False
    ''' <summary>
    ''' Body rows, drawn in order by pd_PrintPage3 starting at index read_line.
    ''' </summary>
    Dim pdDocuTable As New List(Of tDocuLines)
    ''' <summary>
    ''' Rows redrawn at the top of every page that follows a page break. They are not drawn on the
    ''' first page, because IsCurPageCompleted_v starts False.
    ''' </summary>
    Dim pdRepeat As New List(Of tDocuLines)
    ''' <summary>
    ''' Latches to True in ResetWinIndex once any normalized row reports IsMasterSum, and this class
    ''' never sets it back to False.
    ''' </summary>
    Dim bHasRunTotal As Boolean = False 'Flag to check for (M)ster sum/total
    Dim pdSummary As New List(Of tDocuLines) 'List data of Docu Summary Section

    ''' <summary>
    ''' Vertical step added before each row is drawn. Wrapped cells add height beyond this first
    ''' line.
    ''' </summary>
    Const gLINE_HT As Integer = 20
    ''' <summary>
    ''' True from a page break until the following page has drawn the repeat rows.
    ''' </summary>
    Dim IsCurPageCompleted_v As Boolean
    Dim X1 As Integer, Y As Integer 'Co-ord used for Printing and Win.Index tracking
    ''' <summary>
    ''' Index of the next body row to draw. It is kept across PrintPage events and reset to 0 when
    ''' the last page finishes.
    ''' </summary>
    Private read_line As Integer = 0 '#Strong Props


    ''' <summary>
    ''' A Nothing argument is replaced with default page settings before it is stored.
    ''' </summary>
    Public Sub DocuTableInit(PgSettings As tPgSettings)
        If PgSettings Is Nothing Then PgSettings = New tPgSettings
        PgSettings_v = PgSettings
        pdDocuTable.Clear() : pdRepeat.Clear()
        IsDocuTableOpened = True
    End Sub

    ''' <summary>
    ''' Normalizes every row of a queue and records whether any row is a master sum.
    ''' </summary>
    Private Sub ResetWinIndex(pdList As List(Of tDocuLines))
        For lp As Integer = 0 To pdList.Count - 1
            pdList(lp).Normalize()
            If bHasRunTotal = False Then bHasRunTotal = pdList(lp).IsMasterSum
        Next

    End Sub


    ''' <summary>
    ''' Shows the rows in the custom previewer when bPrint is False. Otherwise it prints directly,
    ''' first offering a PrintDialog when bPrnSettings is True and keeping the dialog's settings
    ''' only on OK. Errors are shown in a message box, and the PrintDocument is returned either way.
    ''' </summary>
    Public Function DocuTable(Optional ByVal bPrint As Boolean = False, Optional ByVal bPrnSettings As Boolean = False) As Printing.PrintDocument

        Dim pd As New Printing.PrintDocument()
        If Not IsDocuTableOpened Then
            Return pd
        End If
        ' Each queue is normalized again at print time, after all rows are queued, which also
        ' refreshes bHasRunTotal.
        ResetWinIndex(pdDocuTable)
        ResetWinIndex(pdRepeat)
        ResetWinIndex(pdSummary)

        Try
            pd.DocumentName = myPrnDoc

            ' Handlers are attached before preview or print, so rendering in either path runs
            ' pd_PrintPage3.
            AddHandler pd.PrintPage, New Printing.PrintPageEventHandler(AddressOf pd_PrintPage3)
            AddHandler pd.BeginPrint, New Printing.PrintEventHandler(AddressOf pd_BeginPrint)
            AddHandler pd.EndPrint, New Printing.PrintEventHandler(AddressOf pd_EndPrint)

            pd.DefaultPageSettings = PgSettings.PageSettings

            ' Preview path: the previewer is shown modally and disposed once it closes.
            If Not bPrint Then
                With CustomPreviewer(pd)
                    .lblREPORT_TITLE1.Text = Options.WinTitle
                    .FilePath = ""
                    .btnDOS.Visible = False
                    .PgSettings = PgSettings
                    If Not PgSettings Is Nothing Then
                        pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
                    End If
                    .PrnRepoTypUsed = etPrnRepoTypUsed.Docu
                    .ShowDialog() : .Dispose()
                End With
            Else
                If Not PgSettings Is Nothing Then
                    pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize
                End If
                If bPrnSettings Then
                    With New PrintDialog
                        .PrinterSettings = pd.PrinterSettings
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            pd.PrinterSettings = .PrinterSettings
                        End If
                    End With
                End If
                ' Printing runs only with valid printer settings; otherwise a message is shown and
                ' nothing is printed.
                If pd.PrinterSettings.IsValid Then pd.Print() Else MessageBox.Show("Printer is invalid.")
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
        Return pd

    End Function

    ''' <summary>
    ''' Builds a new row from cText, copying a template row when one is given. The style arguments
    ''' apply only to the cell chosen by colNo: 0 styles a whole row that has no columns, 1 up to
    ''' the column count styles that column, and the default -1 styles nothing. Example: colNo 2 on
    ''' a three-column template gives Cols(1) the new font, color and alignment, while Cols(0) and
    ''' Cols(2) keep the template's.
    ''' </summary>
    Friend Function ConvertToDocuTable(cText As String, docuTable As tDocuLines, colo As Color, Optional colNo As Integer = -1,
                            Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10,
                            Optional ByVal align As eHoriAlign = eHoriAlign.Left) As tDocuLines

        ' An empty color falls back to black; the short overloads rely on this by passing
        ' Color.Empty.
        If colo = Nothing OrElse colo = Color.Empty Then colo = Color.Black

        ' Sizes below 7 points are replaced with 10, so siz 6 prints at 10.
        If siz < 7 Then siz = 10

        ' Text made of two Chr(27) characters keeps the template's own text, or becomes empty when
        ' there is no template.
        If cText = Chr(27) & Chr(27) Then
            If Not docuTable Is Nothing Then cText = docuTable.Text Else cText = ""
        End If
        If Not docuTable Is Nothing Then
            Dim docuTableNew As New tDocuLines(PgSettings)
            With docuTableNew
                .Clone(docuTable)
                .Text = cText
                .AutoWidth = docuTable.AutoWidth
                Dim fntNew As Font
                fntNew = New Font("Arial", siz, style)

                ' A whole-row style applies only when colNo is 0 and the template has no columns.
                If colNo = 0 AndAlso Not docuTable.IsForColumn Then
                    .Align = align : .Font = fntNew : .Color = colo
                End If

                ' Each template column becomes a new cell built from it, and that cell is appended
                ' to the new row's Cols.
                If docuTable.IsForColumn Then
                    For lp As Integer = 0 To docuTable.Cols.Count - 1
                        Dim Col1 As New tDocuLines(PgSettings)
                        With Col1
                            .Clone(docuTable.Cols(lp))
                            .Text = docuTable.Cols(lp).Text
                            .AutoWidth = docuTable.Cols(lp).AutoWidth
                            'Set cell properties
                            If colNo > 0 AndAlso Not colNo > docuTable.Cols.Count Then
                                If lp = colNo - 1 Then
                                    .Align = align : .Font = fntNew : .Color = colo
                                End If
                            End If
                        End With
                        docuTableNew.Cols.Add(Col1)
                    Next
                End If
                .Normalize()
            End With
            Return docuTableNew
        Else
            ' Without a template, only colNo 0 applies the style; any other value keeps the new
            ' row's defaults.
            Dim docuTableNew As New tDocuLines(PgSettings)
            With docuTableNew
                .Text = cText

                Dim fntNew As Font
                fntNew = New Font("Arial", siz, style)

                If colNo = 0 Then
                    .Align = align : .Font = fntNew : .Color = colo
                End If
                .Normalize()
            End With
            Return docuTableNew
        End If

    End Function

    ''' <summary>
    ''' Queues a body row that keeps the template's styling, since colNo stays -1.
    ''' </summary>
    Public Sub ToDocuTable(cText As String, ByVal docuTable As tDocuLines)
        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, Color.Empty)
        pdDocuTable.Add(docuTableNew)
    End Sub


    ''' <summary>
    ''' Queues a body row with the given style applied to the cell chosen by colNo.
    ''' </summary>
    Public Sub ToDocuTable(cText As String, docuTable As tDocuLines, colo As Color, Optional colNo As Integer = -1,
                            Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10,
                            Optional ByVal align As eHoriAlign = eHoriAlign.Left)

        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, colo, colNo, style, siz, align)
        pdDocuTable.Add(docuTableNew)

    End Sub

    ''' <summary>
    ''' Queues a row that repeats at the top of pages after a break, keeping the template's styling.
    ''' </summary>
    Public Sub ToDocuRepeat(cText As String, ByVal docuTable As tDocuLines)
        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, Color.Empty)
        pdRepeat.Add(docuTableNew)
    End Sub

    Public Sub ToDocuRepeat(cText As String, docuTable As tDocuLines, colo As Color, Optional colNo As Integer = -1,
                            Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10,
                            Optional ByVal align As eHoriAlign = eHoriAlign.Left)

        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, colo, colNo, style, siz, align)
        pdRepeat.Add(docuTableNew)

    End Sub

    ''' <summary>
    ''' Queues a summary row that keeps the template's styling.
    ''' </summary>
    Public Sub ToDocuSummary(cText As String, ByVal docuTable As tDocuLines)
        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, Color.Empty)
        pdSummary.Add(docuTableNew)
    End Sub

    Public Sub ToDocuSummary(cText As String, docuTable As tDocuLines, colo As Color, Optional colNo As Integer = -1,
                            Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10,
                            Optional ByVal align As eHoriAlign = eHoriAlign.Left)

        Dim docuTableNew As tDocuLines = ConvertToDocuTable(cText, docuTable, colo, colNo, style, siz, align)
        pdSummary.Add(docuTableNew)

    End Sub

    ''' <summary>
    ''' Draws body rows from read_line down the page until the break threshold or the last row is
    ''' reached. A page that follows a break starts with the repeat rows. Each row adds gLINE_HT to
    ''' Y before it is drawn, and wrapped cells push Y down to the bottom of the tallest cell.
    ''' </summary>
    Protected Overrides Sub pd_PrintPage3(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        ' The running page count is pushed to the preview form on every page event.
        pgCount += 1 : RefPreviewForm.SetPgCount(pgCount)

        Dim pvc As PrintController = sender.PrintController
        Dim IsPreview As Boolean = sender.PrintController.IsPreview
        ' Preview outlines the margins in dark gray; printed output leaves the outline out.
        If IsPreview Then
            Dim p2 As Pen = Pens.DarkGray
            e.Graphics.DrawRectangle(p2, e.MarginBounds)
        End If


        ' Only top alignments draw the page number here, before any row is drawn.
        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                AutoPgNumbering(e, False, 0, 0)
            Case Else

        End Select

        Dim SS As String = Nothing  '#Printing Content String

        Dim cText2 As String = Options.PageBreakText
        Dim stfRight As New StringFormat()
        ' Width of the page-break marker text, used to choose where the marker is drawn.
        Dim cText1Length As Integer = e.Graphics.MeasureString(cText2, PgSettings.printFont).Width

        Y = e.PageSettings.Margins.Top : X1 = e.PageSettings.Margins.Left
        Dim mrgSettings As Margins = e.PageSettings.Margins
        ' Usable width between the left and right margins.
        Dim pageWidth As Integer = e.PageSettings.PaperSize.Width - mrgSettings.Left - mrgSettings.Right
        mrgSettings = Nothing

        Dim IsPrnPageBkLen_FarAlign As Boolean = False
        ' True when the marker fits within the combined left and right margins. Example: paper
        ' width 850 with margins of 100 gives pageWidth 650, so a marker up to 200 wide is drawn
        ' flush against the right paper edge.
        IsPrnPageBkLen_FarAlign = cText1Length <= (e.PageSettings.PaperSize.Width - pageWidth)

        ' With no body rows the loop is skipped and a single page is produced.
        If pdDocuTable.Count > 0 Then
            Do Until read_line > pdDocuTable.Count - 1
                ' The previous page ended at a break, so the repeat rows are drawn first on this
                ' page.
                If IsCurPageCompleted_v = True Then
                    If pdRepeat.Count > 0 Then
                        For Each pdt As tDocuLines In pdRepeat
                            Y += gLINE_HT
                            With pdt
                                If Not .IsForColumn Then

                                    'PrintFont used
                                    Dim font1 As Font = .Font
                                    If font1 Is Nothing Then font1 = PgSettings.printFont

                                    'StringFormat used
                                    Dim sf1 As StringFormat = .Sf

                                    Dim rectF1 As New RectangleF(.X, Y, .W, 80)
                                    Using br As New SolidBrush(.Color)
                                        e.Graphics.DrawString(.Text, font1, br, rectF1, sf1)
                                    End Using
                                Else
                                    '#DocuTable #IsForColumn
                                    Dim MaxHt2 As Integer = Y
                                    ' For a repeat row with columns, MaxHt2 tracks the lowest
                                    ' bottom among wrapped cells, and Y moves to it after the row.
                                    For Each Col2 As tDocuLines In pdt.Cols
                                        With Col2

                                            Dim font1 As Font = .Font
                                            If font1 Is Nothing Then font1 = PgSettings.printFont

                                            'StringFormat used
                                            Dim sf1 As StringFormat = .Sf

                                            'Auto-Row-incr incl. Wrap Text < Col.Width
                                            Dim LineCount1 As Integer : Dim charFitted1 As Integer
                                            ' Counts how many lines the text wraps to within the
                                            ' cell width, with the layout height capped at 50.
                                            e.Graphics.MeasureString(.Text, font1, New SizeF(.W, 50), sf1, charFitted1, LineCount1)

                                            Dim rectF1 As New RectangleF(.X, Y, .W, 80)
                                            Using br As New SolidBrush(.Color)
                                                e.Graphics.DrawString(.Text, font1, br, rectF1, sf1)
                                            End Using

                                            ' Each extra wrapped line adds one font height, since
                                            ' the first line is already covered by gLINE_HT.
                                            ' Example: 3 lines at font height 16 move the bottom
                                            ' to Y + 28.
                                            If LineCount1 > 1 Then MaxHt2 = Math.Max(MaxHt2, Y + (LineCount1 * font1.Height - gLINE_HT))
                                        End With
                                    Next
                                    Y = MaxHt2
                                End If
                            End With
                        Next
                    End If
                    ' Cleared so the repeat rows are drawn once per page.
                    IsCurPageCompleted_v = False
                End If
                Y += gLINE_HT

                Dim docuTable As tDocuLines = pdDocuTable(read_line)
                ' A row without columns is drawn once, in a box at its own X and W that is 80
                ' units tall.
                If Not docuTable.IsForColumn Then
                    With docuTable
                        SS = .Text
                        Dim colo As Color = .Color

                        'PrintFont used
                        Dim font1 As Font = .Font
                        If font1 Is Nothing Then font1 = PgSettings.printFont

                        'StringFormat used
                        Dim sf1 As StringFormat = .Sf

                        Dim rectF1 As New RectangleF(X1, Y, pageWidth, 80)
                        rectF1 = New RectangleF(docuTable.X, Y, docuTable.W, 80)
                        Using br As New SolidBrush(colo)
                            e.Graphics.DrawString(SS, font1, br, rectF1, sf1)
                        End Using
                    End With
                End If

                '#DocuTable #IsForColumn
                Dim MaxHt1 As Integer
                ' Every cell is drawn at the same Y. MaxHt1 keeps the lowest bottom reached by any
                ' wrapped cell.
                For Each Col1 As tDocuLines In docuTable.Cols
                    Dim strHt As Integer = Y

                    With Col1
                        SS = .Text
                        Dim colo As Color = .Color
                        'PrintFont used
                        Dim font1 As Font = .Font
                        If font1 Is Nothing Then font1 = PgSettings.printFont

                        'StringFormat used
                        Dim sf1 As StringFormat = .Sf

                        'Auto-Row-incr incl. Wrap Text < Col.Width
                        Dim LineCount1 As Integer : Dim charFitted1 As Integer
                        e.Graphics.MeasureString(Col1.Text, font1, New SizeF(Col1.W, 50), sf1, charFitted1, LineCount1)
                        Dim rectF1 As New RectangleF(.X, Y, .W, 80)

                        Using br As New SolidBrush(colo)
                            e.Graphics.DrawString(SS, font1, br, rectF1, sf1)
                        End Using
                        ' Same extra-height rule as for the repeat rows.
                        If LineCount1 > 1 Then strHt += (LineCount1 * font1.Height - gLINE_HT)
                        MaxHt1 = Math.Max(MaxHt1, strHt)
                    End With
                Next
                ' Y moves to the bottom of the tallest cell; single-line cells leave Y unchanged.
                Y = Math.Max(Y, MaxHt1)

                Dim pgs As Printing.PageSettings = e.PageSettings
                ' Breaks at 95% of the usable bottom while rows remain. Example: height 1100 and
                ' bottom margin 100 break once Y passes 950.
                If Y > 0.95 * (pgs.PaperSize.Height - pgs.Margins.Bottom) AndAlso read_line < pdDocuTable.Count - 1 Then
                    ' The next PrintPage event will start by drawing the repeat rows.
                    e.HasMorePages = True : IsCurPageCompleted_v = True

                    If Y + gLINE_HT < pgs.PaperSize.Height Then
                        'Print Page Limit Boundary if any
                    End If

                    ' Preview marks the break with the marker text at the current Y. The marker
                    ' sits against the right paper edge when it fits in the margins; otherwise it
                    ' starts at an x equal to the right margin.
                    If IsPreview Then
                        If IsPrnPageBkLen_FarAlign = True Then
                            e.Graphics.DrawString(cText2, PgSettings.printFont, Brushes.Black, CSng(e.PageSettings.PaperSize.Width - cText1Length), CSng(Y))
                        Else
                            e.Graphics.DrawString(cText2, PgSettings.printFont, Brushes.Black, CSng(pgs.Margins.Right), CSng(Y))
                        End If
                    End If
                    ' read_line moves past this row, already drawn here. The next page resumes at
                    ' the following row, after the repeat rows.
                    read_line += 1
                    Exit Sub

                End If
                pgs = Nothing

                'Read_Line properties Set
                read_line += 1

            Loop
        End If

        ' After the last row, preview draws the marker one gLINE_HT above the bottom margin.
        If pvc.IsPreview Then
            If IsPrnPageBkLen_FarAlign = True Then
                e.Graphics.DrawString(cText2, PgSettings.printFont, Brushes.Black, CSng(e.PageSettings.PaperSize.Width - cText1Length), CSng(e.PageSettings.PaperSize.Height - e.PageSettings.Margins.Bottom - gLINE_HT))
            Else
                e.Graphics.DrawString(cText2, PgSettings.printFont, Brushes.Black, CSng(e.PageSettings.Margins.Right), CSng(e.PageSettings.PaperSize.Height - e.PageSettings.Margins.Bottom - gLINE_HT))
            End If
        End If

        'Flag To End Printing of PrnLines
        e.HasMorePages = False

        ' Reset so a later print or preview of the same document starts again from the first row.
        read_line = 0

    End Sub


End Class
End Namespace
