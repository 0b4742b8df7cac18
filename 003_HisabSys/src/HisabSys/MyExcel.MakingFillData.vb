' Writes tabular data into an Excel worksheet through Interop and keeps track of what was written.
' Making's helpers put row totals or a single sum into cells, and drive a wait window whose
' setters only act while the shared wait_v flag is set. That means WaitShow must run before
' WaitTitle, WaitMessage or WaitProgressPercent have any effect. FillData does all its sheet work
' through its owning Making. BySql runs a query for the configured database type and passes the
' resulting DataTable to DataTable. DataTable writes headers and values, sets number formats and
' autofits, can add a chart, and registers the table and chart in the owner's collections.
Imports HisabSys.ModuleSystem
Imports HisabSys.ModuleExcel
Imports Microsoft.Office.Interop.Excel
Imports HisabSys.DataMaster
Imports HisabSys.BusinessData
Imports HisabSys.ZENVAREX
Imports HisabSys.ModuleMeposta
Imports HisabSys.Master

Namespace HisabSys
Partial Public Class MyExcel
Partial Public Class Making

    ''' <summary>
    ''' Adds a total column to the right of the block that starts at rng. The block's bottom and
    ''' right edges are found with End from its top-left cell. For each row, column cRight + 1
    ''' receives a ToSUM formula or value covering columns 1 to cRight. For example, with rng at B3
    ''' and a block running to column E and row 7, cRight is 5 and totals go to F3:F7. The returned
    ''' range is the union of those total cells.
    ''' </summary>
    Function SumAllRows(ByVal rng As Range, Optional ByVal typ As eFunction = eFunction.SUM _
            , Optional ByVal bUsingFormula As Boolean = True) As Range
        Dim cRight As Long
        Dim rTop As Long
        Dim rBottom As Long
        Dim rngSum As Range
        With oSheet
            ' End(xlToRight) stops before the first blank cell, so a gap in the first row ends the
            ' block early and later columns are left out.
            cRight = rng.Cells.End(XlDirection.xlToRight).Column
            rBottom = rng.Cells.End(XlDirection.xlDown).Row
            rTop = rng.Row
        End With
        rngSum = Nothing
        For rIndx As Long = rTop To rBottom
            For cIndx As Long = 2 To cRight
                ' Only a numeric cell triggers the write. The total is rewritten once per numeric
                ' cell in the row, with the same result each time, and a row with no numeric cells
                ' gets no total.
                If IsNumeric(oSheet.Cells(rIndx, cIndx).Value) Then
                    If bUsingFormula Then
                        oSheet.Cells(rIndx, cRight + 1).Formula = ToSUM(typ, oSheet.Range(oSheet.Cells(rIndx, 1), oSheet.Cells(rIndx, cRight)).Address)
                    Else
                        oSheet.Cells(rIndx, cRight + 1).Value = ToSUM(typ, oExcel, oSheet.Range(oSheet.Cells(rIndx, 1), oSheet.Cells(rIndx, cRight)))
                    End If
                End If
                ' The union grows on every column step, including non-numeric rows, so the
                ' returned range covers every row from rTop to rBottom.
                If rngSum IsNot Nothing Then
                    rngSum = oExcel.Union(rngSum, oSheet.Cells(rIndx, cRight + 1))
                Else
                    rngSum = oSheet.Cells(rIndx, cRight + 1)
                End If
            Next
        Next
        Return rngSum
    End Function
    ''' <summary>
    ''' With bUsingFormula, the cell gets a live SUM formula that recalculates when its sources
    ''' change. Otherwise it stores the sum computed once, at the time of the call.
    ''' </summary>
    Sub Sum(ByVal row1 As Integer, ByVal col1 As Integer, ByVal rngForSum As Range _
            , Optional ByVal bUsingFormula As Boolean = True)
        If bUsingFormula Then
            oSheet.Cells(row1, col1).Formula = "=SUM(" & oSheet.Range(rngForSum).Address & ")"
        Else
            oSheet.Cells(row1, col1).Value = oExcel.WorksheetFunction.Sum(oSheet.Range(rngForSum))
        End If
    End Sub

    Public WriteOnly Property WaitProgressPercent() As Integer
        Set(ByVal Value As Integer)
            ' While the wait window is not shown, the value is discarded without any error.
            If wait_v Then
                WaitThermo.UpdateProgress(Value, "Wait ...")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the first call opens the window. While wait_v is set, later calls do nothing, including
    ''' their title and message, so use the Wait* setters to change text. An empty title or message
    ''' and a percent of zero or less leave the window's own values in place.
    ''' </summary>
    Sub WaitShow(Optional ByVal title As String = "", Optional ByVal message As String = "", Optional ByVal progPercent As Integer = 0)
        If Not wait_v Then
            WaitThermo.Start()
            If Not ModuleSystem.IsEmpty(title) Then WaitThermo.UpdateTitle = title
            If Not ModuleSystem.IsEmpty(message) Then WaitThermo.UpdateMessage = message
            If Not progPercent <= 0 Then
                WaitThermo.UpdatePercent = progPercent
            End If
            ' Set only after Start, so the setters begin forwarding once the window exists.
            wait_v = True
        End If
    End Sub
    Public WriteOnly Property WaitTitle() As String
        Set(ByVal Value As String)
            If wait_v Then
                WaitThermo.UpdateTitle = Value
            End If
        End Set
    End Property
    Public WriteOnly Property WaitMessage() As String
        Set(ByVal Value As String)
            If wait_v Then
                WaitThermo.UpdateMessage = Value
            End If
        End Set
    End Property

    Partial Public Class FillData
        ''' <summary>
        ''' Sheet, application, header state and the table and chart collections all live on the
        ''' owning Making, and FillData reads and writes them through this reference.
        ''' </summary>
        Dim owner As Making
        Friend Sub New(owner_v As Making)
            owner = owner_v
        End Sub
        ''' <summary>
        ''' Fill Data from Data table
        ''' </summary>
        ''' <param name="startRow">Start Row Index</param>
        ''' <param name="startCol">Start Column Index</param>
        ''' <param name="dt">Data Table to insert in row and column</param>
        ''' <param name="bHideColName">Default false, Do you want to populate Header Information, if do not want to have ColumnName as Header then make it tru</param>
        ''' <param name="bRowAutoFit">Auto Fit Row if Lines of Text is more then row hieght, </param>
        ''' <param name="bColAutoFit">Auto Fit Column if text is more then Column, </param>
        ''' <param name="bGstDtFormat">Date format for all date from data tbale to insert in row as short Date Format</param>
        ''' <param name="bWithChart">take True if you want to make chart from imported data</param>
        ''' <param name="nLeftOffset">Columns between the data and the Chart</param>
        ''' <param name="nTopOffset">Top offset of the Chart when there is no Header</param>
        ''' <param name="nWidth">Width of Chart</param>
        ''' <param name="nHeight">Charts Hieght</param>
        ''' <param name="chartType">Chart Type from enum XlChartType</param>
        ''' <returns>Populated Data Range</returns>
        Function DataTable(ByVal startRow As Integer, ByVal startCol As Integer, ByVal dt As System.Data.DataTable _
            , Optional ByVal bHideColName As Boolean = False _
            , Optional ByVal bRowAutoFit As Boolean = True _
            , Optional ByVal bColAutoFit As Boolean = True _
            , Optional ByVal bGstDtFormat As Boolean = False _
            , Optional ByVal bWithChart As Boolean = False _
            , Optional ByVal nLeftOffset As Integer = 2 _
            , Optional ByVal nTopOffset As Integer = 0 _
            , Optional ByVal nWidth As Double = 300 _
            , Optional ByVal nHeight As Double = 250 _
            , Optional chartType As XlChartType = XlChartType.xlColumnClustered) As Range
            Dim rngStart As Range
            Dim rngData As Range
            Dim rowFrom As Integer
            Dim cfMinVal As Integer

            Dim iTable As Integer
            Dim iChart As Integer

            ' Cleared so that, when headers are hidden, an earlier call's header range is neither
            ' registered with this table nor used to place its chart.
            owner.HeaderRangeLast_v = Nothing
            rngStart = owner.GetRange(startRow, startCol)
            Dim rowIndex As Integer = 1
            rowIndex = owner.GetFirstCell(rngStart).Row
            Dim colFrom As Integer
            colFrom = 0
            ' One less than the first column, because the loop increments before writing. A start
            ' cell in column C gives 2, so the first header lands in column 3.
            colFrom = owner.GetFirstCell(rngStart).Column - 1
            If colFrom < 0 Then colFrom = 0
            If Not bHideColName Then ' takes Columns Header Name from DataTable to insert
                cfMinVal = colFrom + 1
                Dim rfrom As Range = Nothing  'frist Cell in Column 
                Dim rTo As Range = Nothing  'Last Cell in Column
                For Each oCol As DataColumn In dt.Columns
                    colFrom += 1
                    ' colFrom only grows, so cfMinVal stays at the first header column, and rfrom
                    ' and rTo end up spanning the whole header row.
                    cfMinVal = Math.Min(cfMinVal, colFrom)
                    owner.oSheet.Cells(rowIndex, colFrom).Value = oCol.ColumnName
                    rfrom = owner.GetRange(rowIndex, cfMinVal)
                    ' Applies only when ExportType_v is 3 and the header sits in sheet column 1. A
                    ' name containing "ID" is then rewritten with ToProper.
                    If owner.ExportType_v = 3 And colFrom = 1 Then
                        If oCol.ColumnName.Contains("ID") Then
                            owner.oSheet.Cells(rowIndex, colFrom).Value = ToProper(oCol.ColumnName)
                        End If
                    End If
                    rTo = owner.GetRange(rowIndex, Math.Max(cfMinVal, colFrom))
                Next
                owner.HeaderRangeLast_v = owner.GetRange(rfrom, rTo)
            Else
                rowIndex = 0
                ' In both branches rowIndex is then advanced, so with hidden headers the data
                ' still starts one row below the start cell.
                rowIndex = owner.GetFirstCell(rngStart).Row
            End If
            rowIndex += 1
            rowFrom = rowIndex
            rngData = Nothing
            ' An empty table writes no data and leaves rngData as Nothing, so no chart is made.
            ' The table is still registered with a Nothing data range.
            If dt.Rows.Count > 0 Then
                Dim iExpIntCols As New List(Of Integer)
                Dim iExpIntColsAsDbl As New List(Of String)
                Dim totRows As Integer = rowIndex
                ' The whole result is staged in one array so a single Value assignment writes it,
                ' instead of one Interop call per cell.
                Dim arrData(dt.Rows.Count - 1, dt.Columns.Count - 1) As Object
                For rIndx As Integer = 0 To dt.Rows.Count - 1
                    Dim drb As DataRow = dt.Rows(rIndx)
                    For cIndx As Integer = 0 To dt.Columns.Count - 1
                        arrData(rIndx, cIndx) = drb(cIndx)
                        ' Numeric values longer than 10 characters are tracked per 1-based column.
                        ' iExpIntCols and iExpIntColsAsDbl are parallel lists: the column number
                        ' and a sample string. An integer-looking value adds its column the first
                        ' time it appears. A later decimal value replaces the sample only for a
                        ' column already listed. For example, in column 2, "12345678901" followed
                        ' by "12345678901.5" leaves the sample "12345678901.5", which gives format
                        ' "0.0#".
                        If Not ScientificFormat_v Then
                            If IsNumeric(drb(cIndx)) Then
                                Dim sV As String = drb(cIndx).ToString.Trim
                                If sV.Length > 10 Then
                                    Dim i As Integer = cIndx + 1
                                    If sV.Contains(".") Then 'for double 
                                        If iExpIntCols.Exists(Function(x) x = i) Then
                                            Dim p As Integer = iExpIntCols.FindIndex(Function(x) x = i)
                                            iExpIntColsAsDbl.Item(p) = sV
                                        End If
                                    Else
                                        If Not iExpIntCols.Exists(Function(x) x = i) Then
                                            iExpIntCols.Add(i)
                                            iExpIntColsAsDbl.Add(sV)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
                Dim currRng As Range = owner.oSheet.Cells(totRows, startCol)
                ' Last data column is startCol plus the column count minus 1. For example,
                ' startCol 3 with 4 columns ends at column 6, and the result is clamped to at
                ' least 1.
                Dim cntSt2 As Long = startCol + dt.Columns.Count - 1
                If cntSt2 <= 0 Then cntSt2 = 1
                Dim cntEn2 As Range = owner.oSheet.Cells(rowIndex + dt.Rows.Count - 1, cntSt2)
                Dim exRange As Range = owner.oSheet.Range(currRng, cntEn2)
                exRange.Value = arrData
                ' Starts at the start cell, so when headers are shown the returned range and any
                ' chart source include the header row.
                rngData = owner.oSheet.Range(rngStart, cntEn2)
                If Not ScientificFormat_v Then
                    For Each iCol As Integer In iExpIntCols
                        ' Row 1 only serves to reach the column. The format applies to the entire
                        ' sheet column, including rows outside this table.
                        Dim rngCell As Range = owner.oSheet.Cells(1, startCol + iCol - 1)
                        Dim p As Integer = iExpIntCols.IndexOf(iCol)
                        If iExpIntColsAsDbl.Item(p).ToString.Contains(".") Then
                            rngCell.EntireColumn.NumberFormat = "0.0#"
                        Else
                            rngCell.EntireColumn.NumberFormat = "0"
                        End If
                    Next

                End If
                If bGstDtFormat Then
                    For Each oCol As DataColumn In dt.Columns
                        ' The sheet column is found by offsetting the DataColumn's index from
                        ' startCol. It gets the whole-column format dd-mmm-yy.
                        If oCol.DataType = Type.GetType("System.DateTime") Then
                            Dim rngCell As Range = owner.oSheet.Cells(1, startCol + dt.Columns.IndexOf(oCol))
                            rngCell.EntireColumn.NumberFormat = "dd-mmm-yy"
                        End If
                    Next
                End If
            End If
            ' AutoFit runs over every column and row of the sheet, not just this table.
            If bColAutoFit Then owner.oSheet.Columns.AutoFit()
            If bRowAutoFit Then owner.oSheet.Rows.AutoFit()
            If bWithChart Then
                If rngData IsNot Nothing Then
                    Dim oChart As Microsoft.Office.Interop.Excel.Chart
                    Dim oCharts As ChartObjects = owner.oSheet.ChartObjects()
                    Dim oChartObj As ChartObject
                    Dim rngChart As Range
                    ' Edges are found with End from the data's top-left cell. The chart's left
                    ' edge is nLeftOffset columns past the last column; for example, a last column
                    ' of F with an offset of 2 gives column H.
                    Dim rLast As Long = rngData.Cells.End(XlDirection.xlDown).Row
                    Dim cLast As Long = rngData.Cells.End(XlDirection.xlToRight).Column
                    Dim chLeft As Double = owner.oSheet.Cells(rLast, cLast + nLeftOffset).Left
                    ' Aligns the chart with the header's top when there is one. Otherwise it uses
                    ' the cell reached by moving up from the data's first cell, plus nTopOffset.
                    Dim chTop As Double = If(owner.HeaderRangeLast IsNot Nothing, owner.HeaderRangeLast.Top, rngData.Cells.End(XlDirection.xlUp).Top + nTopOffset)
                    oChartObj = oCharts.Add(chLeft, chTop, nWidth, nHeight)
                    oChart = oChartObj.Chart
                    rngChart = rngData
                    oChart.SetSourceData(rngChart)
                    oChart.ChartType = chartType
                    ' Keys run 1, 2, 3 and so on in the order charts are added, taken from the
                    ' current count.
                    iChart = owner.Charts.Count + 1
                    owner.ChartsAdd(iChart, oChart, rngChart)
                End If
            End If
            ' Tables are numbered the same way and are registered even when rngData is Nothing.
            iTable = owner.Tables.Count + 1
            owner.TablesAdd(iTable, owner.HeaderRangeLast, rngData)
            Return rngData
        End Function
        Private Sub ChangeSelectedColWidthIn()
            Dim oneInch As Object = owner.oExcel.CentimetersToPoints(20)
            Dim oneCol As Object = owner.oExcel.InchesToPoints(15) / owner.oSheet.Range("A1").Width
            Dim noFCol As Object = oneCol / 255
        End Sub
        Private Sub Chart(ByVal dataRange As Range)
            Dim oCharts As ChartObjects = (owner.oSheet.ChartObjects())

            Dim myChartObject As ChartObject = oCharts.Add(10, 30, 350, 250)
            myChartObject.Chart.ChartStyle = 42
            With myChartObject.Chart
                .SetSourceData(dataRange, XlRowCol.xlRows)
                .ChartType = XlChartType.xlLineMarkers
            End With
            myChartObject.Chart.Axes(XlAxisType.xlValue).DisplayUnit = XlDisplayUnit.xlThousands
        End Sub
        Public Function BySql(ByVal startRow As Integer, ByVal startCol As Integer, ByVal sql As String _
            , Optional ByVal bHideColName As Boolean = False _
            , Optional ByVal bRowAutoFit As Boolean = True _
            , Optional ByVal bColAutoFit As Boolean = True _
            , Optional ByVal bGstDtFormat As Boolean = False _
            , Optional ByVal bWithChart As Boolean = False _
            , Optional ByVal nLeftOffset As Integer = 2 _
            , Optional ByVal nTopOffset As Integer = 0 _
            , Optional ByVal nWidth As Double = 300 _
            , Optional ByVal nHeight As Double = 250) As Range
            Dim dt As System.Data.DataTable = Nothing
            ' Each known database type routes to its own query object. An unrecognised type
            ' returns Nothing without touching the sheet.
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                    dt = oMDB.openQuery(sql)
                Case eDataBaseTyp.SQLServer
                    dt = oMySQL.openQuery(sql)
                Case eDataBaseTyp.MySQL
                    dt = oSQL.openQuery(sql, -100)
                Case Else
                    Return Nothing
            End Select
            ' A Nothing result from the query returns Nothing and writes nothing. Since BySql
            ' takes no chart type, any chart it requests is always clustered columns.
            If dt IsNot Nothing Then
                Return DataTable(startRow, startCol, dt, bHideColName, bRowAutoFit, bColAutoFit, bGstDtFormat _
                                    , bWithChart, nLeftOffset, nTopOffset, nWidth, nHeight, XlChartType.xlColumnClustered)
            Else
                Return Nothing
            End If
        End Function

    End Class
End Class
End Class
End Namespace
