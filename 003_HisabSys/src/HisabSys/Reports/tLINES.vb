' Sends report output to one of three channels fixed at construction: a text file in the reports
' folder, a line printer opened through LPrinter, or a table built by PrintDocuTable into a
' PrintDocument. Each private start method stops any other running channel and resets LinesPrinted
' and PagesPrinted, and the public To methods check LineType and the start flag before writing,
' showing a message box when the channel has not started. The stop methods finish the job:
' FileStop previews or prints the file, LptStop can fill and eject the page before closing, and
' TableStop leaves the finished document in Docu. Dispose releases the previewer, the printer and
' the document.
Imports HisabSys.oLIB.Win.Ctrl
Imports System.Drawing.Printing


NameSpace HisabSys.Reports

Partial Public Class tLINES
    Implements IDisposable
    ''' <summary>
    ''' Set by TableStart and cleared by TableStop; every table method checks it before forwarding.
    ''' </summary>
    Dim IsDocuStart_v As Boolean = False
    ''' <summary>
    ''' Previewer created by FileStop for the finished file.
    ''' </summary>
    Dim pdPRINTER As PrintToTextFile = Nothing
    Dim pdPRINTER2 As PrintDocuTable = Nothing
    ''' <summary>
    ''' The document produced by TableStop; Nothing until then.
    ''' </summary>
    Dim Docu_v As Printing.PrintDocument = Nothing
    ''' <summary>
    ''' Handle from FreeFile while a file is open and -1 otherwise; IsFileStart tests for a positive
    ''' value.
    ''' </summary>
    Dim FileNo_v As Integer = -1
    Dim LineNoPrint_v As Boolean = False
    Dim FileNameLast_v As String = ""
    ''' <summary>
    ''' Line count of the closed file, handed to preview and printing.
    ''' </summary>
    Dim TotalLinesLast_v As Integer = 0

    Dim PageBreakShow_v As Boolean = False
    ''' <summary>
    ''' Lines on the current file page, reset to zero at each page boundary.
    ''' </summary>
    Dim n_CurPrintedLine As Integer = 0


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The printer is closed only while a job is open; the references are cleared whether or not
    ''' disposing is set.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            'Free other state (managed objects).
            If Not Me.pdPRINTER Is Nothing Then
                Me.pdPRINTER.Dispose()
            End If
            If Not Me.Lpt_v Is Nothing Then
                If Me.IsLptStart_v = True Then Me.Lpt_v.Close()
            End If

            If Not Me.Docu_v Is Nothing Then
                Me.Docu_v.Dispose()
            End If
        End If
        pdPRINTER = Nothing
        Lpt_v = Nothing
        Docu_v = Nothing
        'Set large fields to null.
    End Sub


    Public ReadOnly Property IsDocuStart() As Boolean
        Get
            Return Me.IsDocuStart_v
        End Get
    End Property



    Public ReadOnly Property Docu() As Printing.PrintDocument
        Get
            Return Me.Docu_v
        End Get
    End Property
    ''' <summary>
    ''' A started table is not restarted. PgHeight becomes the paper height less the top and bottom
    ''' margins, in the hundredths of an inch PageSettings uses, so 1100 with margins of 100 gives
    ''' 900.
    ''' </summary>
    Private Sub TableStart(ByVal PgSettings As tPgSettings)
        If Me.IsFileStart = True Then
            Me.FileStop(False)
        End If
        If Me.IsLptStart = True Then
            Me.LptStop(False)
        End If
        If Me.IsDocuStart = False Then
            Me.pdPRINTER2 = New PrintDocuTable
            With Me.pdPRINTER2
                .DocuTableInit(PgSettings)
            End With
            IsDocuStart_v = True
            LinesPrinted_v = 0
            PagesPrinted_v = 0

            With Me.PgSettings.PageSettings
                Me.PgHeight_v = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            End With

        End If
    End Sub
    ''' <summary>
    ''' Adds the text with the table to the document being built; outside Table mode it does
    ''' nothing, and before the start it only shows a message.
    ''' </summary>
    Public Sub ToTable(ByVal cText As String, ByVal docuTable As tDocuLines)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuTable(cText, docuTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    ''' <summary>
    ''' The shorter overloads forward to the two-argument form; the table-only one passes a fixed
    ''' pair of escape characters as the text.
    ''' </summary>
    Public Sub ToTable(ByVal cText As String)
        Me.ToTable(cText, Nothing)
    End Sub
    Public Sub ToTable(ByVal docuTable As tDocuLines)
        Me.ToTable(ChrW(27) & ChrW(27), docuTable)
    End Sub
    Public Sub ToTable(ByVal cText As String, ByVal docuTable As tDocuLines, ByVal colo As Color, Optional ByVal colNo As Integer = -1, Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10.0F, Optional ByVal align As eHoriAlign = eHoriAlign.Left)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuTable(cText, docuTable, colo, colNo, style, siz, align)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    Public Sub ToRepeat(ByVal cText As String, ByVal docuTable As tDocuLines)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuRepeat(cText, docuTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    Public Sub ToRepeat(ByVal cText As String)
        Me.ToRepeat(cText, Nothing)
    End Sub
    Public Sub ToRepeat(ByVal docuTable As tDocuLines)
        Me.ToRepeat(ChrW(27) & ChrW(27), docuTable)
    End Sub

    Public Sub ToRepeat(ByVal cText As String, ByVal docuTable As tDocuLines, ByVal colo As Color, Optional ByVal colNo As Integer = -1, Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10.0F, Optional ByVal align As eHoriAlign = eHoriAlign.Left)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuRepeat(cText, docuTable, colo, colNo, style, siz, align)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    Public Sub ToSummary(ByVal cText As String, ByVal docuTable As tDocuLines)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuSummary(cText, docuTable)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub
    Public Sub ToSummary(ByVal cText As String)
        Me.ToSummary(cText, Nothing)
    End Sub
    Public Sub ToSummary(ByVal docuTable As tDocuLines)
        Me.ToSummary(ChrW(27) & ChrW(27), docuTable)
    End Sub
    Public Sub ToSummary(ByVal cText As String, ByVal docuTable As tDocuLines, ByVal colo As Color, Optional ByVal colNo As Integer = -1, Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10.0F, Optional ByVal align As eHoriAlign = eHoriAlign.Left)
        If Me.LineType <> eLinesTyp.Table Then Exit Sub
        If Me.IsDocuStart = True Then
            pdPRINTER2.ToDocuSummary(cText, docuTable, colo, colNo, style, siz, align)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
        End If
    End Sub

    ''' <summary>
    ''' Returns the tDocuLines that ConvertToDocuTable builds from the arguments, without adding it
    ''' to the document; Nothing when the type is not Table or no table is started.
    ''' </summary>
    Public Function GetClone(ByVal cText As String, ByVal docuTable As tDocuLines, ByVal colo As Color, Optional ByVal colNo As Integer = -1, Optional ByVal style As FontStyle = FontStyle.Regular, Optional ByVal siz As Single = 10.0F, Optional ByVal align As eHoriAlign = eHoriAlign.Left) As tDocuLines
        If Me.LineType <> eLinesTyp.Table Then Return Nothing
        If Me.IsDocuStart = True Then
            Return pdPRINTER2.ConvertToDocuTable(cText, docuTable, colo, colNo, style, siz, align)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If

    End Function
    Public Function GetClone(ByVal cText As String, ByVal docuTable As tDocuLines) As tDocuLines
        If Me.LineType <> eLinesTyp.Table Then Return Nothing
        If Me.IsDocuStart = True Then
            ' Uses the defaults black, column -1, regular style, 10 points and left alignment.
            Return pdPRINTER2.ConvertToDocuTable(cText, docuTable, Color.Black, -1, FontStyle.Regular, 10.0F, eHoriAlign.Left)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function
    Public Function GetClone(ByVal docuTable As tDocuLines) As tDocuLines
        If Me.LineType <> eLinesTyp.Table Then Return Nothing
        If Me.IsDocuStart = True Then
            ' The text comes from docuTable itself, or stays empty when docuTable is Nothing.
            Dim cText As String = ""
            If Not docuTable Is Nothing Then
                cText = docuTable.Text
            End If
            Return pdPRINTER2.ConvertToDocuTable(cText, docuTable, Color.Black, -1, FontStyle.Regular, 10.0F, eHoriAlign.Left)
        Else
            MessageBox.Show("Use first the DocuTableStart()")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the PrintDocument from the collected rows, stores it in Docu and clears the start
    ''' flag, so a further call does nothing. Returns True also when no table was started, and False
    ''' only for another line type.
    ''' </summary>
    Public Function TableStop() As Boolean
        If Me.LineType <> eLinesTyp.Table Then Return False
        Dim bOK As Boolean = False
        If Me.IsDocuStart = True Then
            If Me.FillRestLines = True Then
            End If

            Docu_v = pdPRINTER2.DocuTable(False, False)
            bOK = True

            pdPRINTER = Nothing

            IsDocuStart_v = False
        Else
            bOK = True
        End If
        Return bOK
    End Function

