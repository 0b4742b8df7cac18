' Writes the contents of DataTables into a new single-sheet Excel workbook through COM interop,
' then saves it, closes Excel and may open the result. Both routines follow the same steps:
' resolve the target path, start a hidden Excel instance with alerts and screen updating off, cut
' the new workbook down to one sheet, and fill it. A Finally block then saves through
' saveAndClose, quits Excel and releases the COM references. Row data is copied into a
' two-dimensional Object array and assigned to one Range in a single call rather than cell by
' cell. The shared ScientificFormat_v flag decides whether long numeric columns get an explicit
' number format.
Imports Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Runtime.InteropServices
Imports HisabSys.ZENVAREX

Namespace HisabSys
Partial Public Class MyExcel
    Private Const COL_WIDTH_DEFA As Integer = 25
    Private Shared ColumnWidth_v As Integer = COL_WIDTH_DEFA
    Private Shared ExcelCloseMode_v As eExcelClose = eExcelClose.Normal
    Private Shared AfterExportJob_v As eFinishedJob = eFinishedJob.ShowCreatedFile

    ''' <summary>
    ''' When False, both routines scan numeric cells whose trimmed text is longer than 10
    ''' characters. They give those columns a plain "0" or "0.0#" format so Excel does not show the
    ''' values in scientific notation.
    ''' </summary>
    Private Shared ScientificFormat_v As Boolean = True
    Private Shared LastCreatedFile_v As String = ""

#Region "FROM DOCUMENTATION"
    ''' <summary>
    ''' Stacks several tables on one sheet. Row 1 holds the sheet name merged over A:D, with the
    ''' creation time in F1. Each table gets a shaded title row merged over A:D, then a bordered
    ''' header row and its data.
    ''' </summary>
    Friend Sub ToDocumentation(ByVal sheetNm As String, _
                    ByVal exclFileSaveNm As String, ByVal tables As List(Of System.Data.DataTable), _
                    Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal fileTyp As eExport = eExport.Excel2007, _
                    Optional ByVal bGstDtFormat As Boolean = False, Optional ByVal bKillForce As Boolean = False)

        exclFileSaveNm = GetFileName(sheetNm, exclFileSaveNm, bPromptFileSave, fileTyp)
        ' A name without a ":" is taken as relative and joined to ExportsPath and a
        ' "Documentations" folder through AddBs. A name with a drive colon is used as is, and a
        ' prompt request or an empty name goes to OpenSaveDialog instead.
        If bPromptFileSave Or IsEmpty(exclFileSaveNm) Then
            exclFileSaveNm = OpenSaveDialog(exclFileSaveNm, fileTyp)
        Else
            exclFileSaveNm = CType(IIf(exclFileSaveNm.Contains(":"), exclFileSaveNm, AddBs(SystemData.Master.ExportsPath) & AddBs("Documentations") & exclFileSaveNm), String)
        End If

        Dim ap As New Application
        ap.Visible = False
        Dim xlApp As Application = ap
        startThermo(fileTyp)
        Dim xlBk As Workbook
        Dim xlSt As Worksheet

        Dim isSaved As Boolean = False
        Dim g As Application = xlApp
        With g
            ' With screen updating and alerts off, the bulk writes run faster and prompts are
            ' suppressed, such as the confirmation on sheet deletion or on overwriting during the
            ' save.
            .ScreenUpdating = False
            .DisplayAlerts = False
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With

            xlBk = .Workbooks.Add
            xlBk.Saved = True
            ' Deleting sheet 1 Count-1 times leaves exactly one sheet. For example, with three
            ' default sheets the loop runs twice and the last sheet survives.
            If xlBk.Sheets.Count > 1 Then
                For i As Integer = 1 To xlBk.Sheets.Count - 1
                    .Sheets(1).Delete()
                Next
            End If
            xlSt = CType(xlBk.Sheets(1), Worksheet)
            xlSt.Name = sheetNm
        End With

        Try
            ' i is the current worksheet row. Each block advances it, and row 1 is the document
            ' title.
            Dim i As Integer = 1
            xlSt.Cells(i, 1).Value = xlSt.Name
            With xlSt.Cells(i, 1).Font
                .Size = 16
                .Underline = True
            End With
            xlSt.Range(xlSt.Cells(i, 1), xlSt.Cells(i, 4)).Merge()
            xlSt.Cells(i, 6).Value = "Created: " & DateTime.Now.ToString("F")

            Dim maxColCnt As Integer = 0
            ' Row layout per table: the title goes at i+1. An empty table then moves i on by two,
            ' so the next title lands three rows lower. For example, a 3-row table titled at row 2
            ' has its header at 3, data at 4–6, i ends at 7, and the next title is at 8.
            For Each tbl As System.Data.DataTable In tables

                i += 1
                xlSt.Cells(i, 1).Value = tbl.TableName
                With xlSt.Cells(i, 1).Font
                    .Size = 14
                End With
                With xlSt.Range(xlSt.Cells(i, 1), xlSt.Cells(i, 4))
                    .Merge()
                    Dim clr As Color = Color.FromArgb(255, 230, 153)
                    ' RGB packs the colour components into the single integer that Interior.Color
                    ' expects.
                    .Interior.Color = RGB(clr.R, clr.G, clr.B)
                End With
                ' The widest table decides how many columns get the fixed width and wrapping after
                ' the loop.
                maxColCnt = Math.Max(maxColCnt, tbl.Columns.Count)

                If Not (tbl.Rows.Count > 0) Then
                    i += 2
                Else
                    i += 1
                    Dim k As Integer = 0
                    For Each dc As DataColumn In tbl.Columns
                        k += 1
                        xlSt.Cells(i, k).Value = dc.ColumnName
                        ' Excel treats a CSV whose text begins with "ID" as a SYLK file. So only
                        ' the first header cell of a CSV export is passed through ToProper when it
                        ' contains "ID".
                        If fileTyp = eExport.CSV And k = 1 Then
                            If dc.ColumnName.Contains("ID") Then
                                xlSt.Cells(i, k).Value = ToProper(dc.ColumnName)
                            End If
                        End If
                        xlSt.Cells(i, k).Font.Bold = True
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlContinuous
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeTop).Weight = XlBorderWeight.xlThin
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlContinuous
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeBottom).Weight = XlBorderWeight.xlThin
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlContinuous
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeLeft).Weight = XlBorderWeight.xlThin
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlContinuous
                        xlSt.Cells(i, k).Borders(XlBordersIndex.xlEdgeRight).Weight = XlBorderWeight.xlThin
                    Next

                    i += 1
                    If tbl.Rows.Count > 0 Then
                        Dim forScientificCols As New List(Of Integer)
                        Dim forScientificFrm As New List(Of String)
                        Dim fk As Integer = i

                        ' The array is zero-based, rows by columns. Its shape matches the target
                        ' range built below, so one assignment writes every value.
                        Dim dtArr(tbl.Rows.Count - 1, tbl.Columns.Count - 1) As Object
                        For j As Integer = 0 To tbl.Rows.Count - 1
                            ' The percentage is 100 / rows * j. For example, with 200 rows, j = 50
                            ' reports 25.
                            WaitThermo.UpdateProgress(CInt(100 / tbl.Rows.Count * j), "Wait ...")
                            WaitThermo.UpdateMessage = "Row (" & (j + 1).ToString & "/" & tbl.Rows.Count.ToString & ") ..."
                            Dim dr As DataRow = tbl.Rows(j)
                            For col As Integer = 0 To tbl.Columns.Count - 1
                                dtArr(j, col) = dr(col)
                                ' A numeric value longer than 10 characters with no "." registers
                                ' its column once and stores that text. A later long value with a
                                ' "." replaces the stored text only if the column is already
                                ' registered. For example, "12345678901" followed by
                                ' "1234567890.5" in the same column yields "0.0#". In the reverse
                                ' order the decimal is skipped and the column gets "0".
                                If Not ScientificFormat_v Then
                                    If IsNumeric(dr(col)) Then
                                        Dim s As String = dr(col).ToString.Trim
                                        If s.Length > 10 Then
                                            Dim itemColNo As Integer = col + 1
                                            If s.Contains(".") Then
                                                If forScientificCols.Exists(Function(n) n = itemColNo) Then
                                                    Dim ix As Integer = forScientificCols.FindIndex(Function(n) n = itemColNo)
                                                    forScientificFrm(ix) = s
                                                End If
                                            Else
                                                If Not forScientificCols.Exists(Function(n) n = itemColNo) Then
                                                    forScientificCols.Add(itemColNo)
                                                    forScientificFrm.Add(s)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            i += 1
                        Next

                        Dim rng1 As Range = xlSt.Cells(fk, 1)
                        ' The range spans row fk to fk + rows - 1 and columns 1 to the column
                        ' count. For example, fk = 4 with 3 rows and 5 columns gives A4:E6.
                        Dim rng2 As Range = xlSt.Cells(fk + tbl.Rows.Count - 1, tbl.Columns.Count)
                        With xlSt.Range(rng1, rng2)
                            .Value = dtArr
                            .HorizontalAlignment = XlHAlign.xlHAlignLeft
                            .VerticalAlignment = XlVAlign.xlVAlignTop
                        End With
                        If Not ScientificFormat_v Then
                            For Each colNo As Integer In forScientificCols
                                ' EntireColumn formats the whole sheet column. Here that includes
                                ' the cells of every other table stacked in the same column.
                                Dim rng As Range = xlSt.Cells(1, colNo)
                                Dim ix As Integer = forScientificCols.IndexOf(colNo)
                                If forScientificFrm(ix).ToString.Contains(".") Then
                                    rng.EntireColumn.NumberFormat = "0.0#"
                                Else
                                    rng.EntireColumn.NumberFormat = "0"
                                End If
                            Next
                        End If

                        If bGstDtFormat Then
                            For Each dc As DataColumn In tbl.Columns
                                ' Only columns whose DataType is DateTime get the "dd-mmm-yy"
                                ' format, again over the entire sheet column.
                                If dc.DataType Is System.Type.GetType("System.DateTime") Then
                                    Dim rng As Range = xlSt.Cells(1, tbl.Columns.IndexOf(dc) + 1)
                                    rng.EntireColumn.NumberFormat = "dd-mmm-yy"
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' Columns B up to the widest table's last column get width 50 with wrapping. Column A
            ' is left to AutoFit alone.
            If maxColCnt > 1 Then
                For colIx As Integer = 2 To maxColCnt
                    Dim rng As Range = xlSt.Columns(colIx)
                    rng.ColumnWidth = 50
                    rng.WrapText = True
                Next
            End If

            xlSt.Columns.AutoFit()
            xlSt.Rows.AutoFit()
            xlSt.Cells(1, 1).Select()
            isSaved = True
            isSaved = File.Exists(exclFileSaveNm)

        Catch ex As Exception
            ' The error is shown and its message goes to the progress window, but it is not
            ' rethrown. Finally still saves and closes whatever was written, and isSaved keeps its
            ' last value.
            MyError.ViewSingle(ex, Nothing)
            WaitThermo.UpdateMessage = ex.Message
        Finally
            ' The save must come before Quit. After Quit, the application, workbook and sheet
            ' references are handed to releaseObject, and a forced Excel shutdown happens only
            ' when bKillForce is set.
            g.ActiveWindow.WindowState = XlWindowState.xlMaximized
            saveAndClose(exclFileSaveNm, fileTyp, xlApp)
            xlApp.Quit()
            g.ScreenUpdating = True
            g.DisplayAlerts = True
            releaseObject(xlApp)
            releaseObject(xlBk)
            releaseObject(xlSt)
            If bKillForce Then closeExcelForced()
        End Try
        g = Nothing

        WaitThermo.Stop(Nothing)
        xlApp = Nothing

        ' showFile runs only when isSaved is True, so the file is not opened after an exception
        ' that left it False.
        If isSaved Then showFile(exclFileSaveNm, fileTyp)

    End Sub
