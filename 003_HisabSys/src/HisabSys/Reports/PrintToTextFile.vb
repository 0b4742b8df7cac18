' Draws a plain-text report file onto a PrintDocument for preview, or sends it to
' TextFile.PrintDos for printing, and then deletes the report and its copy file. TxtPrint and
' FastPreview store the page settings, attach the page handlers and show a preview dialog or form.
' For each page, pd_PrintPage3 reads lines from a StreamReader that stays open between pages,
' draws them, writes each raw line to a copy file through a VB file number, places the page
' number, and can add blank lines before a summary band. The reader, FileNoV and pgCount are
' shared between calls, and both entry methods close anything the handler left open.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports My
Imports HisabSys.ZENVAREX

Namespace HisabSys.Reports
Friend Class PrintToTextFile
    Inherits PrintBase
    Implements IDisposable

    ''' <summary>
    ''' Both stay 0 unless the Friend overload sets them. At 0, TotalPossiblePages gives 1,
    ''' nLnsLeftInLastPge is 0, and the padding test 0 &lt; 0 fails, so no blank lines are added.
    ''' </summary>
    Dim nTotLinesContains As Integer = 0, nSummaryBand As Integer = 0
    ''' <summary>
    ''' The first page of a pass opens this reader, and it stays open so each page continues where
    ''' the last one stopped. It is reset to Nothing at the end so the next pass starts again from
    ''' the top.
    ''' </summary>
    Dim streamToPrint As IO.StreamReader

#Region "IDisposable Support"

    ''' <summary>
    ''' The reader is closed only when disposing is True, but the field is cleared in both cases.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If streamToPrint Is Nothing = False Then
                streamToPrint.Close()
                streamToPrint.Dispose()
            End If
        End If
        streamToPrint = Nothing
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' The line count and band height are stored before delegating, so they are already set when
    ''' the page handler runs.
    ''' </summary>
    Friend Sub TxtPrint(ByVal txtFile As String, ByVal PgSettings As tPgSettings, Optional bCustom As Boolean = False, Optional bPrint As Boolean = False, Optional bPrnSettings As Boolean = False, Optional nTotLines As Integer = 0, Optional nSummaryBandHt As Integer = 0)
        nTotLinesContains = nTotLines
        nSummaryBand = nSummaryBandHt
        TxtPrint(txtFile, PgSettings, bCustom, bPrint, bPrnSettings)
    End Sub

    ''' <summary>
    ''' If the file is missing, a message is shown and nothing else happens. With bPrint False the
    ''' method previews, using the standard dialog or the custom form as bCustom chooses. With
    ''' bPrint True it can show a printer dialog and then prints through DOS.
    ''' </summary>
    Public Sub TxtPrint(ByVal txtFile As String, ByVal PgSettings As tPgSettings, Optional bCustom As Boolean = False, Optional bPrint As Boolean = False, Optional bPrnSettings As Boolean = False)

        If IO.File.Exists(txtFile) Then
#If Not Debug Then
            ' In non-Debug builds any exception is shown in a message box; in Debug builds it
            ' propagates to the caller.
            Try