#Region "LinesPrint2File"
    Public ReadOnly Property IsFileStart() As Boolean
        Get
            Return Me.FileNo > 0
        End Get
    End Property

    Private ReadOnly Property FileNo() As Integer
        Get
            Return Me.FileNo_v
        End Get
    End Property

    Public Property LineNoPrint() As Boolean
        Get
            Return Me.LineNoPrint_v
        End Get
        Set(ByVal Value As Boolean)
            Me.LineNoPrint_v = Value
        End Set
    End Property

    Public ReadOnly Property FileNameLast() As String
        Get
            Return Me.FileNameLast_v
        End Get
    End Property

    Public ReadOnly Property TotalLinesLast() As Integer
        Get
            Return Me.TotalLinesLast_v
        End Get
    End Property

    Public Property PageBreakShow() As Boolean
        Get
            Return Me.PageBreakShow_v
        End Get
        Set(ByVal Value As Boolean)
            Me.PageBreakShow_v = Value
        End Set
    End Property

    Private Sub FileStart(ByVal cFileNm As String, ByVal txt As String)
        If Me.LineType <> eLinesTyp.File Then Exit Sub

        ' The name is forced to a .txt extension and placed in the reports folder, which is
        ' created when missing.
        cFileNm = oLIB.Files.ForceExt(cFileNm, "txt")

        Dim cFilePath As String = oLIB.AddBs(SystemData.Master.ReportsDosPath) & cFileNm

        If System.IO.Directory.Exists(SystemData.Master.ReportsDosPath) = False Then
            System.IO.Directory.CreateDirectory(SystemData.Master.ReportsDosPath)
        End If

        If Me.IsLptStart = True Then
            Me.LptStop(False)
        End If
        If Me.IsDocuStart = True Then
            Me.TableStop()
        End If

        ' An already open file is kept; the handle and counters are reset only for a new file.
        If Me.IsFileStart = False Then
            n_CurPrintedLine = 0

            FileNo_v = FreeFile()
            ' Output mode overwrites any existing file of that name.
            FileOpen(Me.FileNo, cFilePath, OpenMode.Output)
            FileNameLast_v = cFilePath

            LinesPrinted_v = 0
            PagesPrinted_v = 0

            ' With LineEjector above zero, the first line holds RollbackLine repeated that many
            ' times and counts as one printed line.
            If Me.LineEjector > 0 Then
                PrintLine(Me.FileNo, Me.RollbackLine(Me.LineEjector))
                LinesPrinted_v += 1
                n_CurPrintedLine += 1
            End If

        End If

        ' The constructor passes an empty txt, so nothing more is written on construction.
        If Me.IsFileStart = True AndAlso txt.Length > 0 Then
            Me.ToFile(txt, False)
        End If

    End Sub

    ''' <summary>
    ''' Lines print to file
    ''' </summary>
    ''' <param name="bRemoveBlankline">Skips the line if it is blank once the esc chars are removed</param>
    Public Sub ToFile(ByVal txt As String, Optional ByVal bRemoveBlankline As Boolean = False)
        If Me.LineType <> eLinesTyp.File Then
            MessageBox.Show("Please use ToFile()")
            Exit Sub
        End If

        txt = txt.ToString
        ' Blank lines are skipped before counting, so they never advance the line or page
        ' counters.
        If bRemoveBlankline = True Then
            If DOS.RemoveEscChars(txt).Trim.Length <= 0 Then
                Exit Sub
            End If
        End If

        If Me.IsFileStart = True Then
            Dim lineN As Integer = 0
            ' Each embedded escape plus line-feed pair counts as one more line, so a string
            ' holding two pairs adds 3 to LinesPrinted.
            If txt.Contains(Me.LineFeed) = True Then
                For J As Integer = 0 To oLIB.Strings.Occurs(Me.LineFeed, txt) - 1
                    LinesPrinted_v += 1
                    n_CurPrintedLine += 1
                Next
            End If
            LinesPrinted_v += 1
            n_CurPrintedLine += 1


            ' When the count lands exactly on a multiple of PgHeight, the page-break text from
            ' Options is appended to this line and the page counter advances after writing; with
            ' PgHeight 36 the 36th and 72nd lines close pages.
            If Me.LinesPrinted Mod Me.PgHeight = 0 Then
                If Me.PageBreakShow = True Then
                    txt += Options.PageBreakText
                End If
            End If

            If Me.LineNoPrint = True Then
            End If

            If Me.LineNoPrint = True Then lineN = Me.LinesPrinted
            ' The number is the count after this line and its feeds are added, written as number,
            ' greater-than sign, text, e.g. 12>text.
            If Me.LineNoPrint = True Then txt = lineN.ToString & ">" & txt

            PrintLine(Me.FileNo, txt)

            If Me.LinesPrinted Mod Me.PgHeight = 0 Then
                PagesPrinted_v += 1
                n_CurPrintedLine = 0
            End If

        Else
            MessageBox.Show("Use first the FileStart()")
        End If
    End Sub

    ''' <summary>
    ''' Lines print to file
    ''' </summary>
    ''' <param name="bPrint">False to show file in preview.</param>
    Public Function FileStop(Optional ByVal bPrint As Boolean = False) As String
        If Me.LineType <> eLinesTyp.File Then Return ""
        If Me.IsFileStart = True Then
            If Me.FillRestLines = True Then
            End If

            If Me.LineEjector > 0 Then
            End If

            ' Resetting FileNo_v to -1 makes IsFileStart false, so the finishing branch below
            ' runs.
            FileClose(Me.FileNo)
            FileNo_v = -1
        End If

        If Me.IsFileStart = False Then
            ' TotalLinesLast is taken here and handed, with SummaryBand and the page settings, to
            ' the previewer; with bPrint the file goes to TextFile.PrintDos instead. The full file
            ' path is returned.
            TotalLinesLast_v = Me.LinesPrinted
            If bPrint = False Then
                pdPRINTER = New PrintToTextFile
                pdPRINTER.TxtPrint(Me.FileNameLast, Me.PgSettings, True, False, False, Me.TotalLinesLast, Me.SummaryBand)
            Else
                TextFile.PrintDos(Me.FileNameLast, True)
            End If
            Return Me.FileNameLast
        Else
            Return ""
        End If
    End Function

    Public Sub FilePreview(ByVal PgSettings As tPgSettings)
        ' Works only after FileStop has closed a file, and can preview it again with different
        ' page settings.
        If Me.FileNameLast.Length > 0 AndAlso Me.IsFileStart = False Then
            TextFile.PreviewCustom(Me.FileNameLast, PgSettings, Me.TotalLinesLast, Me.SummaryBand)
        Else
            MessageBox.Show("Use first the FileStop() before Preview.")
        End If
    End Sub

    Public Sub FilePreview()
        Me.FilePreview(Me.PgSettings)
    End Sub