#End Region

#Region "Export"
    ''' <summary>
    ''' Single-table variant with no title rows, borders, fill or fixed widths. A relative name is
    ''' placed directly under ExportsPath, not in the "Documentations" folder.
    ''' </summary>
    Private Sub ToExport(ByVal sheetNm As String, _
                    ByVal exclFileSaveNm As String, ByVal dt As System.Data.DataTable, _
                    Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal fileTyp As eExport = eExport.Excel2007, _
                    Optional ByVal bGstDtFormat As Boolean = False, Optional ByVal bKillForce As Boolean = False, _
                    Optional ByVal bHideColName As Boolean = False)

        exclFileSaveNm = GetFileName(sheetNm, exclFileSaveNm, bPromptFileSave, fileTyp)
        If bPromptFileSave Or IsEmpty(exclFileSaveNm) Then
            exclFileSaveNm = OpenSaveDialog(exclFileSaveNm, fileTyp)
        Else
            exclFileSaveNm = CType(IIf(exclFileSaveNm.Contains(":"), exclFileSaveNm, _
                            AddBs(SystemData.Master.ExportsPath) & exclFileSaveNm), String)
        End If

        Dim ap As New Application
        ap.Visible = False
        Dim xlApp As Application = ap
        startThermo(fileTyp)
        Dim xlBk As Workbook
        Dim xlSt As Worksheet

        Dim isSaved As Boolean = False
        Dim g As Application = xlApp
        With g
            .ScreenUpdating = False
            .DisplayAlerts = False
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With

            xlBk = .Workbooks.Add
            xlBk.Saved = True
            If xlBk.Sheets.Count > 1 Then
                For i As Integer = 1 To xlBk.Sheets.Count - 1
                    .Sheets(1).Delete()
                Next
            End If
            xlSt = CType(xlBk.Sheets(1), Worksheet)
            xlSt.Name = sheetNm
        End With

        Try
            Dim i As Integer = 1
            ' Column names fill row 1 unless bHideColName is set, with the same CSV rule for a
            ' first header containing "ID".
            If Not bHideColName Then
                Dim k As Integer = 0
                For Each dc As DataColumn In dt.Columns
                    k += 1
                    xlSt.Cells(i, k).Value = dc.ColumnName
                    If fileTyp = eExport.CSV And k = 1 Then
                        If dc.ColumnName.Contains("ID") Then
                            xlSt.Cells(i, k).Value = ToProper(dc.ColumnName)
                        End If
                    End If
                Next
            Else
                ' Setting i to 0 means the increment below starts data at row 1. With headers
                ' shown, data starts at row 2.
                i = 0
            End If

            i += 1
            ' An empty table leaves at most the header row on the sheet.
            If dt.Rows.Count > 0 Then
                Dim forScientificCols As New List(Of Integer)
                Dim forScientificFrm As New List(Of String)
                Dim fk As Integer = i

                Dim dtArr(dt.Rows.Count - 1, dt.Columns.Count - 1) As Object
                For j As Integer = 0 To dt.Rows.Count - 1
                    WaitThermo.UpdateProgress(CInt(100 / dt.Rows.Count * j), "Wait ...")
                    WaitThermo.UpdateMessage = "Row..." & (j + 1).ToString
                    Dim dr As DataRow = dt.Rows(j)
                    For k As Integer = 0 To dt.Columns.Count - 1
                        dtArr(j, k) = dr(k)
                        If Not ScientificFormat_v Then
                            If IsNumeric(dr(k)) Then
                                Dim s As String = dr(k).ToString.Trim
                                If s.Length > 10 Then
                                    Dim itemColNo As Integer = k + 1
                                    If s.Contains(".") Then
                                        If forScientificCols.Exists(Function(n) n = itemColNo) Then
                                            Dim ix As Integer = forScientificCols.FindIndex(Function(n) n = itemColNo)
                                            forScientificFrm(ix) = s
                                        End If
                                    Else
                                        If Not forScientificCols.Exists(Function(n) n = itemColNo) Then
                                            forScientificCols.Add(itemColNo)
                                            forScientificFrm.Add(s)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
                Dim rng1 As Range = xlSt.Cells(fk, 1)
                Dim rng2 As Range = xlSt.Cells(fk + dt.Rows.Count - 1, dt.Columns.Count)
                With xlSt.Range(rng1, rng2)
                    .Value = dtArr
                End With
                If Not ScientificFormat_v Then
                    For Each colNo As Integer In forScientificCols
                        ' Row 1 is used only to reach the column. Since the sheet holds one table,
                        ' the column format affects only this data and its header.
                        Dim rng As Range = xlSt.Cells(1, colNo)
                        Dim ix As Integer = forScientificCols.IndexOf(colNo)
                        If forScientificFrm(ix).ToString.Contains(".") Then
                            rng.EntireColumn.NumberFormat = "0.0#"
                        Else
                            rng.EntireColumn.NumberFormat = "0"
                        End If
                    Next
                End If
                If bGstDtFormat Then
                    For Each dc As DataColumn In dt.Columns
                        ' DateTime columns get "dd-mmm-yy" only when bGstDtFormat is passed as
                        ' True.
                        If dc.DataType Is System.Type.GetType("System.DateTime") Then
                            Dim rng As Range = xlSt.Cells(1, dt.Columns.IndexOf(dc) + 1)
                            rng.EntireColumn.NumberFormat = "dd-mmm-yy"
                        End If
                    Next
                End If
            End If

            xlSt.Columns.AutoFit()
            xlSt.Rows.AutoFit()
            xlSt.Cells(1, 1).Select()
            isSaved = True
            isSaved = File.Exists(exclFileSaveNm)

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            WaitThermo.UpdateMessage = ex.Message
        Finally
            g.ActiveWindow.WindowState = XlWindowState.xlMaximized
            saveAndClose(exclFileSaveNm, fileTyp, xlApp)
            xlApp.Quit()
            g.ScreenUpdating = True
            g.DisplayAlerts = True
            releaseObject(xlApp)
            releaseObject(xlBk)
            releaseObject(xlSt)
            If bKillForce Then closeExcelForced()
        End Try
        g = Nothing

        WaitThermo.Stop(Nothing)
        xlApp = Nothing

        ' The file is handed to showFile only when isSaved ended True inside the Try block.
        If isSaved Then showFile(exclFileSaveNm, fileTyp)

    End Sub
#End Region

End Class
End Namespace