#End If
                ' A missing settings object is replaced by defaults and stored in PgSettings_v
                ' before the document is set up from Me.PgSettings.
                If PgSettings Is Nothing Then PgSettings = New tPgSettings
                PgSettings_v = PgSettings
                Try
                    Dim pd As New Printing.PrintDocument
                    pd.DocumentName = txtFile

                    ' pd_PrintPage3 runs once for each page, and it again whenever the preview
                    ' renders.
                    AddHandler pd.PrintPage, AddressOf pd_PrintPage3
                    AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                    AddHandler pd.EndPrint, AddressOf pd_EndPrint

                    pd.DefaultPageSettings = Me.PgSettings.PageSettings

                    If bPrint = False Then
                        If bCustom = False Then
                            ' Using disposes the dialog after ShowDialog returns, and the files
                            ' are deleted only after that.
                            Using ppd As System.Windows.Forms.PrintPreviewDialog = getPrintPreviewDial()
                                ppd.Document = pd
                                If Me.PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize

                                ppd.UseAntiAlias = True
                                ppd.ShowDialog()

                                ' The preview has closed by this point, so the report file and its
                                ' copy are no longer needed. A failed delete is ignored.
                                If System.IO.File.Exists(txtFile) Then
                                    Try
                                        System.IO.File.Delete(txtFile)
                                    Catch ex As Exception

                                    End Try
                                End If

                                If System.IO.File.Exists(GetCopyFilePath(txtFile)) Then
                                    Try
                                        System.IO.File.Delete(GetCopyFilePath(txtFile))
                                    Catch ex As Exception

                                    End Try
                                End If
                            End Using

                        Else

                            ' On the custom form the DOS button takes the print button's place,
                            ' and the print button and printer check box are hidden. The DOS
                            ' button shows unless HideDosPrnButton is set.
                            Dim fPreview As frmPRINT_PREVIEW = CustomPreviewer(pd)
                            fPreview.lblREPORT_TITLE1.Text = Options.WinTitle

                            fPreview.FilePath = txtFile
                            fPreview.btnDOS.Location = fPreview.BtnPrint.Location
                            fPreview.btnDOS.Visible = Not Me.PgSettings.HideDosPrnButton

                            fPreview.BtnPrint.Visible = False
                            fPreview.ChkShowPrinter1.Visible = False

                            fPreview.PgSettings = PgSettings

                            If Me.PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = Me.PgSettings.PageSettings.PaperSize

                            fPreview.PrnRepoTypUsed = etPrnRepoTypUsed.TextFile
                            fPreview.ShowDialog()

                            ' The form is disposed once it closes, and then the report and copy
                            ' files are removed as on the standard path.
                            fPreview.Dispose()

                            If IO.File.Exists(txtFile) Then
                                Try
                                    System.IO.File.Delete(txtFile)
                                Catch ex As Exception

                                End Try
                            End If

                            Dim cFileNo As String = txtFile
                            ' This uses the same naming rule as the page handler: "rep.txt"
                            ' becomes "rep_x.txt". Every dot in the file name is replaced, not just the last one.
                            cFileNo = GetCopyFilePath(cFileNo)

                            If IO.File.Exists(cFileNo) Then
                                Try
                                    System.IO.File.Delete(cFileNo)
                                Catch ex As Exception

                                End Try
                            End If

                            fPreview = Nothing
                        End If
                    Else
                        If PgSettings Is Nothing = False Then pd.DefaultPageSettings.PaperSize = PgSettings.PageSettings.PaperSize

                        If bPrnSettings = True Then
                            ' Printer settings chosen in the dialog are kept only if the user
                            ' clicks OK; Cancel leaves pd's defaults.
                            Dim dlg As New PrintDialog
                            dlg.PrinterSettings = pd.PrinterSettings
                            Dim res As Boolean = dlg.ShowDialog = Windows.Forms.DialogResult.OK
                            If res Then pd.PrinterSettings = dlg.PrinterSettings
                            dlg = Nothing
                        End If

                        ' The validity check uses pd's printer settings, but the text itself goes
                        ' to TextFile.PrintDos by file path and not through pd.Print.
                        If pd.PrinterSettings.IsValid Then

                            If IO.File.Exists(txtFile) Then
                                TextFile.PrintDos(txtFile, True)
                            End If

                            If IO.File.Exists(txtFile) Then
                                Try
                                    System.IO.File.Delete(txtFile)
                                Catch ex As Exception

                                End Try
                            End If

                            Dim cFileNoV = txtFile
                            cFileNoV = GetCopyFilePath(cFileNoV)

                            If IO.File.Exists(cFileNoV) Then
                                Try
                                    System.IO.File.Delete(cFileNoV)
                                Catch ex As Exception

                                End Try
                            End If
                        Else
                            MessageBox.Show("Printer is invalid.")
                        End If
                    End If

                Finally
                    ' Closes the reader and the copy file if the page handler left them open, for
                    ' example when the preview is closed before the last page.
                    If streamToPrint Is Nothing = False Then streamToPrint.Close()
                    streamToPrint = Nothing
                    ' FileNoV is -1 once the handler has closed it, so the file is closed here
                    ' only if a pass stopped partway.
                    If FileNoV > 0 Then FileClose(FileNoV) : FileNoV = -1
                End Try