#End Region

#Region "LinesPrint2Lpt"

    ''' <summary>
    ''' Set from the result of LPrinter.Open and cleared by LptStop.
    ''' </summary>
    Dim IsLptStart_v As Boolean = False
    Dim Lpt_v As LPrinter = Nothing

    Public ReadOnly Property IsLptStart() As Boolean
        Get
            Return Me.IsLptStart_v
        End Get
    End Property

    Private ReadOnly Property Lpt() As LPrinter
        Get
            Return Me.Lpt_v
        End Get
    End Property

    Private Sub LptStart(ByVal txt As String)
        If Me.IsFileStart = True Then
            Me.FileStop(False)
        End If
        If Me.IsDocuStart = True Then
            Me.TableStop()
        End If

        If Me.IsLptStart = False Then
            Lpt_v = New LPrinter
            ' With no stored line-printer name the user is asked to choose one, and the choice is
            ' saved to Printer.LptPrinterName for later jobs; the job is opened even if no printer
            ' was chosen.
            If Printer.LptPrinterName.Length > 0 Then
            Else
                If Lpt.ChoosePrinter() = True Then
                    Printer.LptPrinterName = Lpt.PrinterName
                End If
            End If

            IsLptStart_v = Lpt.Open("Test Page")
            ' A failed open closes the printer object, shows a message and leaves the counters
            ' untouched.
            If Me.IsLptStart = False Then
                Lpt.Close()
                MessageBox.Show("Fail lpt print!")
                Exit Sub
            End If

            LinesPrinted_v = 0
            PagesPrinted_v = 0

        End If

        ' The constructor's name argument is printed as the first line; an empty string still
        ' passes through ToLpt and counts as a line.
        If Me.IsLptStart = True Then
            Me.ToLpt(txt)
        End If

    End Sub

    ''' <summary>
    ''' Lines print to lpt port continuesly.
    ''' </summary>
    Public Sub ToLpt(ByVal txt As String)
        If Me.LineType <> eLinesTyp.Lpt Then
            MessageBox.Show("Please use ToLpt()")
            Exit Sub
        End If
        txt = txt.ToString
        If Me.IsLptStart = True Then
            ' Counted as in ToFile: each escape plus line-feed pair is one extra line.
            If txt.Contains(Me.LineFeed) = True Then
                For J As Integer = 0 To oLIB.Strings.Occurs(Me.LineFeed, txt) - 1
                    LinesPrinted_v += 1
                Next
            End If
            LinesPrinted_v += 1

            If Me.LinesPrinted Mod Me.PgHeight = 0 Then
                If Me.PageBreakShow = True Then
                    txt += Options.PageBreakText
                End If
            End If

            ' Unlike ToFile, the line number is appended after the text.
            If Me.LineNoPrint = True Then txt += Me.LinesPrinted.ToString
            Lpt.Print(txt)

            If Me.LinesPrinted Mod Me.PgHeight = 0 Then
                PagesPrinted_v += 1
            End If

        Else
            MessageBox.Show("Use first the LptOpen()")
        End If
    End Sub

    ''' <summary>
    ''' Lines print to lpt port continuesly.
    ''' </summary>
    Public Function LptStop(Optional ByVal bPgEject As Boolean = False) As Boolean
        If Me.LineType <> eLinesTyp.Lpt Then Return False
        Dim bOK As Boolean = False
        If Me.IsLptStart = True Then
            ' Pads the last partial page so the paper ends at a page boundary. With PgHeight 36,
            ' 40 lines and 1 page, 4 lines are on the page, nrl = 36 - 4 - 1 = 31, and ToLpt
            ' counts 31 pairs plus the line itself, reaching 72 and a second page.
            If Me.FillRestLines = True Then
                If Me.LinesPrinted Mod Me.PgHeight = 0 Then
                Else
                    Dim nnp As Integer = Me.PagesPrinted * Me.PgHeight
                    Dim nrl As Integer = Me.LinesPrinted - nnp
                    nrl = Me.PgHeight - nrl - 1
                    If nrl > 0 Then
                        Me.ToLpt(Me.LineFeed(nrl))
                    Else
                        ' With 35 of 36 lines used nrl is 0, so nothing is printed and the page is
                        ' only counted.
                        PagesPrinted_v += 1
                    End If
                End If
            End If

            ' The form feed goes straight to the printer after filling, so it does not change the
            ' counters.
            If bPgEject = True Then
                Lpt.Print(Me.EjectPaper)
            End If
            ' The result of Close is returned; when no job was open True is returned instead.
            bOK = Lpt.Close

            Lpt_v = Nothing
            IsLptStart_v = False

        Else
            bOK = True
        End If
        Return bOK
    End Function

#End Region

End Class

End NameSpace
