' Adds charting, table-range, autofill and export helpers to MyExcel on top of Excel COM interop.
' The AutoFill setters in Constants work out a source cell and a destination, then pass them to
' AutoFillDone, which can seed an empty source cell before calling Range.AutoFill. tChart and
' tTables hold an Excel chart or a header/data range pair for a MyExcel.Making owner, and their
' members read or change those objects. The shared Exports methods check a source (SQL text,
' DataTable, BindingSource or DataGridView), turn a format enum into eExport, and pass the work to
' a new MyExcel instance. Validation failures set WAIT_MSG instead of throwing.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.Drawing

Namespace HisabSys
Partial Public Class MyExcel

    Partial Public Class Constants
        ''' <summary>
        ''' Assigning an XlAutoFillType here runs the fill at once, and the value is not stored,
        ''' which is why there is no getter. The destination cell is looked up from destRow/destCol
        ''' through owner.GetRange. The fill then runs from (row1, col1) through that cell in
        ''' AutoFillDone.
        ''' </summary>
        WriteOnly Property AutoFill(ByVal row1 As Integer, ByVal col1 As Integer, ByVal destRow As Integer, ByVal destCol As Integer, Optional ByVal yourValue As Object = Nothing, Optional ByVal bChkEmpty As Boolean = True) As XlAutoFillType
            Set(ByVal autoFillTyp As XlAutoFillType)
                Dim rang1 As Excel.Range = owner.GetRange(row1, col1)
                Dim destRang As Excel.Range = owner.GetRange(destRow, destCol)
                AutoFillDone(autoFillTyp, row1, col1, destRang, yourValue, bChkEmpty)
            End Set
        End Property
        ''' <summary>
        ''' Same as the row/column overload, but the caller supplies the destination range directly.
        ''' The range should lie on owner.oSheet, because AutoFillDone builds both addresses against
        ''' that sheet.
        ''' </summary>
        WriteOnly Property AutoFill(ByVal row1 As Integer, ByVal col1 As Integer, ByVal destRang As Excel.Range,
         Optional ByVal yourValue As Object = Nothing, Optional ByVal bChkEmpty As Boolean = True) As XlAutoFillType
            Set(ByVal autoFillTyp As XlAutoFillType)
                Dim rang1 As Excel.Range = owner.GetRange(row1, col1)
                Dim rang2 As Excel.Range = destRang
                AutoFillDone(autoFillTyp, row1, col1, rang2, yourValue, bChkEmpty)
            End Set
        End Property
        ''' <summary>
        ''' Fills from the single source cell at (row1, col1) to destRang. If yourValue is given, it
        ''' is first written into the source cell. When bChkEmpty is set and the cell is still
        ''' empty, a starting value is chosen from the fill type so that Excel has something to
        ''' extend. Example: source A2 is empty, the destination is A10 and the type is
        ''' xlFillSeries. A2 receives 1, and then A2 is auto-filled over A2:A10 as a series starting
        ''' at 1.
        ''' </summary>
        Private Sub AutoFillDone(ByVal autoFillTyp As XlAutoFillType, ByVal row1 As Integer, ByVal col1 As Integer, ByVal destRang As Excel.Range, Optional ByVal yourValue As Object = Nothing, Optional ByVal bChkEmpty As Boolean = True)
            Dim rang1 As Excel.Range = owner.GetRange(row1, col1)
            Dim rang2 As Excel.Range = destRang
            ' The given value is written before the emptiness check, so a supplied value is never
            ' overwritten by the seeding below.
            If yourValue IsNot Nothing Then
                owner.oSheet.Cells(row1, col1).Value = yourValue
            End If
            If bChkEmpty Then
                ' An empty cell reads back as Nothing through interop. A cell holding any value,
                ' even zero, skips the seeding step.
                If owner.oSheet.Cells(row1, col1).Value Is Nothing Then
                    Select Case autoFillTyp
                        ' Default, copy, formats, values, flash fill and the trend types seed
                        ' nothing. For these, an empty source cell is filled as empty.
                        Case XlAutoFillType.xlFillDefault

                        Case XlAutoFillType.xlFillCopy

                        Case XlAutoFillType.xlFillDays
                            ' Today's day-of-week name in the current culture, for example the
                            ' local name of Monday. Excel extends it day by day.
                            owner.oSheet.Cells(row1, col1).Value = CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(CultureInfo.CurrentCulture.Calendar.GetDayOfWeek(Now))
                        Case XlAutoFillType.xlFillFormats

                        Case XlAutoFillType.xlFillMonths
                            ' The "MMMM" format gives the full month name in the current culture,
                            ' which Excel then steps month by month.
                            owner.oSheet.Cells(row1, col1).Value = Now.ToString("MMMM")
                        Case XlAutoFillType.xlFillSeries
                            ' Numeric series always starts at 1 when no value was supplied.
                            owner.oSheet.Cells(row1, col1).Value = 1
                        Case XlAutoFillType.xlFillValues

                        Case XlAutoFillType.xlFillWeekdays
                            ' Weekday fill is seeded the same way as day fill, with today's day
                            ' name in the current culture.
                            owner.oSheet.Cells(row1, col1).Value = CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(CultureInfo.CurrentCulture.Calendar.GetDayOfWeek(Now))
                        Case XlAutoFillType.xlFillYears
                            ' Year fill is seeded with the current year as a plain number.
                            owner.oSheet.Cells(row1, col1).Value = Now.Year
                        Case XlAutoFillType.xlFlashFill

                        Case XlAutoFillType.xlGrowthTrend

                        Case XlAutoFillType.xlLinearTrend

                    End Select
                End If
            End If


            ' Flash fill is never passed to Range.AutoFill. Only a message is left in WAIT_MSG,
            ' and no cells change.
            If autoFillTyp = XlAutoFillType.xlFlashFill Then
                WAIT_MSG = "Ignore FlashFill and do manually (AutoFill)"
            Else
                ' The source is the one-cell range rang1:rang1, and the target is rang1 through
                ' rang2. Excel requires the target of AutoFill to include the source, so the
                ' destination must lie in line with the source cell, along its row or column.
                CType(owner.oSheet, Excel._Worksheet).Range(ModuleExcel.RangeAddress(rang1, rang1)).AutoFill(CType(owner.oSheet, Excel._Worksheet).Range(ModuleExcel.RangeAddress(rang1, rang2)), autoFillTyp)
            End If
        End Sub
        ''' <summary>
        ''' Adds an embedded chart at left 10, top 30, sized 350 by 250 points, and draws it from
        ''' dataRange with series taken from rows. The chart type is set to line-with-markers after
        ''' the source data is bound, and the value axis then shows its numbers in thousands.
        ''' </summary>
        Private Sub Chart(ByVal dataRange As Excel.Range)
            Dim chartss As ChartObjects = CType(owner.oSheet, Excel._Worksheet).ChartObjects()
            Dim chartObj As ChartObject = chartss.Add(10, 30, 350, 250)
            chartObj.Chart.ChartStyle = 42
            Dim cht As Microsoft.Office.Interop.Excel.Chart = chartObj.Chart
            cht.SetSourceData(CType(dataRange, Excel.Range), XlRowCol.xlRows)
            cht.ChartType = XlChartType.xlLineMarkers
            CType(cht, Excel._Chart).Axes(Excel.XlAxisType.xlValue).DisplayUnit = XlDisplayUnit.xlThousands
        End Sub

    End Class


    ''' <summary>
    ''' Wraps one Excel chart and the range it was drawn from. Each accessor first checks that a
    ''' chart is held, so a wrapper built with Nothing returns Nothing or the enum default on reads
    ''' and ignores writes.
    ''' </summary>
    Public Class tChart
        Dim owner As MyExcel.Making
        Private Chart_v As Excel.Chart = Nothing
        Private ChartRange_v As Excel.Range = Nothing
        Friend Sub New(owner_v As MyExcel.Making, chart As Excel.Chart, chrtRange As Excel.Range)
            owner = owner_v
            Chart_v = chart
            ChartRange_v = chrtRange
        End Sub
        ReadOnly Property Chart As Excel.Chart
            Get
                Return Chart_v
            End Get
        End Property
        ReadOnly Property ChartRange As Excel.Range
            Get
                Return ChartRange_v
            End Get
        End Property
        ''' <summary>
        ''' Reads or sets the display unit of the primary axis of the given type, which defaults to
        ''' the value axis. With no chart, the getter's Return Nothing gives the enum's zero value,
        ''' not a real unit.
        ''' </summary>
        Property DisplayUnit(Optional axis As Excel.XlAxisType = XlAxisType.xlValue) As Excel.XlDisplayUnit
            Get
                If Chart IsNot Nothing Then
                    Return CType(CType(Chart, Excel._Chart).Axes(axis, XlAxisGroup.xlPrimary).DisplayUnit, Excel.XlDisplayUnit)
                End If
                Return Nothing
            End Get
            Set(ByVal value As Excel.XlDisplayUnit)
                If Chart IsNot Nothing Then
                    CType(Chart, Excel._Chart).Axes(axis, XlAxisGroup.xlPrimary).DisplayUnit = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' With no chart, the getter returns the zero value of XlChartType, and the setter does
        ''' nothing.
        ''' </summary>
        Property ChartType As Excel.XlChartType
            Get
                If Chart IsNot Nothing Then
                    Return Chart.ChartType
                End If
                Return Nothing
            End Get
            Set(ByVal value As Excel.XlChartType)
                If Chart IsNot Nothing Then
                    Chart.ChartType = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Series indexes are 1-based, as in Excel collections. The index is only compared against
        ''' the series count, so a value of 0 or below reaches SeriesCollection and fails there. Any
        ''' error raised while turning on labels is caught and dropped, so the caller gets no
        ''' signal.
        ''' </summary>
        Sub SetDataLabel(ByVal seriesIndex As Integer)
            If Chart IsNot Nothing Then
                If CType(Chart, Excel._Chart).SeriesCollection().Count >= seriesIndex Then
                    Try
                        Dim serx As Excel.Series = CType(Chart, Excel._Chart).SeriesCollection(seriesIndex)
                        serx.HasDataLabels = True
                    Catch ex As Exception

                    End Try
                End If
            End If
        End Sub
        ''' <summary>
        ''' Uses the same count check as SetDataLabel but catches nothing, so an error from
        ''' SeriesCollection reaches the caller. An index above the count, or a missing chart,
        ''' returns Nothing.
        ''' </summary>
        Function GetSeries(ByVal seriesIndex As Integer) As Excel.Series
            If Chart IsNot Nothing Then
                If CType(Chart, Excel._Chart).SeriesCollection().Count >= seriesIndex Then
                    Return CType(CType(Chart, Excel._Chart).SeriesCollection(seriesIndex), Excel.Series)
                End If
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the chart's ChartTitle object as Excel reports it, without checking HasTitle
        ''' first.
        ''' </summary>
        ReadOnly Property ChartTitle As Excel.ChartTitle
            Get
                If Chart IsNot Nothing Then
                    Return Chart.ChartTitle
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' When IsEmpty reports the value as empty, the title is hidden. Otherwise the title is
        ''' shown and then its text is set. HasTitle must be True before ChartTitle.Text can be
        ''' written, which is why the flag is set first.
        ''' </summary>
        WriteOnly Property Title As String
            Set(ByVal value As String)
                If Chart IsNot Nothing Then
                    Chart.HasTitle = Not IsEmpty(value.ToString)
                    If IsEmpty(value.ToString) = False Then
                        Chart.ChartTitle.Text = value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Titles the primary value axis, rotated upward by default. HasTitle is switched on before
        ''' AxisTitle is touched, because the axis title object exists only while HasTitle is True.
        ''' An empty value turns the title off.
        ''' </summary>
        WriteOnly Property YaxisTitle(Optional ByVal orientation As Excel.XlOrientation = Excel.XlOrientation.xlUpward) As String
            Set(ByVal value As String)
                If Chart IsNot Nothing Then
                    With CType(CType(Chart, Excel._Chart).Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary), Excel.Axis)
                        .HasTitle = Not IsEmpty(value.ToString)
                        If IsEmpty(value.ToString) = False Then
                            .AxisTitle.Text = value
                            .AxisTitle.Orientation = orientation
                        End If
                    End With
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the chart axis for the given type and group, or Nothing when no chart is held.
        ''' </summary>
        Function GetAxis(ByVal axisTyp As Excel.XlAxisType, ByVal axisGroup As Excel.XlAxisGroup) As Excel.Axis
            If Chart IsNot Nothing Then
                Return CType(CType(Chart, Excel._Chart).Axes(axisTyp, axisGroup), Excel.Axis)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Titles the primary category axis, horizontal by default, with the same show/hide rule as
        ''' YaxisTitle.
        ''' </summary>
        WriteOnly Property XaxisTitle(Optional ByVal orientation As Excel.XlOrientation = Excel.XlOrientation.xlHorizontal) As String
            Set(ByVal value As String)
                If Chart IsNot Nothing Then
                    With CType(CType(Chart, Excel._Chart).Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary), Excel.Axis)
                        .HasTitle = Not IsEmpty(value.ToString)
                        If IsEmpty(value.ToString) = False Then
                            .AxisTitle.Text = value
                            .AxisTitle.Orientation = orientation
                        End If
                    End With
                End If
            End Set
        End Property
        ''' <summary>
        ''' Private helper. It appends a new series whose X values come from A2:A7 on the owner's
        ''' sheet, then colours that series' fifth point.
        ''' </summary>
        Private Sub oth()

            Dim sc1 As SeriesCollection = CType(CType(Chart, Excel._Chart).SeriesCollection(), SeriesCollection)
            Dim s As Series

            s = sc1.NewSeries
            s.XValues = owner.oSheet.Range("A2", "A7")
            s.Points(5).Color = Drawing.Color.Red
        End Sub
        End Class

    ''' <summary>
    ''' Holds a table's header range and data range separately, as set by the Friend constructor.
    ''' RangeFull joins them on demand.
    ''' </summary>
    Public Class tTables
        Private RangeHeader_v As Excel.Range = Nothing
        Private RangeData_v As Excel.Range = Nothing
        Private owner As MyExcel.Making
        ReadOnly Property RangeHeader As Excel.Range
            Get
                Return RangeHeader_v
            End Get
        End Property

        ReadOnly Property RangeData As Excel.Range
            Get
                Return RangeData_v
            End Get
        End Property

        ReadOnly Property RangeFull As Excel.Range
            Get
                ' Both ranges must be set for a combined range. Otherwise RangeFull is Nothing.
                ' The combined block comes from owner.GetRange given the header and data ranges.
                If RangeHeader IsNot Nothing And RangeData IsNot Nothing Then
                    Return owner.GetRange(RangeHeader, RangeData)
                End If
                Return Nothing
            End Get
        End Property
        Friend Sub New(owner_v As MyExcel.Making, header As Excel.Range, dataOnly As Excel.Range)
            owner = owner_v
            RangeHeader_v = header
            RangeData_v = dataOnly
        End Sub

    End Class


    Partial Public NotInheritable Class Exports
        ''' <summary>
        ''' Only Excel2007 maps to the 2007 export format. Every other eExcel value falls back to
        ''' Excel97_2003.
        ''' </summary>
        Private Shared Function getFormat(ByVal exclTyp As eExcel) As eExport
            If exclTyp = eExcel.Excel2007 Then
                Return eExport.Excel2007
            End If
            Return eExport.Excel97_2003
        End Function
        ''' <summary>
        ''' Exports a source to an Excel file. A string is treated as a SQL query and run into a
        ''' DataTable, and a DataTable is exported as is. A BindingSource is exported through its
        ''' filter path or its underlying table. Source objects of any other type are passed over
        ''' without a message.
        ''' </summary>
        Public Shared Sub Excel(ByVal sheetNm As String, ByVal cFileSaveNm As String, ByVal source As Object,
                                Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False,
                                Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False,
                           Optional ByVal excelType As MyExcel.Exports.eExcel = MyExcel.Exports.eExcel.Excel2007)
            If source IsNot Nothing Then
                Dim xlx As MyExcel = New MyExcel
                If TypeOf (source) Is String Then
                    If IsEmpty(source.ToString) = False Then
                        source = source.ToString
                        ' The query text is only accepted when "FROM" appears after position 0 and
                        ' the trimmed text begins with SELECT. Example: " select a from t"
                        ' uppercases to a string with FROM at index 10, and its trimmed form
                        ' starts with SELECT, so it passes. "FROM t" fails and sets WAIT_MSG.
                        If source.ToUpper.IndexOf("FROM") > 0 Then
                            If source.ToString.Trim.ToUpper.IndexOf("SELECT") = 0 Then
                                ' getDataTable runs the accepted query, and its result table is
                                ' what gets written to the file.
                                Dim dttable As DataTable = getDataTable(source)
                                xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormat(excelType), bGstDtFormat, bKillForce, bHideColName)
                            Else
                                WAIT_MSG = "Invalid SQL > " + source
                            End If
                        Else
                            WAIT_MSG = "Invalid SQL > " + source
                        End If
                    Else
                        WAIT_MSG = "Empty SQL Statemnt !"
                    End If
                ElseIf TypeOf (source) Is DataTable Then
                    Dim dttable As DataTable = CType(source, DataTable)
                    xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormat(excelType), bGstDtFormat, bKillForce, bHideColName)
                ElseIf TypeOf (source) Is BindingSource Then
                    ' A BindingSource whose Filter has been set is exported through ToExport_BS
                    ' instead of its raw DataSource table.
                    If CType(source, BindingSource).Filter IsNot Nothing Then
                        xlx.ToExport_BS(sheetNm, cFileSaveNm, CType(source, BindingSource), bPromptFileSave, getFormat(excelType), bGstDtFormat, bKillForce, bHideColName)
                    Else
                        ' With no filter, DataSource must be a DataTable. Any other data source,
                        ' such as a DataSet, makes this CType throw InvalidCastException.
                        Dim dttable As DataTable = CType(source.DataSource, DataTable)
                        xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormat(excelType), bGstDtFormat, bKillForce, bHideColName)
                    End If
                End If
                ' Clearing the local only drops this method's reference to the MyExcel instance.
                xlx = Nothing
            Else
                WAIT_MSG = "Invalid source to export as " + excelType.ToString
            End If
        End Sub
        ''' <summary>
        ''' Exports the contents of a DataGridView. Header names, autofit, landscape orientation,
        ''' paper size and whether cell values are taken formatted are passed through to
        ''' ToExportByDGV.
        ''' </summary>
        Public Shared Sub Excel(ByVal sheetNm As String, ByVal cFileSaveNm As String, ByVal dgv As DataGridView,
                                Optional ByVal bHeaderNm As Boolean = True,
                                Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False,
                                Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False,
                                Optional ByVal excelType As MyExcel.Exports.eExcel = MyExcel.Exports.eExcel.Excel2007, Optional ByVal bAutofit As Boolean = False,
                                Optional ByVal bIsLandscape As Boolean = False,
                                Optional ByVal pgSize As ePaperSize = ePaperSize.A4,
                                Optional ByVal bUseFormatedValue As Boolean = True)
            ' TypeOf is False only when dgv is Nothing, so a null grid is skipped with no
            ' WAIT_MSG.
            If TypeOf (dgv) Is DataGridView Then
                Dim xlx As MyExcel = New MyExcel
                xlx.ToExportByDGV(sheetNm, cFileSaveNm, dgv, bHeaderNm, bPromptFileSave, getFormat(excelType), bGstDtFormat, bKillForce, bHideColName, bAutofit, bIsLandscape, pgSize, bUseFormatedValue)
            End If
        End Sub

        ''' <summary>
        ''' Releases one COM reference, then forces a garbage collection whether or not the release
        ''' succeeded. Exceptions are swallowed. Setting obj to Nothing clears only this ByVal copy,
        ''' not the caller's variable.
        ''' </summary>
        Sub releaseObject(ByVal obj As Object)
            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            Catch ex As Exception
            Finally
                GC.Collect()
            End Try
        End Sub

        ''' <summary>
        ''' Ends every process named EXCEL on the machine, including instances not started by this
        ''' code, and any unsaved work in them is lost.
        ''' </summary>
        Sub KillExcel()
            Dim p() As Process
            p = Process.GetProcessesByName("EXCEL")
            For Each x As Process In p
                x.Kill()
            Next
        End Sub

        ''' <summary>
        ''' Opens cFileSaveNm in a new Excel application and takes its first sheet. It then releases
        ''' the COM objects from the inside out: sheet, then workbook after closing it, then the
        ''' application after Quit. This lets the Excel process exit.
        ''' </summary>
        Public Shared Sub ExcelMergeSheets(ByVal sheetNm As String, ByVal cFileSaveNm As String,
                                      Optional ByVal excelType As MyExcel.Exports.eExcel = MyExcel.Exports.eExcel.Excel2007)
            Dim app As New Microsoft.Office.Interop.Excel.Application()
            Dim appWorkbook As Workbook = app.ThisWorkbook.Application.Workbooks.Open(cFileSaveNm)
            Dim appWorksheet As Worksheet = TryCast(appWorkbook.Sheets(1), Worksheet)
            If appWorksheet IsNot Nothing Then Marshal.ReleaseComObject(appWorksheet)
            ' Closing with False discards any changes to the workbook.
            appWorkbook.Close(False)
            Marshal.ReleaseComObject(appWorkbook)
            app.Quit()
            Marshal.ReleaseComObject(app)


        End Sub


        ''' <summary>
        ''' Only CsvWindow maps to eExport.CSV. Every other eCsv value maps to CsvDos.
        ''' </summary>
        Private Shared Function getFormatCsv(ByVal exclTyp As eCsv) As eExport
            If exclTyp = eCsv.CsvWindow Then
                Return eExport.CSV
            End If
            Return eExport.CsvDos
        End Function
        ''' <summary>
        ''' Follows the same source checks as the Excel export but writes CSV. Unlike the Excel
        ''' path, a BindingSource is always exported from its DataSource table, so any Filter on it
        ''' is not applied here.
        ''' </summary>
        Public Shared Sub CSV(ByVal sheetNm As String, ByVal cFileSaveNm As String, ByVal source As Object,
                              Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False,
                              Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False,
                         Optional ByVal csvType As MyExcel.Exports.eCsv = MyExcel.Exports.eCsv.CsvWindow)
            If source IsNot Nothing Then
                Dim xlx As MyExcel = New MyExcel
                If TypeOf (source) Is String Then
                    If IsEmpty(source.ToString) = False Then
                        source = source.ToString
                        If source.ToUpper.IndexOf("FROM") > 0 Then
                            If source.ToString.Trim.ToUpper.IndexOf("SELECT") = 0 Then
                                Dim dttable As DataTable = getDataTable(source)
                                xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormatCsv(csvType), bGstDtFormat, bKillForce, bHideColName)
                            Else
                                WAIT_MSG = "Invalid SQL > " + source
                            End If
                        Else
                            WAIT_MSG = "Invalid SQL > " + source
                        End If
                    Else
                        WAIT_MSG = "Empty SQL Statemnt !"
                    End If
                ElseIf TypeOf (source) Is DataTable Then
                    Dim dttable As DataTable = CType(source, DataTable)
                    xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormatCsv(csvType), bGstDtFormat, bKillForce, bHideColName)
                ElseIf TypeOf (source) Is BindingSource Then
                    ' The BindingSource's DataSource must be a DataTable, or this cast throws
                    ' InvalidCastException.
                    Dim dttable As DataTable = CType(source.DataSource, DataTable)
                    xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, getFormatCsv(csvType), bGstDtFormat, bKillForce, bHideColName)
                End If
                xlx = Nothing
            Else
                WAIT_MSG = "Invalid source to export as " + csvType.ToString
            End If
        End Sub

        ''' <summary>
        ''' Exports a DataGridView to CSV. The autofit, orientation and paper-size slots are left
        ''' empty, so ToExportByDGV uses its own defaults for them.
        ''' </summary>
        Public Shared Sub CSV(ByVal sheetNm As String, ByVal cFileSaveNm As String, ByVal dgv As DataGridView,
                                Optional ByVal bHeaderNm As Boolean = True, Optional ByVal bPromptFileSave As Boolean = False,
                              Optional ByVal bGstDtFormat As Boolean = False,
                              Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False,
                              Optional ByVal csvType As MyExcel.Exports.eCsv = MyExcel.Exports.eCsv.CsvWindow,
                              Optional ByVal bUseFormatedValue As Boolean = True)
            If TypeOf (dgv) Is DataGridView Then
                Dim xlx As MyExcel = New MyExcel
                xlx.ToExportByDGV(sheetNm, cFileSaveNm, dgv, bHeaderNm, bPromptFileSave, getFormatCsv(csvType), bGstDtFormat, bKillForce, bHideColName, , , , bUseFormatedValue)
            End If
        End Sub

        ''' <summary>
        ''' Exports a source as HTML, using the same source checks as the Excel and CSV paths. The
        ''' sheet name passed along is taken from the save path through oLIB.Files.JustStem.
        ''' </summary>
        Public Shared Sub Html(ByVal cFileSaveNm As String, ByVal source As Object,
                                Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False,
                                Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False)
            If source IsNot Nothing Then
                Dim sheetNm As String = oLIB.Files.JustStem(cFileSaveNm)
                Dim xlx As MyExcel = New MyExcel
                If TypeOf (source) Is String Then
                    If IsEmpty(source.ToString) = False Then
                        source = source.ToString
                        If source.ToUpper.IndexOf("FROM") > 0 Then
                            If source.ToString.Trim.ToUpper.IndexOf("SELECT") = 0 Then
                                Dim dttable As DataTable = getDataTable(source)
                                xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, eExport.Html, bGstDtFormat, bKillForce, bHideColName)
                            Else
                                WAIT_MSG = "Invalid SQL > " + source
                            End If
                        Else
                            WAIT_MSG = "Invalid SQL > " + source
                        End If
                    Else
                        WAIT_MSG = "Empty SQL Statemnt !"
                    End If
                ElseIf TypeOf (source) Is DataTable Then
                    Dim dttable As DataTable = CType(source, DataTable)
                    xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, eExport.Html, bGstDtFormat, bKillForce, bHideColName)
                ElseIf TypeOf (source) Is BindingSource Then
                    ' As in the CSV path, the BindingSource's Filter is ignored, and its
                    ' DataSource must be a DataTable.
                    Dim dttable As DataTable = CType(source.DataSource, DataTable)
                    xlx.ToExport(sheetNm, cFileSaveNm, dttable, bPromptFileSave, eExport.Html, bGstDtFormat, bKillForce, bHideColName)
                End If
                xlx = Nothing
            Else
                WAIT_MSG = "Invalid source to export as Html "
            End If
        End Sub
        ''' <summary>
        ''' Exports a DataGridView as HTML. The sheet name is derived from the file path, and the
        ''' page-layout arguments are left to ToExportByDGV's defaults.
        ''' </summary>
        Public Shared Sub Html(ByVal cFileSaveNm As String, ByVal dgv As DataGridView,
                                Optional ByVal bHeaderNm As Boolean = True,
                                Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False,
                                Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False, Optional ByVal bUseFormatedValue As Boolean = True)
            If TypeOf (dgv) Is DataGridView Then
                Dim sheetNm As String = oLIB.Files.JustStem(cFileSaveNm)
                Dim xlx As MyExcel = New MyExcel
                xlx.ToExportByDGV(sheetNm, cFileSaveNm, dgv, bHeaderNm, bPromptFileSave, eExport.Html, bGstDtFormat, bKillForce, bHideColName, , , , bUseFormatedValue)
            End If
        End Sub

        ''' <summary>
        ''' Only eText.Text maps to plain Text. Every other eText value maps to TextUnicode.
        ''' </summary>
        Private Shared Function getFormatTxt(ByVal exclTyp As eText) As eExport
            If exclTyp = eText.Text Then
                Return eExport.Text
            End If
            Return eExport.TextUnicode
        End Function


    End Class
End Class
End Namespace