#If Not Debug Then
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
#End If
        Else
            MessageBox.Show("Does not exist the file: " & txtFile, "Print Preview [Picture]")
            Return
        End If

    End Sub

    ''' <summary>
    ''' Rounds the total line count up to whole pages. For example, at 60 lines per page, 130 lines
    ''' gives 130 \ 60 + 1 = 3, 120 lines gives 2, and 40 lines or 0 lines gives 1.
    ''' </summary>
    Public ReadOnly Property TotalPossiblePages As Integer
        Get
            If nTotLinesContains > 0 AndAlso LinesPerPage > 0 Then
                If nTotLinesContains > LinesPerPage Then
                    If nTotLinesContains Mod LinesPerPage = 0 Then
                        Return nTotLinesContains / LinesPerPage
                    Else
                        Return (nTotLinesContains \ LinesPerPage) + 1
                    End If
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The line width depends on the pitch: 80, 96, 120 or 136 characters, with 80 used for any
    ''' other pitch. Centred text gets half the spare width, so "Page 3" at 10 CPI gets Round(74 /
    ''' 2) = 37 spaces. Math.Round rounds halves to even, so 37.5 becomes 38. Right-aligned text
    ''' gets 74 spaces, and left-aligned text is returned unchanged.
    ''' </summary>
    Private Function GetPgNoFormated(ByVal cPgNo As String) As String
        Dim nMaxLineLenV As Integer = 80
        Select Case Pitch_v
            Case eDotPitch.CPI10 : nMaxLineLenV = 80
            Case eDotPitch.CPI12 : nMaxLineLenV = 96
            Case eDotPitch.CPI15 : nMaxLineLenV = 120
            Case eDotPitch.CPI17 : nMaxLineLenV = 136
        End Select

        Select Case PgSettings.AutoPgNo.Align
            Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.BottomLeft

            Case eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.BottomCenter
                cPgNo = Space(Math.Round((nMaxLineLenV - cPgNo.Length) / 2)) & cPgNo

            Case eAutoPgnoAlign.TopRight, eAutoPgnoAlign.BottomRight
                cPgNo = Space(nMaxLineLenV - cPgNo.Length) & cPgNo

        End Select

        Return cPgNo
    End Function

    ''' <summary>
    ''' Gives the copy file path: each dot in the file name becomes "_x.", so "rep.txt" becomes
    ''' "rep_x.txt". The folder part is kept as it is.
    ''' </summary>
    Friend Shared Function GetCopyFilePath(ByVal cFile As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(cFile), IO.Path.GetFileName(cFile).Replace(".", "_x."))
    End Function

    ''' <summary>
    ''' Joins the prefix and the page count with a space only when the prefix is not empty. For
    ''' example, "Page" on page 4 gives "Page 4", and an empty prefix gives "4". The result is then
    ''' aligned.
    ''' </summary>
    Private Function GetDosPgNoFormated() As String

        Dim cPgNo As String = PgSettings.AutoPgNo.Prefix + IIf(PgSettings.AutoPgNo.Prefix.Length > 0, " ", "") + pgCount.ToString.Trim
        cPgNo = cPgNo.Trim

        Return GetPgNoFormated(cPgNo)
    End Function

    ''' <summary>
    ''' The path goes through TextFile.GetFilePath first. Setup matches TxtPrint, but the preview
    ''' uses the CoolPrintPreviewDialog and no files are deleted. nTotLinesContains and nSummaryBand
    ''' keep any values set earlier on this instance.
    ''' </summary>
    Public Sub FastPreview(ByVal txtFile As String, Optional ByVal PgSettings As tPgSettings = Nothing)

        txtFile = TextFile.GetFilePath(txtFile)

        If IO.File.Exists(txtFile) Then
