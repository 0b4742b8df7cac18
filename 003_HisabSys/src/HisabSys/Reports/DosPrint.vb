' Builds plain-text, fixed-pitch reports and hands them to the project's text printing and preview
' code. DosPrint is the simple case: it holds page settings and a target .txt path under
' Master.ReportsDosPath, then forwards print or preview requests to TextFile for that path.
' DosTable is the row builder: its constructor fixes pitch, report width and paper size and opens
' the table, callers then add tDosTbl rows to four lists (body, repeat, detail title, summary),
' and TableStop closes the table and passes those lists to PrintDosTable. Call order matters:
' construct, add rows, then call TableStop once. Most adding methods refuse rows with a message
' box once the table is closed.
Imports System.IO
Imports System.Drawing.Printing
Imports HisabSys.Controls
Imports HisabSys.SystemData

Namespace HisabSys.Reports
    ''' <summary>
    ''' Wraps one text report file together with the page settings used to print or preview it.
    ''' </summary>
    Public Class DosPrint
        Private PgSettings_v As tPgSettings
        ''' <summary>
        ''' The constructor only records settings and the target path; it does not create or write
        ''' the file itself.
        ''' </summary>
        Public Sub New(ByVal name As String, Optional ByVal pgSettings As tPgSettings = Nothing)
            MyBase.New()
            ' With no settings supplied, a fresh tPgSettings on A4 paper with zero margins and
            ' automatic page numbering off is used. Settings that are passed in are kept as the
            ' same object, not copied.
            If pgSettings Is Nothing Then
                pgSettings = New tPgSettings
                With pgSettings
                    .SetPaper(.Papers.A4)
                    .SetMarginsToZero()
                    .AutoPgNo.SwithOn = False
                End With
            End If
            PgSettings_v = pgSettings
            ' Runs last so FileNameLast is set before any Print or Preview call.
            FileStart(name)
        End Sub
        Friend ReadOnly Property PgSettings As tPgSettings
            Get
                Return PgSettings_v
            End Get
        End Property
        Private Sub OnPgSettingsChanged()
            With Me.PgSettings_v
                .SetPgSettingsToDefault()
            End With
        End Sub
        ''' <summary>
        ''' Full path of the report file; it stays empty until FileStart sets it.
        ''' </summary>
        Private FileNameLast_v As String = ""
        Public ReadOnly Property FileNameLast As String
            Get
                Return FileNameLast_v
            End Get
        End Property
        ''' <summary>
        ''' Resolves the report name to a full path inside Master.ReportsDosPath and makes sure that
        ''' folder exists. It does not check for, create or clear the file itself.
        ''' </summary>
        Private Sub FileStart(ByVal cFileNm As String)
            ' Forces a .txt extension on the name before it is joined to the folder path.
            cFileNm = oLIB.Files.ForceExt(cFileNm, "txt")
            Dim cFullNm As String = oLIB.AddBs(Master.ReportsDosPath) & cFileNm
            ' Creating the folder here lets later writers of FileNameLast assume the directory
            ' already exists.
            If Not Directory.Exists(Master.ReportsDosPath) Then
                Directory.CreateDirectory(Master.ReportsDosPath)
            End If
            FileNameLast_v = cFullNm
        End Sub
        ''' <summary>
        ''' Sends the recorded text file to TextFile.PrintDos. An empty path gets a message box
        ''' instead.
        ''' </summary>
        Public Sub Print()
            If Me.FileNameLast.Length > 0 Then
                TextFile.PrintDos(Me.FileNameLast, True)
            Else
                MessageBox.Show("No exported text file present for Preview.")
            End If
        End Sub
        ''' <summary>
        ''' Same as FilePreview; the two names lead to the same code.
        ''' </summary>
        Public Sub Preview()
            Me.FilePreview()
        End Sub
        ''' <summary>
        ''' Previews the file through TextFile.PreviewCustom, passing this instance's page settings
        ''' so the preview uses the same paper and margins.
        ''' </summary>
        Public Sub FilePreview()
            If Me.FileNameLast.Length > 0 Then
                TextFile.PreviewCustom(Me.FileNameLast, Me.PgSettings)
            Else
                MessageBox.Show("No exported text file present for Preview.")
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Collects report rows as tDosTbl objects in four lists and renders them in one pass through
    ''' PrintDosTable when TableStop is called. The only disposable resource it holds is the
    ''' optional grid in oDVG.
    ''' </summary>
    Public Class DosTable : Implements IDisposable
        ''' <summary>
        ''' Standard dispose pattern: the grid is disposed only on an explicit Dispose call. The
        ''' reference is cleared in every case, so calling Dispose twice does nothing more.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If oDVG IsNot Nothing Then
                    oDVG.Dispose()
                End If
            End If
            oDVG = Nothing
        End Sub
        ''' <summary>
        ''' SuppressFinalize keeps the runtime from running any finalization for an object that has
        ''' already been disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' Sets pitch, report width, paper, line ejector and string tools in that order, then opens
        ''' the table. Width and paper both depend on the pitch, so Pitch_v must be assigned first.
        ''' </summary>
        Sub New(ByVal name As String, _
                Optional ByVal pgSettings As tPgSettings = Nothing, _
                Optional ByVal cpi As eDotPitch = eDotPitch.CPI10, _
                Optional ByVal nCustomRptWidth As Integer = 0, _
                Optional ByVal nEjector As Integer = 0)
            MyBase.New()
            ' The default page uses the HisabBill paper and the margins given to SetMargins.
            ' Settings passed in by the caller are changed in place by adjPapaerWidth further
            ' down.
            If pgSettings Is Nothing Then
                pgSettings = New tPgSettings
                With pgSettings
                    .SetPaper(.Papers.HisabBill)
                    .SetMargins(0, 100, 50, 0)
                End With
            End If
            PgSettings_v = pgSettings

            ' PgWidth reads Pitch_v, so every width decision below follows this value.
            Pitch_v = cpi
            ' A custom width is kept only while it is below the full character width for the pitch
            ' (80, 96, 120 or 136); otherwise it is reset to 0. Example at CPI12: 90 is kept,
            ' while 96 or 100 become 0 and then fall back to 96.
            If nCustomRptWidth > 0 Then
                Select Case Me.Pitch
                    Case eDotPitch.CPI10
                        If nCustomRptWidth < 80 Then
                        Else
                            nCustomRptWidth = 0
                        End If
                    Case eDotPitch.CPI12
                        If nCustomRptWidth < 96 Then
                        Else
                            nCustomRptWidth = 0
                        End If
                    Case eDotPitch.CPI15
                        If nCustomRptWidth < 120 Then
                        Else
                            nCustomRptWidth = 0
                        End If
                    Case eDotPitch.CPI17
                        If nCustomRptWidth < 136 Then
                        Else
                            nCustomRptWidth = 0
                        End If
                End Select
            End If
            ' Zero, negative or rejected widths all end up as the full width for the pitch, so
            ' ReportWidth is always between 1 and PgWidth.
            If nCustomRptWidth <= 0 Then
                nCustomRptWidth = Me.PgWidth
            End If
            ReportWidth_v = nCustomRptWidth
            ' Widens the paper when needed so the printable area fits a full line at this pitch,
            ' before the page height is read in TableStart.
            Call adjPapaerWidth(Me.PgSettings_v)
            If Me.PgSettings.PrintableRectangle.Width < (Me.PgWidth * GetNew.Scale1) Then
            End If

            ' Stored and passed unchanged to PrintDosTable.DosTablePreview in TableStop.
            Me.LineEjector_v = nEjector

            ' Replaces the tools made by the field initializer, which ran before Pitch_v was set
            ' and so always used the CPI10 width of 80.
            Tools_v = New tStringTools(Me.PgWidth)

            ' Opens the table here, so rows can be added right after construction without a
            ' separate start call.
            Me.TableStart(name)
        End Sub
        ''' <summary>
        ''' Makes sure the width between the margins reaches a per-pitch minimum. When it falls
        ''' short, a new custom paper is set whose width is that minimum plus both margins, keeping
        ''' the current height. Example at CPI10 with MarginWidth 600, left margin 20 and right
        ''' margin 30: the paper "xx10cpi" becomes 762 wide, giving exactly 712 between the margins.
        ''' Wider papers are left as they are.
        ''' </summary>
        Private Sub adjPapaerWidth(ByRef pgSettngs As tPgSettings)
            Select Case Me.Pitch
                Case eDotPitch.CPI10
                    If (pgSettngs.MarginWidth < 712) Then
                        With pgSettngs
                            .SetPaper(.PaperCreate("xx10cpi", 712 + pgSettngs.Margins.Left + pgSettngs.Margins.Right, .PaperHeight))
                        End With
                    End If
                Case eDotPitch.CPI12
                    If (pgSettngs.MarginWidth < 850) Then
                        With pgSettngs
                            .SetPaper(.PaperCreate("xx12cpi", 850 + pgSettngs.Margins.Left + pgSettngs.Margins.Right, .PaperHeight))
                        End With
                    End If
                Case eDotPitch.CPI15
                    If (pgSettngs.MarginWidth < 1064) Then
                        With pgSettngs
                            .SetPaper(.PaperCreate("xx15cpi", 1064 + pgSettngs.Margins.Left + pgSettngs.Margins.Right, .PaperHeight))
                        End With
                    End If
                Case eDotPitch.CPI17
                    If (pgSettngs.MarginWidth < 1210) Then
                        With pgSettngs
                            .SetPaper(.PaperCreate("xx17cpi", 1210 + pgSettngs.Margins.Left + pgSettngs.Margins.Right, .PaperHeight))
                        End With
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Number of characters per line used for rules, Replicate defaults and each row's
        ''' ReportWidth_v. It is fixed at construction.
        ''' </summary>
        Public  ReadOnly   Property   ReportWidth As Integer
            Get
                    Return ReportWidth_v
            End Get
        End Property
        Private ReportWidth_v As Integer = 0
        ''' <summary>
        ''' Does nothing if the table is already open. Otherwise it records the output path, empties
        ''' all four row lists and sets the open flag.
        ''' </summary>
        Private Sub TableStart(ByVal cFileNm As String)
            If IsDocuStart() Then
            Else
                cFileNm = oLIB.Files.ForceExt(cFileNm, "txt")
                Dim cFullNm As String = oLIB.AddBs(Master.ReportsDosPath) & cFileNm
                If Not Directory.Exists(Master.ReportsDosPath) Then
                    Directory.CreateDirectory(Master.ReportsDosPath)
                End If
                FileNameLast_v = cFullNm
                ' All four lists are cleared together so that rows from an earlier run can never
                ' mix with a new table.
                Me.pdDocuTable.Clear()
                Me.pdRepeat.Clear()
                Me.pdDetailTitle.Clear()
                Me.pdSummary.Clear()
                IsDocuStart_v = True
                Dim pgSttngs As System.Drawing.Printing.PageSettings = Me.PgSettings.PageSettings
                ' The printable height is the paper height minus the top and bottom margins, read
                ' after any widening by adjPapaerWidth. Example: a height of 1100 with margins of
                ' 100 and 0 gives 1000.
                Me.PgHeight_v = (pgSttngs.PaperSize.Height - pgSttngs.Margins.Top - pgSttngs.Margins.Bottom)
            End If
        End Sub
        ''' <summary>
        ''' Closes the table and renders it. The call does nothing if the table is not open, so a
        ''' second call prints nothing.
        ''' </summary>
        Public Sub TableStop()
            If IsDocuStart() Then
                ' The flag is cleared first. From here on, the guarded ToTable, ToRepeat and
                ' similar methods only show a message, and no method reopens the table.
                IsDocuStart_v = False

                ' Each TableStop makes its own printer, and its PgSettings are read back at the
                ' end.
                pdPRINTER = New PrintDosTable
                Me.pdDocuTable.TrimExcess()
                Me.pdRepeat.TrimExcess()
                Me.pdDetailTitle.TrimExcess()
                Me.pdSummary.TrimExcess()

                ' The running totals are built from the body rows before their indexes and back
                ' references are reset below. GetNew is used here only to get an instance to call
                ' MkRunningTotal on.
                Call GetNew.MkRunningTotal(Me.pdDocuTable)
                ' Detail-title rows are the same objects as in pdDocuTable. Because pdDocuTable is
                ' reset last, their Index ends up as their position in the body list, not in the
                ' detail-title list.
                Call ResetIndexes(Me.pdRepeat)
                Call ResetIndexes(Me.pdDetailTitle)
                Call ResetIndexes(Me.pdSummary)

                Dim bAvgPgsSummaryBand As Boolean = False
                ' Only the body list's result is kept: True when any body row has IsMasterSum set,
                ' and it is passed on as bAvgPgsSummaryBand.
                bAvgPgsSummaryBand = ResetIndexes(Me.pdDocuTable)

                ' The repeat, detail-title and summary lists must be given to the printer before
                ' DosTablePreview, which renders the body together with them.
                pdPRINTER.DosTableRepeat(Me.pdRepeat, Me.pdDetailTitle, Me.pdSummary)
                ' Every output option this class holds is passed here in one call. Changing these
                ' properties after TableStop has no effect on the output.
                pdPRINTER.DosTablePreview(Me.FileNameLast, _
                                           pdDocuTable, _
                                           Me.PgSettings, _
                                           Me.LineEjector, _
                                           Me.Print, _
                                           Me.PreviewTextMode, _
                                           Me.ShowMarginBoundsInPreview, _
                                           Me.LineNoPrint, _
                                           Pitch, _
                                           Me.PageBreakShow, _
                                           Me.PageNumberNOfM, _
                                           Me.DvgPreviewAlso, Me.DvgPreviewInitially, _
                                           Me.HelperRectangleShow, _
                                           Me.PreviewZoomAuto, _
                                           bAvgPgsSummaryBand, _
                                           Me.HelperWidthShow, Me.UseExternalDgv)

                ' Copies the printed state back onto PgSettings. If the caller passed its own
                ' settings object, that same object now shows whether printing happened.
                Me.PgSettings.Printed = pdPRINTER.PgSettings.IsPrinted
            End If
        End Sub
        Private Sub DosDGVInit()
            oDVG = New HisabSys.Controls.DataGridView
            With Me.oDVG
            End With
        End Sub

    #Region "Properties"
        ''' <summary>
        ''' Optional grid, disposed by Dispose; it is Nothing unless DosDGVInit has run.
        ''' </summary>
        Friend oDVG As HisabSys.Controls.DataGridView = Nothing
        ''' <summary>
        ''' Line ejector count from the constructor, passed on to the printer.
        ''' </summary>
        Private LineEjector_v As Integer = 0
        Public ReadOnly Property LineEjector As Integer
            Get
                Return LineEjector_v
            End Get
        End Property
        Private PgSettings_v As tPgSettings
        Public ReadOnly Property PgSettings As tPgSettings
            Get
                Return PgSettings_v
            End Get
        End Property
        ''' <summary>
        ''' Character pitch; it sets PgWidth, the allowed custom widths and the paper widening rule.
        ''' </summary>
        Private Pitch_v As eDotPitch = eDotPitch.CPI10
        Public ReadOnly Property Pitch As eDotPitch
            Get
                Return Me.Pitch_v
            End Get
        End Property
        Private PreviewTextMode_v As Boolean = False
        Public Property PreviewTextMode As Boolean
            Get
                Return PreviewTextMode_v
            End Get
            Set(value As Boolean)
                PreviewTextMode_v = value
            End Set
        End Property

        Private PreviewZoomAuto_v As Boolean = True
        Public Property PreviewZoomAuto As Boolean
            Get
                Return PreviewZoomAuto_v
            End Get
            Set(value As Boolean)
                PreviewZoomAuto_v = value
            End Set
        End Property
        Private ShowMarginBoundsInPreview_v As Boolean = False
        Public Property ShowMarginBoundsInPreview As Boolean
            Get
                Return ShowMarginBoundsInPreview_v
            End Get
            Set(value As Boolean)
                ShowMarginBoundsInPreview_v = value
            End Set
        End Property

        ''' <summary>
        ''' This initializer runs before the constructor body; the constructor then replaces it with
        ''' tools sized for the real pitch.
        ''' </summary>
        Private Tools_v As New tStringTools(Me.PgWidth)
        Public ReadOnly Property Tools As tStringTools
            Get
                Return Tools_v
            End Get
        End Property
        ''' <summary>
        ''' Creates an empty row tied to this table's page settings, helper rectangle flag and
        ''' pitch. Every row-building method starts from it, so these three settings stay the same
        ''' across all rows.
        ''' </summary>
        Public Function GetNew() As tDosTbl
            GetNew = New tDosTbl(Me.PgSettings)
            GetNew.HelperRectangleShow = Me.HelperRectangleShow
            GetNew.Pitch = Me.Pitch
        End Function
        ''' <summary>
        ''' Same as GetNew, but sets Text and passes the pitch on to any columns the new row already
        ''' has.
        ''' </summary>
        Public Function GetNew(ByVal cText As String) As tDosTbl
            GetNew = Me.GetNew()
            GetNew.HelperRectangleShow = Me.HelperRectangleShow
            GetNew.Pitch = Me.Pitch
            If GetNew.Cols.Count > 0 Then
                For Each clm As tDosTbl In GetNew.Cols
                    clm.Pitch = Me.Pitch
                Next
            End If
            GetNew.Text = cText
        End Function
        ''' <summary>
        ''' Reads the symbol from a throwaway row built by GetNew; nothing is added to any list.
        ''' </summary>
        Friend ReadOnly Property RsSymbol As String
            Get
                Return Me.GetNew.RsSymbol
            End Get
        End Property
        ''' <summary>
        ''' Builds a dashed rule row marked as a dot line, with normal print style and full
        ''' compression skipped. It is returned, not added to any list.
        ''' </summary>
        Public Function GetLine(Optional ByVal nLen As Integer = 0, Optional ByVal align As eHoriAlign = eHoriAlign.Left) As tDosTbl
            ' A length outside 1..ReportWidth becomes ReportWidth. Example with ReportWidth 90:
            ' 120 gives 90 dashes, 0 gives 90, and 40 gives 40.
            nLen = IIf(nLen > 0 AndAlso nLen <= Me.ReportWidth, nLen, Me.ReportWidth)
            Dim lin As tDosTbl = Me.GetNew
            With lin
                .SetColumnAttribs(nLen, False, 1)
                .Text = Me.Replicate(nLen)
                .Align = align
                .HelperRectangleShow = Me.HelperRectangleShow
                .EscCode = eEscPrint.Normal
                .SkipFullCompress = True
                .IsDotLine = True
            End With
            Return lin
        End Function
        ''' <summary>
        ''' One fixed control sequence: ESC, then "j", then "$".
        ''' </summary>
        Private ReadOnly Property RollbackLine As String
            Get
                Return Chr(27) & Chr(Asc("j")) & Chr(Asc("$"))
            End Get
        End Property
        ''' <summary>
        ''' Repeats the sequence nos times; zero or negative gives one copy. Example: nos = 3
        ''' returns nine characters.
        ''' </summary>
        Private ReadOnly Property RollbackLine(ByVal nos As Integer) As String
            Get
                If nos > 0 Then
                    Dim val As String = ""
                    For nin As Integer = 0 To nos - 1
                        val &= Chr(27) & Chr(Asc("j")) & Chr(Asc("$"))
                    Next nin
                    Return val
                Else
                    Return Me.RollbackLine()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Zero or negative counts mean the full ReportWidth. Example with ReportWidth 80:
        ''' Replicate("=", 0) gives 80 "=" characters.
        ''' </summary>
        Friend Function Replicate(ByVal chr1 As String, ByVal nos As Integer) As String
            nos = IIf(nos <= 0, Me.ReportWidth, nos)
            Return oLIB.Strings.Replicate(chr1, nos)
        End Function
        Friend Function Replicate(ByVal chr1 As String) As String
            Return oLIB.Strings.Replicate(chr1, Me.ReportWidth)
        End Function
        ''' <summary>
        ''' Dash version of Replicate, with the same rule that a count of zero or less means
        ''' ReportWidth.
        ''' </summary>
        Friend Function Replicate(ByVal nos As Integer) As String
            nos = IIf(nos <= 0, Me.ReportWidth, nos)
            Return oLIB.Strings.Replicate("-", nos)
        End Function
        Friend Function Replicate() As String
            Return oLIB.Strings.Replicate("-", Me.ReportWidth)
        End Function
        ''' <summary>
        ''' Joins two texts and puts the separator in only when both are non-empty. Trimmed example:
        ''' ("A ", " B") gives "A, B" and ("", "B") gives "B". Untrimmed, the emptiness check uses
        ''' the raw lengths, so ("A ", "") gives "A ".
        ''' </summary>
        Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, _
                                    Optional ByVal cInsertChars As String = ", ", _
                                    Optional ByVal bTrimmed As Boolean = True) As String
            If bTrimmed Then
                Return txt1.Trim & IIf(txt1.Trim.Length > 0 AndAlso txt2.Trim.Length > 0, cInsertChars, "") & txt2.Trim
            Else
                Return txt1 & IIf(txt1.Length > 0 AndAlso txt2.Length > 0, cInsertChars, "") & txt2
            End If
        End Function
        ''' <summary>
        ''' Full line width in characters for each pitch; any unknown pitch is treated as 80.
        ''' </summary>
        Public ReadOnly Property PgWidth As Integer
            Get
                Select Case Me.Pitch_v
                    Case eDotPitch.CPI10
                        Return 80
                    Case eDotPitch.CPI12
                        Return 96
                    Case eDotPitch.CPI15
                        Return 120
                    Case eDotPitch.CPI17
                        Return 136
                    Case Else
                        Return 80
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Holds 36 until TableStart replaces it with the paper height minus the top and bottom
        ''' margins.
        ''' </summary>
        Private PgHeight_v As Integer = 36
        Public ReadOnly Property PgHeight As Integer
            Get
                Return PgHeight_v
            End Get
        End Property

        Private LineNoPrint_v As Boolean = False
        Public Property LineNoPrint As Boolean
            Get
                Return LineNoPrint_v
            End Get
            Set(value As Boolean)
                LineNoPrint_v = value
            End Set
        End Property
        Private FileNameLast_v As String = ""
        Public ReadOnly Property FileNameLast As String
            Get
                Return FileNameLast_v
            End Get
        End Property
        Private PageBreakShow_v As Boolean = True
        Public Property PageBreakShow As Boolean
            Get
                Return PageBreakShow_v
            End Get
            Set(value As Boolean)
                PageBreakShow_v = value
            End Set
        End Property
        Private PageNumberNOfM_v As Boolean = False
        Public Property PageNumberNOfM As Boolean
            Get
                Return PageNumberNOfM_v
            End Get
            Set(value As Boolean)
                PageNumberNOfM_v = value
            End Set
        End Property

        Private HelperRectangleShow_v As Boolean = False
        Public Property HelperRectangleShow As Boolean
            Get
                Return HelperRectangleShow_v
            End Get
            Set(value As Boolean)
                HelperRectangleShow_v = value
            End Set
        End Property

        Private HelperWidthShow_v As Boolean = False
        Public Property HelperWidthShow As Boolean
            Get
                Return HelperWidthShow_v
            End Get
            Set(value As Boolean)
                HelperWidthShow_v = value
            End Set
        End Property
        Private UseExternalDGV_v As Boolean = False
        Public Property UseExternalDgv As Boolean
            Get
                Return UseExternalDGV_v
            End Get
            Set(value As Boolean)
                If value Then
                    value = False
                End If
                UseExternalDGV_v = value
            End Set
        End Property

        ''' <summary>
        ''' Counts only body rows; repeat-only and summary rows are not included, while detail
        ''' titles and detail bands are.
        ''' </summary>
        Public ReadOnly Property TotalRows As Integer
            Get
                Return Me.pdDocuTable.Count
            End Get
        End Property

        ''' <summary>
        ''' True from TableStart until TableStop. The guarded adding methods check it.
        ''' </summary>
        Private IsDocuStart_v As Boolean = False
        Public ReadOnly Property IsDocuStart As Boolean
            Get
                Return Me.IsDocuStart_v
            End Get
        End Property

        ''' <summary>
        ''' When set before TableStop, it is passed to DosTablePreview as the print request.
        ''' </summary>
        Private Print_v As Boolean = False
        Public Property Print As Boolean
            Get
                Return Print_v
            End Get
            Set(value As Boolean)
                Print_v = value
            End Set
        End Property
        Private DvgPreviewAlso_v As Boolean = True
        Public Property DvgPreviewAlso As Boolean
            Get
                Return DvgPreviewAlso_v
            End Get
            Set(value As Boolean)
                DvgPreviewAlso_v = value
            End Set
        End Property
        Private DvgPreviewInitially_v As Boolean = False
        Public Property DvgPreviewInitially As Boolean
            Get
                Return DvgPreviewInitially_v
            End Get
            Set(value As Boolean)
                DvgPreviewInitially_v = value
            End Set
        End Property

    #End Region

    #Region "Printing"
        ''' <summary>
        ''' Body rows in output order. Repeat rows, detail titles and summary rows are kept
        ''' separately, and detail titles are added to this list as well, as the same objects.
        ''' </summary>
        Private pdDocuTable As New List(Of HisabSys.Reports.tDosTbl)
        Private pdRepeat As New List(Of HisabSys.Reports.tDosTbl)
        Private pdDetailTitle As New List(Of HisabSys.Reports.tDosTbl)
        Private pdSummary As New List(Of HisabSys.Reports.tDosTbl)

        ''' <summary>
        ''' Created anew in each TableStop; it is Nothing before the first one.
        ''' </summary>
        Private pdPRINTER As PrintDosTable = Nothing

        ''' <summary>
        ''' Gives each row in the list its position, the table's pitch and width, and a back
        ''' reference to this table. It does the same for each column, plus each column's Sum when
        ''' there is one, and links each column to its parent row. Returns whether any row has
        ''' IsMasterSum set.
        ''' </summary>
        Private Function ResetIndexes(ByVal pdList As List(Of tDosTbl)) As Boolean
            Dim bAvgPgsSummaryBand As Boolean = False
            For nin As Integer = 0 To pdList.Count - 1
                pdList(nin).Index = nin
                pdList(nin).Pitch = Me.Pitch
                pdList(nin).Tag = Me.ReportWidth.ToString
                pdList(nin).ReportWidth_v = Me.ReportWidth
                pdList(nin).DosTable = Me
                ' Once one row sets the flag, later rows cannot clear it.
                If bAvgPgsSummaryBand = False Then
                    bAvgPgsSummaryBand = pdList(nin).IsMasterSum
                End If
                ' Rows without columns keep a Tag of just the report width. Rows with columns get
                ' "width/total", where the total is the sum of the column widths: report width 80
                ' with columns 30, 20 and 25 gives "80/75".
                If pdList(nin).Cols.Count > 0 Then
                    Dim clms As Integer = 0
                    For nIx As Integer = 0 To pdList(nin).Cols.Count - 1
                        pdList(nin).Cols(nIx).Index = nIx
                        pdList(nin).Cols(nIx).Pitch = Me.Pitch
                        pdList(nin).Cols(nIx).SetParent(pdList(nin))
                        pdList(nin).Cols(nIx).ReportWidth_v = Me.ReportWidth
                        pdList(nin).Cols(nIx).DosTable = Me
                        If pdList(nin).Cols(nIx).Sum IsNot Nothing Then
                            pdList(nin).Cols(nIx).Sum.ReportWidth_v = Me.ReportWidth
                            pdList(nin).Cols(nIx).Sum.DosTable = Me
                        End If
                        clms += pdList(nin).Cols(nIx).GetWidth()
                    Next nIx
                    pdList(nin).Tag = Me.ReportWidth.ToString & "/" & clms.ToString
                End If
            Next nin
            Return bAvgPgsSummaryBand
        End Function

        ''' <summary>
        ''' Debug helper: shows one message box per body row with its expression and width, and
        ''' marks column roots. It does not change anything.
        ''' </summary>
        Public Sub ReadDocuTable()
            If Me.pdDocuTable.Count > 0 Then
                For Each pdTable As tDosTbl In Me.pdDocuTable
                    If pdTable.IsColumnRoot = False Then
                        MessageBox.Show(pdTable.GetExpression(False) & vbCrLf & pdTable.Width.ToString)
                    Else
                        MessageBox.Show(pdTable.GetExpression(False) & vbCrLf & pdTable.Width.ToString & vbCrLf & pdTable.IsColumnRoot.ToString, "Column")
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Turns text plus an optional template row into a new row. With a template, it deep-clones
        ''' the template into a fresh GetNew row and sets the text; align, escStyle and txtCase are
        ''' then not applied here. Without a template, it builds a plain row from the text and those
        ''' formatting arguments.
        ''' </summary>
        Private Function ConvertToDosTable(ByVal cText As String, _
                                    ByVal docuTable As tDosTbl, _
                                    Optional ByVal align As eHoriAlign = eHoriAlign.Left, _
                                    Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                    Optional ByVal txtCase As eStrngCase = eStrngCase.Normal) As tDosTbl
            ' Two ESC characters are a marker meaning "use the template's own text". With no
            ' template the text becomes empty.
            If cText = Chr(27) & Chr(27) Then
                If docuTable IsNot Nothing Then
                    cText = docuTable.Text
                Else
                    cText = ""
                End If
            End If
            ' Cloning means later changes to the caller's template do not affect rows already
            ' added.
            If docuTable IsNot Nothing Then
                Dim pdDosTbl As tDosTbl = Me.GetNew()
                With pdDosTbl
                    .CloneDeep(docuTable)
                    .Text = cText
                End With
                If pdDosTbl.Cols.Count > 0 Then
                    For Each col As tDosTbl In pdDosTbl.Cols
                        If col.IsSum Then
                        End If
                    Next
                End If
                Return pdDosTbl
            Else
                ' Built directly instead of through GetNew, so HelperRectangleShow keeps the
                ' tDosTbl default rather than this table's setting.
                Return New tDosTbl(Me.PgSettings) With _
                    {.Text = cText, _
                     .Align = align, _
                     .EscCode = escStyle, _
                     .TextCase = txtCase, _
                     .Pitch = Me.Pitch}
            End If
        End Function
        ''' <summary>
        ''' Shared by the overloads that add text plus a template to a given list; the row always
        ''' uses left, normal, normal formatting when it has no template.
        ''' </summary>
        Private Sub ToDocuTable(ByVal cText As String, _
                                    ByVal docuTable As tDosTbl, _
                                    ByVal pdList As List(Of tDosTbl))
            Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(cText, docuTable, eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal)
            With pdDosTbl
            End With
            pdList.Add(pdDosTbl)
        End Sub
        ''' <summary>
        ''' Adds a body row from text and an optional template, only while the table is open.
        ''' </summary>
        Public Sub ToTable(ByVal cText As String, ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Me.ToDocuTable(cText, docuTable, Me.pdDocuTable)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Adds a plain body row that carries only the text.
        ''' </summary>
        Public Sub ToTable(ByVal cText As String)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.GetNew
                With pdDosTbl
                    .Text = cText
                End With
                pdDocuTable.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Adds a body row with explicit alignment, print style and case and no template.
        ''' </summary>
        Public Sub ToTable(ByVal cText As String, _
                                   ByVal align As eHoriAlign, _
                                   Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                   Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.GetNew
                With pdDosTbl
                    .Text = cText
                    .Align = align
                    .EscCode = escStyle
                    .TextCase = txtCase
                End With
                pdDocuTable.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Clones the template with its own text and copies its alignment, print style and case
        ''' onto the clone. docuTable must not be Nothing, because its properties are read directly.
        ''' </summary>
        Public Sub ToTable(ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(Chr(27) & Chr(27), docuTable)
                With pdDosTbl
                    .Align = docuTable.Align
                    .EscCode = docuTable.EscCode
                    .TextCase = docuTable.TextCase
                End With
                pdDocuTable.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' When docuTable is Nothing, the given formatting is used. When a template is present, the
        ''' clone's formatting comes from the template copy.
        ''' </summary>
        Public Sub ToTable(ByVal cText As String, _
                                   ByVal docuTable As tDosTbl, _
                                   Optional ByVal align As eHoriAlign = eHoriAlign.Left, _
                                   Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                   Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(cText, docuTable, align, escStyle, txtCase)
                pdDocuTable.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Adds two separate clones of the same template, one to the body and one to the repeat
        ''' list. Each call checks on its own whether the table is open.
        ''' </summary>
        Public Sub ToTableRepeat(ByVal docuTable As tDosTbl)
            Call Me.ToTable(docuTable)
            Call Me.ToRepeat(docuTable)
        End Sub
        ''' <summary>
        ''' Unlike most adding methods, this has no open-table check. A row added after TableStop
        ''' stays in pdSummary but is never rendered, because the table cannot be reopened.
        ''' </summary>
        Public Sub ToSummaryBand(ByVal cText As String)
            Dim pdDosTbl As tDosTbl = Me.GetNew
            With pdDosTbl
                .Text = cText
                .SummaryBand = True
            End With
            Me.pdSummary.Add(pdDosTbl)
        End Sub
        ''' <summary>
        ''' Formatted summary row; it has the same missing open-table check as the text-only
        ''' overload.
        ''' </summary>
        Public Sub ToSummaryBand(ByVal cText As String, _
                           ByVal align As eHoriAlign, _
                           Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                           Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            Dim pdDosTbl As tDosTbl = Me.GetNew
            With pdDosTbl
                .Text = cText
                .Align = align
                .EscCode = escStyle
                .TextCase = txtCase
                .SummaryBand = True
            End With
            Me.pdSummary.Add(pdDosTbl)

        End Sub
        ''' <summary>
        ''' Clones the template with its text and formatting and flags it as a summary-band row.
        ''' </summary>
        Public Sub ToSummaryBand(ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(Chr(27) & Chr(27), docuTable)
                With pdDosTbl
                    .Align = docuTable.Align
                    .EscCode = docuTable.EscCode
                    .TextCase = docuTable.TextCase
                    .SummaryBand = True
                End With
                Me.pdSummary.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If

        End Sub
        ''' <summary>
        ''' Summary row from text plus an optional template; the flag is set after the conversion so
        ''' it cannot be overwritten by the clone.
        ''' </summary>
        Public Sub ToSummaryBand(ByVal cText As String, _
                                 ByVal docuTable As tDosTbl, _
                                 Optional ByVal align As eHoriAlign = eHoriAlign.Left, _
                                 Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                 Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(cText, docuTable, align, escStyle, txtCase)
                pdDosTbl.SummaryBand = True
                Me.pdSummary.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Adds one object to both the body and the detail-title list, so a change made through
        ''' either list affects both. This overload does not check whether the table is open.
        ''' </summary>
        Public Sub ToDetailTitle(ByVal cText As String)
            Dim pdDosTbl As tDosTbl = Me.GetNew
            With pdDosTbl
                .Text = cText
                .DetailBand = False
                .DetailBandTitle = True
            End With
            Me.pdDocuTable.Add(pdDosTbl)
            Me.pdDetailTitle.Add(pdDosTbl)
        End Sub
        ''' <summary>
        ''' Template version of the detail title, shared between both lists like the text overload;
        ''' docuTable must not be Nothing.
        ''' </summary>
        Public Sub ToDetailTitle(ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(Chr(27) & Chr(27), docuTable)
                With pdDosTbl
                    .Align = docuTable.Align
                    .EscCode = docuTable.EscCode
                    .TextCase = docuTable.TextCase
                    .DetailBand = False
                    .DetailBandTitle = True
                End With
                Me.pdDocuTable.Add(pdDosTbl)
                Me.pdDetailTitle.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Adds a body marker row whose text is always "DETAIL BAND", whatever the template text
        ''' is; its flags are set so it is not treated as a title.
        ''' </summary>
        Public Sub ToDetailBand(ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(Chr(27) & Chr(27), docuTable)
                With pdDosTbl
                    .Text = "DETAIL BAND"
                    .Align = docuTable.Align
                    .EscCode = docuTable.EscCode
                    .TextCase = docuTable.TextCase
                    .DetailBand = True
                    .DetailBandTitle = False
                End With
                Me.pdDocuTable.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub

        ''' <summary>
        ''' Repeat rows go only to pdRepeat and are handed to the printer separately in TableStop;
        ''' they are not counted in TotalRows.
        ''' </summary>
        Public Sub ToRepeat(ByVal cText As String, ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Call Me.ToDocuTable(cText, docuTable, Me.pdRepeat)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Plain repeat row with the table's default formatting and only the given text.
        ''' </summary>
        Public Sub ToRepeat(ByVal cText As String)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.GetNew
                With pdDosTbl
                    .Text = cText
                End With
                Me.pdRepeat.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Repeat row with explicit formatting and no template.
        ''' </summary>
        Public Sub ToRepeat(ByVal cText As String, _
                                   ByVal align As eHoriAlign, _
                                   Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                   Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.GetNew
                With pdDosTbl
                    .Text = cText
                    .Align = align
                    .EscCode = escStyle
                    .TextCase = txtCase
                End With
                Me.pdRepeat.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' Template clone for the repeat list with the template's own text and formatting copied
        ''' over; docuTable must not be Nothing.
        ''' </summary>
        Public Sub ToRepeat(ByVal docuTable As tDosTbl)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(Chr(27) & Chr(27), docuTable)
                With pdDosTbl
                    .Align = docuTable.Align
                    .EscCode = docuTable.EscCode
                    .TextCase = docuTable.TextCase
                End With
                Me.pdRepeat.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If
        End Sub
        ''' <summary>
        ''' When a template is present, align, escStyle and txtCase are not applied, as in
        ''' ConvertToDosTable.
        ''' </summary>
        Public Sub ToRepeat(ByVal cText As String, ByVal docuTable As tDosTbl, _
                                   Optional ByVal align As eHoriAlign = eHoriAlign.Left, _
                                   Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                                   Optional ByVal txtCase As eStrngCase = eStrngCase.Normal)
            If Me.IsDocuStart Then
                Dim pdDosTbl As tDosTbl = Me.ConvertToDosTable(cText, docuTable, align, escStyle, txtCase)
                Me.pdRepeat.Add(pdDosTbl)
            Else
                MessageBox.Show("Use first the DosTableStart()")
            End If

        End Sub
        ''' <summary>
        ''' Returns a converted copy without adding it to any list, so callers can adjust it before
        ''' calling ToTable. It sets the text, the left adjustment and the pitch, including the
        ''' pitch of every column. This overload works even when the table is closed.
        ''' </summary>
        Public Function GetClone(ByVal docuTable As tDosTbl, ByVal cText As String, _
                    Optional ByVal align As eHoriAlign = eHoriAlign.Left, _
                    Optional ByVal escStyle As eEscPrint = eEscPrint.Normal, _
                    Optional ByVal txtCase As eStrngCase = eStrngCase.Normal, _
                    Optional ByVal nLeftAdj As Integer = 0) As tDosTbl
            Dim pdDosTbl As tDosTbl = Nothing
            pdDosTbl = Me.ConvertToDosTable(cText, docuTable, align, escStyle, txtCase)
            With pdDosTbl
                .Text = cText
                .LeftAdj = nLeftAdj
                .Pitch = Me.Pitch
            End With
            If pdDosTbl.Cols.Count > 0 Then
                For Each clm As tDosTbl In pdDosTbl.Cols
                    clm.Pitch = Me.Pitch
                Next
            End If
            Return pdDosTbl
        End Function
        ''' <summary>
        ''' Clones using the template's own text. A Nothing template gives an empty plain row, and a
        ''' closed table shows a message and returns Nothing.
        ''' </summary>
        Public Function GetClone(ByVal docuTable As tDosTbl) As tDosTbl
            If Me.IsDocuStart Then
                Dim cTxt As String = ""
                If docuTable IsNot Nothing Then
                    cTxt = docuTable.Text
                End If
                Return Me.GetClone(docuTable, cTxt)
            Else
                MessageBox.Show("Use first the DocuTableStart()")
                Return Nothing
            End If
        End Function
#End Region


    End Class

End Namespace
