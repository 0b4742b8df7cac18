' Builds an Excel workbook through COM interop with one named sheet, lets the caller fill and
' select cells, then saves it in the chosen export format and closes Excel. The constructor starts
' a hidden Excel, works out the output path, and leaves oExcel_v, oBook_v and oSheet_v set for the
' cell and range helpers to use. Finish must be called once, after all writing is done: it saves,
' quits Excel, releases the three COM references and then runs the after-finish action. Range
' helpers that go through oExcel act on whatever sheet is active, which is the single sheet
' created here.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Namespace HisabSys
Partial Public Class MyExcel

    Partial Public Class Making


        ''' <summary>
        ''' The application, workbook and sheet are set in the constructor and set back to Nothing
        ''' in Finish, so no member that touches them may be used after Finish.
        ''' </summary>
        Dim oExcel_v As Excel.Application = Nothing
        Dim oBook_v As Excel.Workbook = Nothing
        Dim oSheet_v As Excel.Worksheet = Nothing
        Dim ExportType_v As Exports.eExcel = Exports.eExcel.Excel2007
        Dim SheetName_v As String = System.String.Empty
        Dim FileName_v As String = System.String.Empty
        Dim AfterFinishJob_v As eFinishedJob = eFinishedJob.ShowCreatedFile


        ''' <summary>
        ''' Both dictionaries are sorted by their integer key and are created fresh in the
        ''' constructor, whether or not the workbook gets built.
        ''' </summary>
        Dim _dTables As SortedDictionary(Of Integer, tTables) = Nothing

        Dim _dCharts As SortedDictionary(Of Integer, tChart) = Nothing

        ''' <summary>
        ''' Field initializers run before the constructor body, so these helpers receive Me before
        ''' any Excel object exists.
        ''' </summary>
        Dim Table_v As FillData = New FillData(Me)
        Dim More_v As Constants = New Constants(Me)
        Friend HeaderRangeLast_v As Excel.Range = Nothing
        ''' <summary>
        ''' When True, Finish stops the wait indicator and sets this back to False.
        ''' </summary>
        Dim wait_v As Boolean = False


        Public Sub New(ByVal sheetNm As String, ByVal cFileSaveNm As String,
                      Optional ByVal afterFinish As eFinishedJob = eFinishedJob.ShowCreatedFile,
                      Optional ByVal excelType As Exports.eExcel = Exports.eExcel.Excel2007)
            With Me
                .oExcel_v = New Excel.Application
                .oExcel_v.Visible = False
                .SheetName_v = sheetNm
                .FileName_v = cFileSaveNm
                .ExportType_v = excelType
                .AfterFinishJob_v = afterFinish
            End With
            With Me
                ._dTables = New SortedDictionary(Of Integer, tTables)
                ._dCharts = New SortedDictionary(Of Integer, tChart)
                ' The workbook and sheet are built only when IsCreated holds; otherwise oBook_v
                ' and oSheet_v stay Nothing.
                If .IsCreated Then
                    Dim BPromptFileSave As Boolean = False
                    ' sheetNm is passed ByRef and comes back cleaned. BPromptFileSave is passed by
                    ' value, so it stays False, and the dialog below opens only when cFileSaveNm
                    ' is empty.
                    .FileName_v = .GetFileName(sheetNm, cFileSaveNm, BPromptFileSave, CType(excelType, eExport))
                    ' When the dialog is cancelled, OpenSaveDialog returns the name it was given,
                    ' which is the cleaned name placed under ExportsPath.
                    If BPromptFileSave Or IsEmpty(cFileSaveNm) Then
                        .FileName_v = .OpenSaveDialog(ModuleSystem.AddBs(SystemData.Master.ExportsPath) & .FileName_v, CType(excelType, eExport))
                    Else
                        ' A caller name containing ":" is taken as a full path and used unchanged.
                        ' Otherwise the cleaned name goes under ExportsPath, so "Sales Q1" becomes
                        ' ExportsPath\SalesQ1 with the type's extension.
                        .FileName_v = IIf(cFileSaveNm.Contains(":"), cFileSaveNm, ModuleSystem.AddBs(SystemData.Master.ExportsPath) & .FileName_v)
                    End If

                    Dim oX = .oExcel
                    ' These settings are turned off for the build. With alerts off, SaveAs in
                    ' saveFile does not prompt. Finish turns updating and alerts back on before
                    ' quitting.
                    oX.ScreenUpdating = False
                    oX.DisplayAlerts = False                     'turn off warning messages
                    oX.ErrorCheckingOptions.BackgroundChecking = False 'turn off error check
                    oX.ErrorCheckingOptions.NumberAsText = False 'turn off error check
                    .oBook_v = oX.Workbooks.Add                  'open a new Excel workbook
                    .oBook_v.Saved = True                               'don't want to save on exit
                    ' Each pass deletes whatever is sheet 1 at that moment. With 3 sheets the loop
                    ' runs twice and leaves the last sheet as the only one.
                    If .oBook_v.Sheets.Count > 1 Then                   'turn off the other sheets in the book
                        For N = 1 To (.oBook_v.Sheets.Count - 1)
                            oX.Sheets(1).Delete()
                        Next
                    End If
                    .oSheet_v = .oBook.Sheets(1)                        'set reference to 1st sheet

                    ' This is the cleaned name from GetFileName: "My Report" becomes "MyReport",
                    ' and a blank name becomes "Sheet1".
                    .SheetName_v = sheetNm
                    .oSheet_v.Name = .SheetName_v

                End If

            End With

        End Sub

        Public Sub Finish(Optional ByVal bKillForce As Boolean = False)
            With Me

                ' The Finally block quits and releases Excel even if saving throws. In that case
                ' the exception carries on past End Try, and the forced kill and after-finish
                ' action are skipped.
                Try
                .oExcel.ActiveWindow.WindowState = XlWindowState.xlMaximized
                .saveFile()
                Finally
                .oExcel.ScreenUpdating = True
                .oExcel.DisplayAlerts = True
                .oExcel.Quit()
                ' releaseObject only clears its own copy of the reference, so the fields are set
                ' to Nothing separately below.
                .releaseObject(.oExcel)
                .releaseObject(.oBook)
                .releaseObject(.oSheet)
                .oExcel_v = Nothing
                .oBook_v = Nothing
                .oSheet_v = Nothing
                End Try
                ' The forced close kills every EXCEL process that has no main window title, not
                ' only the instance started here.
                If bKillForce Then .closeExcelForced()
                If .wait_v Then
                    ZENVAREX.WaitThermo.Stop(Nothing)
                    .wait_v = False
                End If
                ' Each action first checks that the file exists on disk, so a failed save opens
                ' nothing. ShowMessage reports either outcome.
                Select Case .AfterFinishJob
                    Case eFinishedJob.OpenLocation
                        If System.IO.File.Exists(.FileName) Then
                            Dim cPath As String = oLIB.Files.JustPath(.FileName)
                            Dim cName As String = oLIB.Files.JustFName(.FileName)
                            oLIB.Systems.Win.OpenExplorer(cPath, cName, AppWinStyle.NormalFocus)
                        End If

                    Case eFinishedJob.ShowMessage
                        Dim m As String = IIf(System.IO.File.Exists(.FileName), "Sucessfully created the file ", "Fail to create the file ") _
                                           & vbCrLf & .FileName
                        MessageBox.Show(m)
                    Case eFinishedJob.ShowCreatedFile
                        If System.IO.File.Exists(.FileName) Then System.Diagnostics.Process.Start(.FileName)
                End Select
            End With

        End Sub


        Public ReadOnly Property oExcel As Excel.Application
            Get
                Return Me.oExcel_v
            End Get
        End Property


        Public ReadOnly Property oBook As Excel.Workbook
            Get
                Return Me.oBook_v
            End Get
        End Property


        Public ReadOnly Property oSheet As Excel.Worksheet
            Get
                Return Me.oSheet_v
            End Get
        End Property


        Public ReadOnly Property ExportType As Exports.eExcel
            Get
                Return Me.ExportType_v
            End Get
        End Property

        ''' <summary>
        ''' Both names are cleaned of characters that would break a sheet name or a file name. The
        ''' sheet name goes back to the caller through ByRef, and the returned file name never
        ''' contains ":" or "\".
        ''' </summary>
        Private Function GetFileName(ByRef sheetNm As String, ByVal exclFileSaveNm As String,
                                       Optional ByVal bPromptFileSave As Boolean = False,
                                        Optional ByVal fileTyp As eExport = eExport.Excel2007) As String
            sheetNm = IIf(IsEmpty(sheetNm), "Sheet1", sheetNm)
            sheetNm = sheetNm.Trim.Replace(" ", "")
            ' Excel limits sheet names to 31 characters, so longer names are cut to their first
            ' 31.
            If sheetNm.Length() > 31 Then sheetNm = sheetNm.Substring(0, 31)

            exclFileSaveNm = IIf(IsEmpty(exclFileSaveNm), "Excel1", exclFileSaveNm.Trim)
            exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
            exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
            exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xlsx")

            ' Excel2007 keeps the xlsx forced just above. Every other listed type forces its own
            ' extension in place of it.
            Select Case fileTyp
                Case eExport.Excel2007

                Case eExport.Excel97_2003
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xls")
                Case eExport.CSV, eExport.CsvDos
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "csv")
                Case eExport.Text
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
                Case eExport.Html
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "html")
                Case eExport.TextUnicode
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
                Case eExport.PDF
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "pdf")
                Case eExport.Word
                    exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "docx")
            End Select

            If exclFileSaveNm.Length() > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218)
            ' The directory is created here because both the dialog's starting folder and the
            ' default save path sit under ExportsPath.
            If System.IO.Directory.Exists(SystemData.Master.ExportsPath) = False Then
                System.IO.Directory.CreateDirectory(SystemData.Master.ExportsPath)
            End If
            Return exclFileSaveNm
        End Function

        Private Function OpenSaveDialog(Optional ByVal exclFileSaveNm As String = "", Optional ByVal fileTyp As eExport = eExport.Excel2007) As String

            Dim fileSaveDialog As New SaveFileDialog
            With fileSaveDialog
                ' PDF, TextUnicode and Word are not handled in this Select, so their default
                ' extension stays ".xlsx".
                .DefaultExt = ".xlsx"
                Select Case fileTyp
                    Case eExport.Excel2007

                    Case eExport.Excel97_2003
                        .DefaultExt = ".xls"
                    Case eExport.CSV, eExport.CsvDos
                        .DefaultExt = ".csv"
                    Case eExport.Text
                        .DefaultExt = ".txt"
                    Case eExport.Html
                        .DefaultExt = ".html"
                End Select
                .AddExtension = True
                .InitialDirectory = SystemData.Master.ExportsPath
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "MyExcel: Export to "
                ' Word is not handled here, so it keeps the xlsx filter and the bare title set
                ' just above.
                Select Case fileTyp
                    Case eExport.Excel2007
                        .Filter = "Excel |*.xlsx"
                        .Title = .Title & "Excel (xlsx) file"
                    Case eExport.Excel97_2003
                        .Filter = "Excel |*.xls"
                        .Title = .Title & "Excel (xls) file"
                    Case eExport.CSV, eExport.CsvDos
                        .Filter = "CommaSeparatedValue |*.csv"
                        .Title = .Title & "Comma Separated Value (CSV) file"

                    Case eExport.Text
                        .Filter = "TextFile |*.txt"
                        .Title = .Title & "text file"

                    Case eExport.Html
                        .Filter = "WebFile |*.html"
                        .Title = .Title & "Web html file"

                    Case eExport.PDF
                        .Filter = "PortableDomument |*.pdf"
                        .Title = .Title & "unocode text file"

                    Case eExport.TextUnicode
                        .Filter = "TextFile |*.txt"
                        .Title = .Title & "unocode text file"
                End Select

                .OverwritePrompt = True
                .RestoreDirectory = True
                .ShowHelp = False
                .FileName = oLIB.Files.JustFName(exclFileSaveNm)

                ' On OK, FileName holds the full path the user chose, including the folder.
                If .ShowDialog() = DialogResult.OK Then
                    exclFileSaveNm = .FileName
                End If
                .Dispose()

            End With
            Return exclFileSaveNm

        End Function

        Public ReadOnly Property SheetName As String
            Get
                Return SheetName_v
            End Get
        End Property

        Public ReadOnly Property FileName As String
            Get
                Return FileName_v
            End Get
        End Property
        Public ReadOnly Property AfterFinishJob As eFinishedJob
            Get
                Return AfterFinishJob_v
            End Get
        End Property

        ''' <summary>
        ''' Any existing file at the target is deleted first. SaveAs then writes in the Excel file
        ''' format that matches ExportType. Word is not listed, so it falls to Case Else and is
        ''' saved in the default workbook format under its name.
        ''' </summary>
        Private Sub saveFile()
            Dim cFNm As String = FileName
            Dim typ As eExport = CType(ExportType, eExport)

            If System.IO.File.Exists(cFNm) = True Then System.IO.File.Delete(cFNm)
            Dim oX = oExcel

            Select Case typ
                Case eExport.Excel2007
                    oX.ActiveWorkbook.SaveAs(cFNm)
                Case eExport.Excel97_2003
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlExcel8)
                Case eExport.CSV
                    ' This stops Excel asking about format conversion when saving as CSV.
                    oX.ActiveWorkbook.DoNotPromptForConvert = True
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlCSV)
                Case eExport.CsvDos
                    oX.ActiveWorkbook.DoNotPromptForConvert = True
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlCSVMSDOS)
                Case eExport.Text
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlTextMSDOS)
                Case eExport.Html
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlHtml)
                Case eExport.TextUnicode
                    oX.ActiveWorkbook.SaveAs(cFNm, Excel.XlFileFormat.xlUnicodeText)
                Case eExport.PDF
                    Dim ActivePrinter = oX.ActiveSheet
                    ' The positional arguments are quality, include document properties, ignore
                    ' print areas, pages 1 to 10, and do not open after publishing. Only the
                    ' active sheet is exported.
                    ActivePrinter.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF,
                                                      cFNm,
                                                      Excel.XlFixedFormatQuality.xlQualityStandard,
                                                      True, True, 1, 10, False)

                Case Else
                    oX.ActiveWorkbook.SaveAs(cFNm)
            End Select

        End Sub

        ''' <summary>
        ''' Only windowless Excel processes are killed, matched by the process name EXCEL and an
        ''' empty main window title.
        ''' </summary>
        Private Sub closeExcelForced()
            Dim xlApp() As Process = System.Diagnostics.Process.GetProcessesByName("EXCEL")
            For Each i As Process In xlApp
                If i.MainWindowTitle = "" Then
                    i.Kill()
                End If
            Next
        End Sub


        ''' <summary>
        ''' Any failure from ReleaseComObject is swallowed. GC.Collect runs after every call, so
        ''' Finish forces three collections.
        ''' </summary>
        Private Sub releaseObject(ByVal obj As Object)
            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            Catch ex As Exception
                obj = Nothing
            Finally
                GC.Collect()
            End Try
        End Sub

        Public Sub AutoFitColumns()
            oSheet.Columns.AutoFit()
        End Sub

        Public Sub AutoFitRows()
            oSheet.Rows.AutoFit()
        End Sub

        Public Sub SelectFirstCell()
            oSheet.Cells(1, 1).Select()
        End Sub

        ''' <summary>
        ''' As the default property, this lets callers write m(row, col) = value, with 1-based
        ''' indices. Any error, such as a row or column of 0, is swallowed and nothing is written.
        ''' </summary>
        Default Public WriteOnly Property ToCell(ByVal row As Integer, ByVal col As Integer) As Object
            Set(ByVal value As Object)
                Try
                    oSheet_v.Cells(row, col).Value = value
                Catch ex As Exception

                End Try

            End Set
        End Property

        Public Function GetRange(ByVal row1 As Integer, ByVal col1 As Integer) As Excel.Range

            Return CType(oSheet.Cells(row1, col1), Excel.Range)
        End Function ' \\ GetRange()

        '''SET RANGE BY EXCEL RANGEs
        Public Function GetRange(ByVal c1 As Excel.Range, c2 As Excel.Range) As Excel.Range
            ' The result runs from c1 to c2 on oSheet and covers the rectangle between the two
            ' cells.
            Return oSheet.Range(c1, c2)
        End Function ' \\ GetRange()

        '''GETs RANGE selecT
        Public Function GetRangeContiguous(ByVal celStart As Excel.Range, selectDirection As Excel.XlDirection) As Excel.Range
            ' End moves from celStart to the last filled cell of the block in the given direction,
            ' the same way Ctrl+arrow does. The returned range covers celStart through that cell.
            Dim s = oExcel.Range(celStart, celStart.End(selectDirection))

            Return GetRange(celStart, s)
        End Function

        Public Function GetRangeContiguous(ByVal row1 As Integer, ByVal col1 As Integer, selectDirection As Excel.XlDirection) As Excel.Range
            Dim celStart As Excel.Range = GetRange(row1, col1)

            Return GetRangeContiguous(celStart, selectDirection)
        End Function


        Public Function SelectCell(ByVal row1 As Integer, ByVal col1 As Integer) As Excel.Range
            Dim r1 As Excel.Range = GetRange(row1, col1)
            ' The range r1 at the given row and column is selected directly.
            r1.Select()
            Return r1
        End Function
        Public WriteOnly Property SelectRange As Excel.Range

            Set(ByVal value As Excel.Range)
                value.Select()

            End Set
        End Property
        Public Sub SelectAll()

            ' This and the other oExcel-based selectors act on the active sheet, not on oSheet by
            ' reference.
            oExcel.Cells.Select()
        End Sub

        Public Sub SelectRow(ByVal rowIndex As Integer)

            oExcel.Rows(rowIndex).Select()
        End Sub

        Public Sub SelectColumn(ByVal colIndex As Integer)

            oExcel.Columns(colIndex).Select()
        End Sub

        Public Sub SelectLastNonBlankCellInColumn()

            ' This stops at the last filled cell before the first blank below A1. If A2 is blank,
            ' it jumps to the next filled cell or to the sheet's last row.
            oExcel.Range("A1").End(XlDirection.xlDown).Select()
        End Sub

        Public Sub SelectLastNonBlankCellInRow()

            oExcel.Range("A1").End(XlDirection.xlToRight).Select()
        End Sub

        ''' <summary>
        ''' This does the same as GetRangeContiguous with the row and column overload, then selects
        ''' the range it returns.
        ''' </summary>
        Public Function SelectContiguous(ByVal row1 As Integer, ByVal col1 As Integer, selectDirection As Excel.XlDirection) As Excel.Range
            Dim celStart As Excel.Range = GetRange(row1, col1)

            Dim s As Excel.Range = oExcel.Range(celStart, celStart.End(selectDirection))

            Dim r1 As Excel.Range = GetRange(celStart, s)
            r1.Select()

            Return r1

        End Function

        Public Sub SelectRegionCurrent()
            ' CurrentRegion grows out from A1 until it meets blank rows and columns, so data
            ' separated from A1 by an empty row or column is left out.
            oExcel.Range("A1").CurrentRegion.Select()
        End Sub

    End Class


End Class
End Namespace
