' Exports a filtered WinForms BindingSource into an Excel worksheet held by an owner object. It
' also wraps a private hidden Excel instance that builds a one-sheet workbook, writes cells and
' saves it. FillData.BindingSource hands unfiltered sources to DataTable; otherwise it writes an
' optional header row, pushes the filtered rows as one two-dimensional array, fixes number and
' date formats, and can add a chart and a table through the owner. MakeCustom is constructed
' first, which creates the application, workbook and sheet through Start; it is then filled with
' ToCell and closed with Finish, which saves, quits Excel and releases the COM objects. sRange is
' a small 1-based row and column pair used to address cells.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Namespace HisabSys
Partial Public Class MyExcel

    Partial Public Class Making

        Partial Public Class FillData

            ''' <summary>
            ''' Fills up a complete BindingSource in a given cell from an optional specified column
            ''' Numeric columns are NOT resized. Everything else is autofitted
            ''' </summary>
            ''' <param name="startRow">Excel workbook start cell row</param>
            ''' <param name="startCol">Excel workbook start cell start column</param>
            ''' <param name="bs">Binding Source with properly populated datatable</param>
            ''' <param name="bHideColName">SHould the columnnames be hidden?</param>
            ''' <returns>The created range of data on worksheet</returns>
            ''' <remarks>If only a particular range of filtered columns is to be exported, then it can be done using @type System.Windows.Forms.BindingSource. 
            ''' A BindingSource which contains only a @type System.Data.DataColumn of a @type System.Data.DataTable, 
            ''' will return ONLY the column data</remarks>
            Public Function BindingSource(ByVal startRow As Integer, ByVal startCol As Integer,
                  ByVal bs As System.Windows.Forms.BindingSource,
                  Optional ByVal bHideColName As Boolean = False, Optional ByVal bRowAutoFit As Boolean = True,
                  Optional ByVal bColAutoFit As Boolean = True, Optional ByVal bGstDtFormat As Boolean = False,
                  Optional ByVal bWithChart As Boolean = False,
                  Optional ByVal nLeftOffset As Integer = 2, Optional ByVal nTopOffset As Integer = 0,
                  Optional ByVal nWidth As Double = 300.0, Optional ByVal nHeight As Double = 250.0) As Microsoft.Office.Interop.Excel.Range

                ' Only a non-null source is exported; a null source makes the function return
                ' Nothing.
                If Not bs Is Nothing Then
                    If TypeOf bs Is System.Windows.Forms.BindingSource Then
                        ' A null Filter sends the whole DataTable to DataTable with a clustered
                        ' column chart type; any assigned Filter takes the row-by-row path below.
                        If bs.Filter Is Nothing Then
                            'meaning no filter is assigned to the BindingSource
                            Return DataTable(startRow, startCol, CType(bs.DataSource, System.Data.DataTable), bHideColName, bRowAutoFit, bColAutoFit, bGstDtFormat, bWithChart, nLeftOffset, nTopOffset, nWidth, nHeight, Microsoft.Office.Interop.Excel.XlChartType.xlColumnClustered)
                        Else
                            'meains a filter is assigned to the BindingSource 
                            'So, only a custom range of filtered columns is expected to be exported
                            owner.HeaderRangeLast_v = Nothing
                            Dim excelRange As Microsoft.Office.Interop.Excel.Range = owner.GetRange(startRow, startCol)
                            Dim exStartRow As Integer = 1
                            exStartRow = owner.GetFirstCell(excelRange).Row
                            'Next row, which will be first row of record set
                            Dim dt As System.Data.DataTable = CType(bs.DataSource, System.Data.DataTable)
                            Dim exCol As Integer = 0
                            ' exCol is kept one column left of the start cell so the increment in
                            ' the header loop writes the first name in the start column; e.g.
                            ' start column 3 gives exCol 2, and headers land in 3, 4, 5 and so on.
                            exCol = owner.GetFirstCell(excelRange).Column - 1
                            If exCol < 0 Then exCol = 0
                            If bHideColName = False Then
                                Dim colName_Start As Microsoft.Office.Interop.Excel.Range = Nothing
                                Dim colName_Last As Microsoft.Office.Interop.Excel.Range = Nothing
                                For Each dc As System.Data.DataColumn In dt.Columns
                                    exCol += 1
                                    owner.oSheet.Cells(exStartRow, exCol).Value = dc.ColumnName
                                    ' The header range starts at the first header column
                                    ' written.
                                    colName_Start = owner.GetRange(exStartRow, Math.Min(If(colName_Start Is Nothing, exCol, colName_Start.Column), exCol))
                                    ' In the Using_NoHeader export type, the header in sheet
                                    ' column 1 is rewritten through ToProper when its name
                                    ' contains "ID"; every other header keeps its column name as
                                    ' is.
                                    If owner.ExportType_v = Exports.eExcel.Using_NoHeader Then
                                        If exCol = 1 Then
                                            'Only the first column, a "STUDENT_ID" should be converted to a proper case here for formatting
                                            If dc.ColumnName.Contains("ID") Then
                                                owner.oSheet.Cells(exStartRow, exCol).Value = HisabSys.ModuleSystem.ToProper(dc.ColumnName)
                                            End If
                                        End If
                                    End If
                                    ' colName_Last keeps the rightmost header column written, so
                                    ' after the loop the header range spans the first to the last
                                    ' header cell of the start row, e.g. columns 3 to 5.
                                    colName_Last = owner.GetRange(exStartRow, Math.Max(If(colName_Last Is Nothing, 1, colName_Last.Column), exCol))
                                Next
                                owner.HeaderRangeLast_v = owner.GetRange(colName_Start, colName_Last)
                            Else
                                ' With the header hidden, exStartRow is still the start row here,
                                ' and the increment below moves data one row lower in both
                                ' branches.
                                exStartRow = 0
                                exStartRow = owner.GetFirstCell(excelRange).Row
                            End If
                            exStartRow += 1 'Next row is the row from where, data filling ot the workbook is going to start

                            Dim nDataReadStartRow As Integer = exStartRow
                            Dim excelDataRange As Microsoft.Office.Interop.Excel.Range = Nothing
                            ' An empty filtered view writes no rows and skips the number formats,
                            ' leaving excelDataRange Nothing; autofit, chart and table steps still
                            ' run.
                            If bs.Count > 0 Then
                                ' Parallel lists: one holds a column number (DataTable index plus
                                ' one), the other a sample long number from that column, later
                                ' used to pick a fixed number format.
                                Dim lstItemLargeNumber As New List(Of Integer)
                                Dim lstItemLargeNumberValue As New List(Of String)

                                Dim rowCtr As Integer = exStartRow
                                ' The array is sized from the filtered count, so only the rows
                                ' kept by the filter are written.
                                Dim matrixData(bs.Count - 1, dt.Columns.Count - 1) As Object
                                ' Progress is the share of rows read; with 4 rows, index 2 reports
                                ' CInt(100 / 4 * 2) = 50.
                                For iR As Integer = 0 To bs.Count - 1
                                    HisabSys.ZENVAREX.WaitThermo.UpdateProgress(CInt(100 / bs.Count * iR), "Wait ...")
                                    HisabSys.ZENVAREX.WaitThermo.UpdateMessage = "Row..." & (iR + 1).ToString()
                                    ' bs.Item returns rows in the order of the filtered view, so
                                    ' iR indexes the view, not the underlying DataTable.
                                    Dim dv As System.Data.DataRowView = CType(bs.Item(iR), System.Data.DataRowView)
                                    For iC As Integer = 0 To dt.Columns.Count - 1
                                        'FillData in workbook starts from the first column of the non-empty range
                                        matrixData(iR, iC) = dv(iC)
                                        ' Values are inspected only when scientific format is off;
                                        ' a numeric value whose trimmed text is longer than 10
                                        ' characters would otherwise show in scientific notation.
                                        If MyExcel.ScientificFormat_v = False Then
                                            'TEst for big/long numbers if scienctificformat should be used
                                            If IsNumeric(dv(iC)) Then
                                                Dim numStr As String = dv(iC).ToString().Trim()
                                                If numStr.Length > 10 Then
                                                    'if the length of the numstr is > 10, then scientifiec format will be used
                                                    'So, replace it with a string for non-scientific format conversion
                                                    Dim curCol As Integer = iC + 1
                                                    ' A column is registered only by a long value
                                                    ' without a decimal point; a later long decimal
                                                    ' value then replaces its sample, switching the
                                                    ' column to "0.0#". E.g. "12345678901" followed by
                                                    ' "1234567890.25" ends with the decimal sample,
                                                    ' while a column holding only long decimals is never
                                                    ' registered.
                                                    If numStr.Contains(".") Then
                                                        If lstItemLargeNumber.Exists(Function(x) x = curCol) Then
                                                            Dim foundIdx As Integer = lstItemLargeNumber.FindIndex(Function(x) x = curCol)
                                                            lstItemLargeNumberValue(foundIdx) = numStr
                                                        End If
                                                    Else
                                                        If Not lstItemLargeNumber.Exists(Function(x) x = curCol) Then
                                                            lstItemLargeNumber.Add(curCol)
                                                            lstItemLargeNumberValue.Add(numStr)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next '' Cells of a row
                                Next '' Rows
                                ' The block is anchored at startCol and at the row after the
                                ' header; e.g. startRow 3, startCol 2, 4 columns and 5 rows fill
                                ' B4:E8.
                                Dim fillStart As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Cells(rowCtr, startCol)
                                Dim pastecol As Long = startCol + dt.Columns.Count - 1
                                ' The end column is clamped to 1 so Cells never receives a column
                                ' of zero or below.
                                If pastecol <= 0 Then pastecol = 1
                                Dim fillEnd As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Cells(rowCtr + bs.Count - 1, pastecol)
                                Dim range As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Range(fillStart, fillEnd)
                                ' Assigning the whole two-dimensional array in one Value call
                                ' writes every cell in a single interop call instead of one call
                                ' per cell.
                                range.Value = matrixData
                                ' The returned range starts at the start cell, so it includes the
                                ' header row: B3:E8 in the example above.
                                excelDataRange = owner.oSheet.Range(excelRange, fillEnd)
                                If MyExcel.ScientificFormat_v = False Then
                                    ' Formats go on the entire sheet column, so anything else in
                                    ' that column gets the same number format.
                                    For Each pos As Integer In lstItemLargeNumber
                                        ' pos is the DataTable column index plus one, so startCol +
                                        ' pos - 1 is the data's own sheet column.
                                        Dim activeCell As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Cells(1, startCol + pos - 1)
                                        ' IndexOf finds the matching slot in the parallel value
                                        ' list; a column is added only once, so the slot is
                                        ' unique.
                                        Dim idx As Integer = lstItemLargeNumber.IndexOf(pos)
                                        If lstItemLargeNumberValue(idx).ToString().Contains(".") Then
                                            activeCell.EntireColumn.NumberFormat = "0.0#"
                                        Else
                                            activeCell.EntireColumn.NumberFormat = "0"
                                        End If
                                    Next
                                End If
                                If bGstDtFormat Then
                                    For Each dc As System.Data.DataColumn In dt.Columns
                                        ' Date columns are picked by DataType; their sheet column
                                        ' is startCol plus the zero-based DataTable index, and the
                                        ' whole column gets the date format.
                                        If dc.DataType Is System.Type.GetType("System.DateTime") Then
                                            Dim activeCell As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Cells(1, startCol + dt.Columns.IndexOf(dc))
                                            activeCell.EntireColumn.NumberFormat = "dd-mmm-yy"    'yyyy-mm-dd
                                        End If
                                    Next
                                End If
                            End If ''bs.Count
                            ' Autofit works on every column and row of the sheet, not only the
                            ' exported block.
                            If bColAutoFit Then owner.oSheet.Columns.AutoFit()
                            If bRowAutoFit Then owner.oSheet.Rows.AutoFit()

                            If bWithChart Then
                                With CType(owner.oSheet.ChartObjects, Microsoft.Office.Interop.Excel.ChartObjects)
                                    ' The chart is positioned from the data range, or from the
                                    ' start cell when no rows were written, by following filled
                                    ' cells down and then to the right.
                                    Dim lastRow As Long = If(excelDataRange, excelRange).Cells.End(Microsoft.Office.Interop.Excel.XlDirection.xlDown).Row
                                    Dim lastCol As Long = If(excelDataRange, excelRange).Cells.End(Microsoft.Office.Interop.Excel.XlDirection.xlToRight).Column
                                    ' chartLeft is the left edge of the cell nLeftOffset columns
                                    ' past the last filled column, so the default 2 leaves one
                                    ' empty column between data and chart.
                                    Dim chartLeft As Double = owner.oSheet.Cells(lastRow, lastCol + nLeftOffset).Left
                                    ' nTopOffset is added only when no header range was recorded.
                                    Dim chartTop As Double = CType(If(Not owner.HeaderRangeLast Is Nothing, owner.HeaderRangeLast.Top, If(excelDataRange, excelRange).Cells.End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Top + nTopOffset), Double)
                                    Dim chrtobj As Microsoft.Office.Interop.Excel.ChartObject = .Add(chartLeft, chartTop, nWidth, nHeight)
                                    Dim cht As Microsoft.Office.Interop.Excel.Chart = chrtobj.Chart
                                    ' A1:D5 is used only when no data rows were written; otherwise
                                    ' the chart plots the exported range, header row included.
                                    Dim dataSource As Microsoft.Office.Interop.Excel.Range = owner.oSheet.Range("A1", "d5")
                                    If Not excelDataRange Is Nothing Then
                                        dataSource = excelDataRange
                                    End If
                                    cht.SetSourceData(dataSource)
                                    cht.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlColumnClustered
                                    Dim idx As Integer = owner.Charts.Count
                                    idx += 1    'since the below ChartsAdd is a 1-based index function
                                    ' The chart and its source range are registered with the owner
                                    ' at the next free position.
                                    owner.ChartsAdd(idx, cht, dataSource)
                                End With
                            End If

                            'The below variable is only used to set the name of a @ Microsoft.Office.Interop.Excel.ListObject table of the workbook
                            Dim tbl As Integer = owner.Tables.Count
                            tbl += 1    'since the below TablesAdd is a 1-based index function
                            ' The table is registered at the next free index with the header
                            ' range, which is Nothing when headers are hidden, and the data range,
                            ' which is Nothing when the view had no rows.
                            owner.TablesAdd(tbl, owner.HeaderRangeLast, excelDataRange)

                            ' The filtered path returns the header-plus-data range, or Nothing
                            ' when no rows were written.
                            BindingSource = excelDataRange
                            Exit Function
                        End If
                    End If
                Else
                    BindingSource = Nothing
                    Exit Function
                End If

                BindingSource = Nothing
            End Function

        End Class

    End Class

    ''' <summary>
    ''' Holds a sheet row and column; both are set only by the constructor and exposed read-only.
    ''' </summary>
    Public Structure sRange
        Public ReadOnly Property Row() As Integer
            Get
                Return _Row
            End Get
        End Property
        Private _Row As Integer
        Public ReadOnly Property Col() As Integer
            Get
                Return _Col
            End Get
        End Property
        Private _Col As Integer

        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            _Row = r
            _Col = c
        End Sub

        ''' <summary>
        ''' Excel rows and columns start at 1, so a coordinate of zero or below marks the pair as
        ''' unset; a default sRange with (0, 0) is empty.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            If _Row <= 0 Then Return True
            If _Col <= 0 Then Return True
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("sRange(Row={0}, Col={1})", Row, Col)
        End Function

    End Structure

    Partial Public Class MakeCustom
        Private oMyExcelMaking As Making = Nothing
        Private oExcel As Microsoft.Office.Interop.Excel.Application = Nothing
        Private oBook As Microsoft.Office.Interop.Excel.Workbook
        Private oSheet As Microsoft.Office.Interop.Excel.Worksheet
        Private sheetName_v As String = ""
        Private fileName_v As String = ""
        Private filePath_v As String = ""
        ''' <summary>
        ''' Becomes True only after Start completes without an exception.
        ''' </summary>
        Private bIsValidExcel As Boolean = False
        Public Sub New(ByVal sheetName As String, Optional ByVal fileName As String = "", Optional ByVal filePath As String = "")  'their names change as Workbook saved
            '*In this case always, call the Finish() function at the end of datafilling
            If IsEmpty(sheetName) Then
                WAIT_MSG = "Please specify a valid Sheet Name"
                Exit Sub
            End If
            oMyExcelMaking = New Making
            ' filePath_v is still "" here, so it always starts as ExportsPath and is replaced only
            ' when filePath names an existing directory.
            If filePath_v.Contains("\") = False Then filePath_v = SystemData.Master.ExportsPath
            If IsEmpty(filePath) = False Then
                If System.IO.Directory.Exists(filePath) = True Then filePath_v = filePath
            End If
            Dim excelEngine As New MyExcel
            sheetName_v = excelEngine.GetValidSheetName(sheetName)
            ' The file name comes from sheetName. saveFile joins it to the directory.
            fileName_v = excelEngine.GetValidFileName(eExport.Excel2007, sheetName)
            excelEngine = Nothing
            ' The application is created hidden; nothing is shown unless Finish later calls
            ' ShowLast for the saved file.
            oExcel = New Microsoft.Office.Interop.Excel.Application With {.Visible = False}
            Start()
        End Sub
        Private Sub Start()
            Try
                With oExcel
                    ' Screen updating, alerts and background error checking are switched off while
                    ' cells are written; Finish switches screen updating and alerts back on.
                    .ScreenUpdating = False
                    .DisplayAlerts = False
                    With .ErrorCheckingOptions
                        .BackgroundChecking = False
                        .NumberAsText = False
                    End With

                    oBook = .Workbooks.Add()
                    oBook.Saved = True
                    'So, there shouldn't be any other open workbook object in the parent ActiveApplication/ApplicationInstance 
                    If oBook.Sheets.Count > 1 Then
                        ' Deleting Sheets(1) Count - 1 times leaves only the last sheet; e.g. a
                        ' new workbook with 3 sheets loses two, and the one left becomes oSheet.
                        For idx As Integer = 1 To oBook.Sheets.Count - 1
                            .Sheets(1).Delete()
                        Next
                    End If
                    oSheet = CType(oBook.Sheets.Item(1), Microsoft.Office.Interop.Excel.Worksheet)
                    oSheet.Name = sheetName_v
                End With
                bIsValidExcel = True
            Catch ex As Exception
                Exit Sub
            End Try
        End Sub
        Public Sub Finish(Optional ByVal bDisplayFile As Boolean = True, Optional ByVal bAutofitColumns As Boolean = True,
                                Optional ByVal bAutofitRows As Boolean = True, Optional ByVal bKillForce As Boolean = False)
            ' The inner Try swallows autofit and save errors, so the Finally still restores
            ' settings, quits Excel and releases the COM references.
            Try
                Try
                    If bAutofitColumns Then oSheet.Columns.AutoFit()
                    If bAutofitRows Then oSheet.Rows.AutoFit()
                    oExcel.ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
                    saveAndClose()
                Catch ex As Exception
                End Try
            Finally
                With oExcel
                    .ScreenUpdating = True
                    .DisplayAlerts = True
                    With .ErrorCheckingOptions
                        .BackgroundChecking = False
                        .NumberAsText = False
                    End With
                    .Quit()
                End With
                ' Each COM reference is released after Quit; with bKillForce, every Excel process
                ' without a main window title is also ended.
                releaseObject(oExcel)
                releaseObject(oBook)
                releaseObject(oSheet)
                If bKillForce Then
                    closeExcelForced()
                End If
            End Try
            oExcel = Nothing
            oMyExcelMaking = Nothing
            ' After a successful save fileName_v holds the full path, and ShowLast runs only when
            ' that file exists and display was requested.
            If System.IO.File.Exists(fileName_v) And bDisplayFile Then ShowLast()
        End Sub
        Private Sub releaseObject(ByVal obj As Object)
            Try
                Marshal.ReleaseComObject(obj)
                obj = Nothing
            Catch ex As Exception
                obj = Nothing
            Finally
                ' A garbage collection is forced after every release, so wrappers that are no
                ' longer referenced are collected at once.
                GC.Collect()
            End Try
        End Sub
        Private Sub saveFile()
            Dim directory As String = ""
            directory = filePath_v
            ' Uses the same directory rule as the constructor: a path without a backslash falls
            ' back to ExportsPath.
            If directory.Contains("\") = False Then directory = SystemData.Master.ExportsPath
            fileName_v = System.IO.Path.Combine(directory, fileName_v)
            ' An existing file at the target path is deleted first, so SaveAs writes a new file
            ' there.
            If System.IO.File.Exists(fileName_v) Then
                System.IO.File.Delete(fileName_v)
            End If

            ' Casting to _Workbook reaches SaveAs and Close as methods; on the Workbook interface,
            ' Close is also the name of an event.
            CType(oExcel.ActiveWorkbook, Microsoft.Office.Interop.Excel._Workbook).SaveAs(fileName_v)
            LastCreatedFile_v = fileName_v
        End Sub
        Private Sub saveAndClose()
            saveFile()
            With oExcel
                CType(.ActiveWorkbook, Microsoft.Office.Interop.Excel._Workbook).Close(False)
                ' Every other workbook still open in this hidden instance is closed as well,
                ' without saving.
                For Each xbook As Microsoft.Office.Interop.Excel.Workbook In .Workbooks
                    CType(xbook, Microsoft.Office.Interop.Excel._Workbook).Close(False)
                Next
                ' Full also closes the Workbooks collection, and Forced ends windowless Excel
                ' processes; the mode is reset to Normal afterwards.
                If ExcelCloseMode = eExcelClose.Full Then
                    .Workbooks.Close()
                End If
                If ExcelCloseMode = eExcelClose.Forced Then
                    closeExcelForced()
                End If
                ExcelCloseMode = eExcelClose.Normal 'Now revert it back, since it can be set only once, 
                'as soon as the function comes out of Finish(), at the end of datafilling
            End With
        End Sub
        Private Sub closeExcelForced()
            'AS A LAST RESORT, NOTHING WORKED TO AUTOMATICALLY CLOSE EXCEL WORKBOOKS.
            'CAUTION: THERE MIGHT BE OTHER OPEN EXCEL FILES OF THE USER ALSO
            Dim proc As Process() = Process.GetProcessesByName("EXCEL")
            ' Processes are chosen only by an empty main window title, so any hidden Excel process
            ' on the machine is ended, not only oExcel.
            For Each pr As Process In proc
                If pr.MainWindowTitle = "" Then
                    pr.Kill()
                End If
            Next
        End Sub

        Public Sub ToCell(ByVal range As sRange, ByVal value As Object,
                               Optional ByVal bScientificFormat As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False)
            ' Unpacks the sRange into row and column and passes the format flags on unchanged.
            ToCell(range.Row, range.Col, value, bScientificFormat, bGstDtFormat)
        End Sub
        Public Sub ToCell(ByVal nRow As Integer, ByVal nCol As Integer, ByVal value As Object,
                               Optional ByVal bScientificFormat As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False)
            Dim crow As Integer = nRow
            Dim ccol As Integer = nCol
            Dim rng As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(crow, ccol)
            rng = oSheet.Cells(crow, ccol)
            ' Range(rng, rng) is the same single cell, addressed as a Range.
            Dim range As Microsoft.Office.Interop.Excel.Range = oSheet.Range(rng, rng)
            range.Value = value
            ' Unless scientific format is requested, the whole column gets "0.0#" when the value's
            ' text contains a decimal point, and "0" otherwise; e.g. 3.5 gets "0.0#" and
            ' 12345678901 gets "0". The check runs on any value, text included.
            If bScientificFormat = False Then
                If value.ToString.Contains(".") Then
                    range.EntireColumn.NumberFormat = "0.0#"
                Else
                    range.EntireColumn.NumberFormat = "0"
                End If
            End If
            ' The date format is applied last, so it overrides the number format chosen above for
            ' the same column.
            If bGstDtFormat = True Then
                range.EntireColumn.NumberFormat = "dd-mmm-yy"    'yyyy-mm-dd
            End If
        End Sub

        Public Function MyRange(ByVal row As Integer, ByVal col As Integer) As sRange
            ' The row and column are wrapped without any check; IsEmpty is what reports values of
            ' zero or below.
            Dim rng As New sRange(row, col)
            MyRange = rng
        End Function
        Private Function GetRange(ByVal rangeRef As sRange) As Microsoft.Office.Interop.Excel.Range
            GetRange = GetRange(rangeRef.Row, rangeRef.Col)
        End Function
        Private Function GetRange(ByVal row1 As Integer, ByVal col1 As Integer) As Microsoft.Office.Interop.Excel.Range
            GetRange = oSheet.Cells(row1, col1)
        End Function
        Private Function GetRange(ByVal c1 As Microsoft.Office.Interop.Excel.Range, ByVal c2 As Microsoft.Office.Interop.Excel.Range) As Microsoft.Office.Interop.Excel.Range
            GetRange = oSheet.Range(c1, c2)
        End Function
        Private Function GetRange(ByVal c1 As sRange, ByVal c2 As sRange) As Microsoft.Office.Interop.Excel.Range
            ' The end cell is one column right of c2; e.g. c1 (1,1) and c2 (3,2) give A1:C3.
            Dim ccol As Integer = 1
            ccol += c2.Col
            GetRange = oSheet.Range(GetRange(c1), GetRange(c2.Row, ccol))
        End Function
        Private Function GetRangeContiguous(ByVal celStart As sRange, ByVal selectDirection As eXlDirection) As Microsoft.Office.Interop.Excel.Range
            Dim startRange As Microsoft.Office.Interop.Excel.Range = GetRange(celStart)
            ' The direction is mapped by GetExcelDirection, and the end cell is found with
            ' Range.End from the start cell's address resolved through the application; the result
            ' spans start to end.
            Dim endRange As Microsoft.Office.Interop.Excel.Range = oExcel.Range(GetRange(celStart).Address).End(GetExcelDirection(selectDirection))
            GetRangeContiguous = GetRange(startRange, endRange)
        End Function
        Private Function GetRangeContiguous(ByVal celStart As Microsoft.Office.Interop.Excel.Range, ByVal selectDirection As Microsoft.Office.Interop.Excel.XlDirection) As Microsoft.Office.Interop.Excel.Range
            ' The same as above, but it takes a native Excel direction and a Range start cell
            ' directly.
            Dim endRange As Microsoft.Office.Interop.Excel.Range = oExcel.Range(celStart.Address).End(selectDirection)
            GetRangeContiguous = GetRange(celStart, endRange)
        End Function
        Public Function RangeIsEmpty(ByVal row1 As Integer, ByVal col1 As Integer) As Boolean
            ' An empty cell's Value comes back as Nothing through interop, which makes the result
            ' True.
            If oSheet.Cells(row1, col1).Value Is Nothing Then Return True
            Return False
        End Function
        Private Function GetExcelDirection(ByVal direction As eXlDirection) As Microsoft.Office.Interop.Excel.XlDirection
            ' Each known direction maps to Excel's value of the same name; anything else falls
            ' back to xlDown.
            Select Case direction
                Case eXlDirection.xlDown
                    Return Microsoft.Office.Interop.Excel.XlDirection.xlDown
                Case eXlDirection.xlToLeft
                    Return Microsoft.Office.Interop.Excel.XlDirection.xlToLeft
                Case eXlDirection.xlToRight
                    Return Microsoft.Office.Interop.Excel.XlDirection.xlToRight
                Case eXlDirection.xlUp
                    Return Microsoft.Office.Interop.Excel.XlDirection.xlUp
                Case Else
                    Return Microsoft.Office.Interop.Excel.XlDirection.xlDown
            End Select
        End Function
        Private Function GetExcelLineStyle(ByVal lineStyl As eXlLineStyle) As Microsoft.Office.Interop.Excel.XlLineStyle
            ' xlSolid maps to Excel's xlContinuous, and so does any unmatched style.
            Select Case lineStyl
                Case eXlLineStyle.xlDash
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlDash
                Case eXlLineStyle.xlDashDot
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlDashDot
                Case eXlLineStyle.xlDashDotDot
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlDashDotDot
                Case eXlLineStyle.xlDot
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlDot
                Case eXlLineStyle.xlDouble
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlDouble
                Case eXlLineStyle.xlSolid
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                Case Else
                    Return Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            End Select
        End Function
        Private Function GetExcelBorderWeight(ByVal borderWeight As eXlBorderWeight) As Microsoft.Office.Interop.Excel.XlBorderWeight
            ' Known weights map by name; any unmatched weight falls back to xlThin.
            Select Case borderWeight
                Case eXlBorderWeight.xlHairline
                    Return Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
                Case eXlBorderWeight.xlMedium
                    Return Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
                Case eXlBorderWeight.xlThick
                    Return Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick
                Case eXlBorderWeight.xlThin
                    Return Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                Case Else
                    Return Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
            End Select
        End Function

    End Class
End Class
End Namespace