#If Not Debug Then
            Try
#End If
                If PgSettings Is Nothing Then PgSettings = New tPgSettings
                PgSettings_v = PgSettings
                Try
                    Dim pd As New Printing.PrintDocument
                    pd.DocumentName = txtFile

                    AddHandler pd.PrintPage, AddressOf pd_PrintPage3
                    AddHandler pd.BeginPrint, AddressOf pd_BeginPrint
                    AddHandler pd.EndPrint, AddressOf pd_EndPrint

                    pd.DefaultPageSettings = Me.PgSettings.PageSettings

                    Dim ppd As CoolPrintPreviewDialog = ZENVAREX.DialogTo.FastPreviewer()

                    ppd.Text = Options.WinTitle
                    ppd.Document = pd

                    ppd.ShowDialog()

                    ppd.Dispose()
                    ppd = Nothing
                Finally
                    If streamToPrint Is Nothing = False Then streamToPrint.Close()
                    streamToPrint = Nothing
                    If FileNoV > 0 Then FileClose(FileNoV) : FileNoV = -1
                End Try

#If Not Debug Then
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
#End If
        Else
            MessageBox.Show("Does not exist the file: " & txtFile, "Print Preview [Picture]")
            Return
        End If

    End Sub

    Protected Overrides Sub pd_PrintPage3(sender As Object, e As PrintPageEventArgs)

        pgCount += 1
        Dim bIsPrinting As Boolean = sender.PrintController.IsPreview
        Dim y As Single = 0
        Dim i As Integer = 0
        Dim nLeftMargin As Single = e.MarginBounds.Left
        Dim nTopMargin As Single = e.MarginBounds.Top

        RefPreviewForm.SetPgCount(pgCount)

        Dim nLinesPerPage As Single = 0
        ' Lines per page are the margin height divided by the font's line height, rounded. For
        ' example, a height of 900 with a 15-unit line gives 60, and this is also stored in
        ' LinesPerPage_v.
        nLinesPerPage = e.MarginBounds.Height / PgSettings.printFont.GetHeight(e.Graphics)
        nLinesPerPage = Math.Round(nLinesPerPage)
        LinesPerPage_v = nLinesPerPage

        ' This is the number of text lines expected on the final page. For example, 130 lines at
        ' 60 per page over 3 pages leaves 130 - 60 * 2 = 10.
        Dim nLnsLeftInLastPge As Integer = nTotLinesContains - LinesPerPage * (TotalPossiblePages - 1)

        Dim ln As String
        ' Only the first page of a pass gets here. It opens the report for reading and the copy
        ' file for output, which overwrites any earlier copy. After this, every line read is also
        ' written to the copy file.
        If streamToPrint Is Nothing Then
            Dim cDocNm As String = sender.DocumentName
            cFileNm = GetCopyFilePath(cDocNm)
            FileNoV = FreeFile()
            FileOpen(FileNoV, cFileNm, OpenMode.Output)
            streamToPrint = New IO.StreamReader(cDocNm)
        End If

        While i < nLinesPerPage

            ' When a bottom page number is used, it takes the last line slot and the page ends
            ' without reading more text.
            If nLinesPerPage - 1 = i Then
                Select Case PgSettings.AutoPgNo.Align
                    Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                        AutoPgNumbering(e, False, 0, 0)
                        i += 1
                        Exit While
                End Select
            End If

            ' Padding happens only on the page before the last one. The blank lines push that
            ' page's remaining text onto the last page, so the last page holds nSummaryBand lines:
            ' with 10 lines left and a band of 15, it gets 15.
            If nLnsLeftInLastPge < nSummaryBand AndAlso TotalPossiblePages - 1 = pgCount Then

                ' A bottom page number keeps the last line, so the padding ends one line earlier.
                Dim nPadEnd As Integer = LinesPerPage
                Select Case PgSettings.AutoPgNo.Align
                    Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                        nPadEnd -= 1
                End Select

                If i >= nPadEnd - (nSummaryBand - nLnsLeftInLastPge) Then

                    ' This loops nSummaryBand - nLnsLeftInLastPge times. For example, with a band
                    ' of 15 and 10 lines left, 5 blank lines are written once i reaches 55. The
                    ' copy file receives the same blanks.
                    For j = 1 To LinesPerPage - (LinesPerPage - (nSummaryBand - nLnsLeftInLastPge))
                        y = nTopMargin + i * PgSettings.printFont.GetHeight(e.Graphics)
                        e.Graphics.DrawString(" ", PgSettings.printFont, Brushes.Black, nLeftMargin, y, New StringFormat)
                        i += 1
                        PrintLine(FileNoV, "")
                    Next

                    ' The next pass draws a bottom page number on the last line, or ends the page.
                    Continue While
                End If

            End If

            ' Nothing at the end of the file stops the loop, and the code after the loop ends the
            ' pass.
            ln = streamToPrint.ReadLine()
            If ln Is Nothing Then Exit While

            Dim bRollback As Boolean = False

            If i = 0 Then
                If ln.Contains(TextFile.GetRollback) Then
                    bRollback = True
                    PrintLine(FileNoV, ln)
                    nRollback = oLIB.Strings.Occurs(TextFile.GetRollback, ln)
                End If

                Select Case PgSettings.AutoPgNo.Align
                    Case eAutoPgnoAlign.TopLeft, eAutoPgnoAlign.TopCenter, eAutoPgnoAlign.TopRight
                        AutoPgNumbering(e, False, 0, 0)
                        i = 1
                End Select

            End If

            If bRollback = False Then PrintLine(FileNoV, ln)

            ' The copy file already has the raw line. For drawing, real printing removes the
            ' page-break text, and preview removes the escape characters.
            If sender.PrintController.IsPreview = False Then
                If ln.Contains(Options.PageBreakText) Then ln = ln.Replace(Options.PageBreakText, "")
            Else
                ln = DOS.RemoveEscChars(ln)
            End If

            y = nTopMargin + i * PgSettings.printFont.GetHeight(e.Graphics)
            e.Graphics.DrawString(ln, PgSettings.printFont, Brushes.Black, nLeftMargin, y, New StringFormat)

            i += 1

        End While

        ' A line that is not Nothing means the loop stopped because the page was full, so another
        ' page follows.
        If ln Is Nothing = False Then
            e.HasMorePages = True
        Else

            e.HasMorePages = False
            streamToPrint.Close()
            streamToPrint = Nothing

            ' The copy file gets one line feed for each marker counted on the most recent page
            ' whose first line held the rollback marker.
            If nRollback > 0 Then
                For J As Integer = 0 To nRollback - 1
                    PrintLine(FileNoV, TextFile.GetLineFeed)
                Next
            End If

            ' Setting FileNoV to -1 makes the Finally blocks in TxtPrint and FastPreview skip
            ' closing it again.
            FileClose(FileNoV)
            FileNoV = -1

            ' The final page ends before its last slot, so the bottom page number is drawn here
            ' instead.
            Select Case PgSettings.AutoPgNo.Align
                Case eAutoPgnoAlign.BottomLeft, eAutoPgnoAlign.BottomCenter, eAutoPgnoAlign.BottomRight
                    AutoPgNumbering(e, False, 0, 0)
            End Select

        End If

    End Sub

End Class
End Namespace
