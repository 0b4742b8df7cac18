' Exports tabular data to a new, hidden Excel workbook through COM interop, then saves it and
' opens the saved file. ToExport_BS reads rows from a BindingSource over a DataTable;
' ToExportByDGV reads the visible columns of a DataGridView in display order and can place cell
' images as pictures. Both follow the same path: resolve the target file name, start Excel, reduce
' the workbook to one sheet, and write an optional header row. They then write all data in one
' array assignment and apply number and date formats, and in Finally they save, quit and release
' the COM objects. Progress goes through WaitThermo, and ScientificFormat_v, ColumnWidth_v and
' COL_WIDTH_DEFA are read or reset as shared settings; GetValidSheetName normalises a sheet name
' on its own.
Imports System.IO
Imports HisabSys.ZENVAREX

Namespace HisabSys
Partial Public Class MyExcel

    ''' <summary>
    ''' Writes every row visible through bs into a single sheet and opens the saved file.
    ''' bs.DataSource must be a DataTable, because its columns give the header row and the width of
    ''' the data array.
    ''' </summary>
    Private Sub ToExport_BS(ByVal sheetNm As String, ByVal exclFileSaveNm As String, ByVal bs As BindingSource, _
                    Optional ByVal bPromptFileSave As Boolean = False,
                    Optional ByVal fileTyp As eExport = eExport.Excel2007,
                    Optional ByVal bGstDtFormat As Boolean = False, Optional ByVal bKillForce As Boolean = False,
                    Optional ByVal bHideColName As Boolean = False)

        ' The name comes from GetFileName. A save dialog is shown when asked for or when no name
        ' results. Otherwise a name containing ":" is taken as a full path, and anything else is
        ' put under the exports folder, so "Sales.xlsx" becomes AddBs(ExportsPath) & "Sales.xlsx".
        exclFileSaveNm = GetFileName(sheetNm, exclFileSaveNm, bPromptFileSave, fileTyp)
        If bPromptFileSave Or IsEmpty(exclFileSaveNm) Then
            exclFileSaveNm = OpenSaveDialog(exclFileSaveNm, fileTyp)
        Else
            exclFileSaveNm = IIf(exclFileSaveNm.Contains(":"), exclFileSaveNm,
                               AddBs(SystemData.Master.ExportsPath) & exclFileSaveNm)
        End If

        ' Excel runs hidden; every later step works on this instance through COM, and it is only
        ' quit and released in Finally.
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        xlApp.Visible = False 'this will start Excel off-screen

        startThermo(fileTyp)
        'EXCEL STARTS
        Dim xlWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim bFILE_SAVE_COMPLETED As Boolean = False
        With xlApp
            ' Screen updating and alerts are off while filling the sheet; both are switched back
            ' on in Finally. NumberAsText = False stops Excel from marking numbers stored as text.
            .ScreenUpdating = False
            .DisplayAlerts = False
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With
            xlWorkbook = .Workbooks.Add()
            ' Marks the new workbook as unchanged so that no save prompt comes from it before
            ' saveAndClose writes it.
            xlWorkbook.Saved = True
            If xlWorkbook.Sheets.Count > 1 Then
                ' Each pass deletes whatever is first, so with 3 default sheets it deletes twice
                ' and leaves exactly one, which becomes the export sheet.
                For iSh As Integer = 1 To xlWorkbook.Sheets.Count - 1
                    .Sheets(1).Delete()
                Next
            End If
            xlWorksheet = xlWorkbook.Sheets(1)
            xlWorksheet.Name = sheetNm

            '=======================================
            'PASTING RESULT TO EXCEL SHEET STARTS
            '=======================================
            Try
                ' Excel row and column indexes are 1-based, so the header goes to row 1.
                Dim iUI As Integer = 1  'must starts from 1
                Dim col As DataColumn
                ' An implicit conversion, so a DataSource that is not a DataTable fails here and
                ' goes to the Catch.
                Dim oDt As DataTable = bs.DataSource

                '===========================================
                'TITLE ROW EXPORT STARTS
                '===========================================
                If Not bHideColName Then
                    Dim iColsTotal As Integer = 0
                    For Each col In oDt.Columns
                        iColsTotal += 1
                        xlWorksheet.Cells(iUI, iColsTotal).Value = col.ColumnName
                        ' In a CSV export only the first header is checked; if it contains "ID" it
                        ' is written again through ToProper.
                        If fileTyp = eExport.CSV And iColsTotal = 1 Then
                            If col.ColumnName.Contains("ID") Then
                                xlWorksheet.Cells(iUI, iColsTotal).Value = ToProper(col.ColumnName)
                            End If
                        End If
                    Next
                Else
                    ' With no header, iUI goes 0 then 1 after the increment below, so data starts
                    ' at row 1; with a header it starts at row 2.
                    iUI = 0 'WHEN COLUMN NAME IS NOT WANTED
                End If
                iUI += 1
                '===========================================
                'TITLE ROW EXPORT ENDS
                '===========================================

                If bs.Count > 0 Then
                    ' These two lists run in parallel: iColNumbers holds 1-based sheet columns
                    ' that showed a long whole number, and iColNumbersUnqVal holds the value that
                    ' decides that column's format.
                    Dim iColNumbers As New List(Of Integer)
                    Dim iColNumbersUnqVal As New List(Of String)

                    Dim iStartRow As Integer = iUI
                    ' A 0-based rows by columns array, filled in memory so the whole block goes to
                    ' Excel in one COM call instead of one call per cell.
                    Dim arrData(oDt.Rows.Count - 1, oDt.Columns.Count - 1) As Object

                    'ARRAY BUILD STARTS
                    For i As Integer = 0 To bs.Count - 1
                        ' Progress is a percentage of rows done: with 4 rows, row index 2 reports
                        ' 100 / 4 * 2 = 50.
                        WaitThermo.UpdateProgress(100 / bs.Count * i, "Wait ...")
                        WaitThermo.UpdateMessage = "Row..." & (i + 1).ToString
                        ' Items are read through the binding source, so its current sort and
                        ' filter decide row order.
                        Dim RV As DataRowView = bs.Item(i)
                        For iCol As Integer = 0 To oDt.Columns.Count - 1
                            arrData(i, iCol) = RV.Item(iCol)

                            If Not ScientificFormat_v Then
                                If IsNumeric(RV.Item(iCol)) Then
                                    Dim v As String = RV.Item(iCol).ToString.Trim
                                    ' Only numeric text longer than 10 characters is tracked. For
                                    ' example, "12345678901" in the third column adds column 3
                                    ' with format "0"; a later "1234567.8901" in the same column
                                    ' replaces the stored value, so the column gets "0.0#". A long
                                    ' decimal in a column never seen with a long whole number is
                                    ' not tracked.
                                    If v.Length > 10 Then
                                        Dim _iCol As Integer = iCol + 1
                                        If v.Contains(".") Then
                                            If iColNumbers.Exists(Function(m) m = _iCol) Then
                                                Dim indx As Integer = iColNumbers.FindIndex(Function(m) m = _iCol)
                                                iColNumbersUnqVal(indx) = v
                                            End If
                                        Else
                                            If Not iColNumbers.Exists(Function(m) m = _iCol) Then
                                                iColNumbers.Add(_iCol)
                                                iColNumbersUnqVal.Add(v)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    'ARRAY BUILD ENDS

                    Dim xlRng1 As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(iStartRow, 1)
                    ' The target range is exactly the array's size: with a header and 5 rows it
                    ' spans rows 2 to 6 across all DataTable columns.
                    Dim xlRng2 As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(iStartRow + bs.Count - 1, oDt.Columns.Count)
                    Dim xlRange As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Range(xlRng1, xlRng2)
                    xlRange.Value = arrData

                    If Not ScientificFormat_v Then
                        For Each iColNo As Integer In iColNumbers
                            ' Row 1 is only used to reach the column; the format is applied to the
                            ' whole column, header included.
                            Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, iColNo)
                            Dim indx As Integer = iColNumbers.IndexOf(iColNo)
                            If iColNumbersUnqVal(indx).ToString.Contains(".") Then
                                xlRng.EntireColumn.NumberFormat = "0.0#"
                            Else
                                xlRng.EntireColumn.NumberFormat = "0"
                            End If
                        Next
                    End If

                    If bGstDtFormat Then
                        For Each dtCol As DataColumn In oDt.Columns
                            ' Only when bGstDtFormat is set, DateTime columns are found from the
                            ' DataTable schema and shown as "dd-mmm-yy".
                            If dtCol.DataType = Type.GetType("System.DateTime") Then
                                Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, oDt.Columns.IndexOf(dtCol) + 1)
                                xlRng.EntireColumn.NumberFormat = "dd-mmm-yy"
                            End If
                        Next
                    End If

                End If
                ' Sizes all columns and rows to their content after the values and formats are in
                ' place.
                xlWorksheet.Columns.AutoFit()
                xlWorksheet.Rows.AutoFit()
                xlWorksheet.Cells(1, 1).Select()
                bFILE_SAVE_COMPLETED = True
                ' The flag is overwritten by whether the target file already exists at this point;
                ' it decides whether showFile is called at the end.
                bFILE_SAVE_COMPLETED = File.Exists(exclFileSaveNm)

            Catch ex As Exception
                MyError.ViewSingle(ex, Nothing)
                WaitThermo.UpdateMessage = ex.Message
            Finally
                ' Everything in Finally runs after a failure too. The sheet is saved as far as it
                ' was filled, and the error is shown but the file is not opened.
                .ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
                Call saveAndClose(exclFileSaveNm, fileTyp, xlApp)
                xlApp.Quit()

                .ScreenUpdating = True
                .DisplayAlerts = True

                ' All three COM references are released after Quit; bKillForce additionally calls
                ' closeExcelForced.
                releaseObject(xlApp)
                releaseObject(xlWorkbook)
                releaseObject(xlWorksheet)
                If bKillForce Then Call closeExcelForced()
            End Try
            '=======================================
            'PASTING RESULT TO EXCEL SHEET ENDS
            '=======================================
        End With
        'EXCEL ENDS

        WaitThermo.Stop(Nothing)
        xlApp = Nothing
        ' The file is opened only when the flag survived; after a failure the Catch leaves it
        ' False.
        If bFILE_SAVE_COMPLETED Then showFile(exclFileSaveNm, fileTyp)
    End Sub

    ''' <summary>
    ''' Exports the visible columns of dgv, in display order, into a single sheet. The sheet can
    ''' carry paper and orientation settings, fixed or fitted column widths, and cell images placed
    ''' as pictures; the saved file is then opened. dgv must be a Controls.DataGridView because of
    ''' the cast below.
    ''' </summary>
    Friend Sub ToExportByDGV(ByVal sheetNm As String, ByVal exclFileSaveNm As String, ByVal dgv As DataGridView,
                Optional ByVal bHeaderNm As Boolean = True, _
            Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal fileTyp As eExport = eExport.Excel2007,
                    Optional ByVal bGstDtFormat As Boolean = False, Optional ByVal bKillForce As Boolean = False,
                   Optional ByVal bHideColName As Boolean = False,
                   Optional ByVal bAutofit As Boolean = False,
                   Optional ByVal bIsLandscape As Boolean = False,
                    Optional ByVal pgSize As ePaperSize = ePaperSize.A4,
                   Optional ByVal bUseFormatedValue As Boolean = True)

        ' File name resolution works exactly as in ToExport_BS: a dialog when asked for or empty,
        ' a full path kept when it contains ":", otherwise placed in the exports folder.
        exclFileSaveNm = GetFileName(sheetNm, exclFileSaveNm, bPromptFileSave, fileTyp)

        If bPromptFileSave Or IsEmpty(exclFileSaveNm) Then
            exclFileSaveNm = OpenSaveDialog(exclFileSaveNm, fileTyp)
        Else
            exclFileSaveNm = IIf(exclFileSaveNm.Contains(":"), exclFileSaveNm, AddBs(SystemData.Master.ExportsPath) & exclFileSaveNm)
        End If

        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        xlApp.Visible = False 'this will start Excel off-screen

        startThermo(fileTyp)
        'EXCEL STARTS
        Dim xlWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim bFILE_SAVE_COMPLETED As Boolean = False
        With xlApp
            .ScreenUpdating = False
            .DisplayAlerts = False
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With
            xlWorkbook = .Workbooks.Add()
            xlWorkbook.Saved = True
            ' Deletes the first sheet until one is left; that sheet receives the export.
            If xlWorkbook.Sheets.Count > 1 Then
                For iSh As Integer = 1 To xlWorkbook.Sheets.Count - 1
                    .Sheets(1).Delete()
                Next
            End If
            xlWorksheet = xlWorkbook.Sheets(1)
            xlWorksheet.Name = sheetNm

            '=======================================
            'PAPER SETUP STARTS
            '=======================================
            With xlWorksheet.PageSetup
                ' Paper size is looked up from pgSize through Papers; orientation changes only
                ' when landscape is asked for.
                .PaperSize = Papers(pgSize)
                If bIsLandscape Then .Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
            End With
            '=======================================
            'PAPER SETUP ENDS
            '=======================================

            'exporting respecting Displayindex
            WaitThermo.UpdateMessage = "Preparing for export..."
            ' The cast throws for a grid that is not a Controls.DataGridView; that happens before
            ' the Try, so no Catch or Finally handles it.
            CType(dgv, Controls.DataGridView).doItForExport()

            '=======================================
            'PASTING RESULT TO EXCEL SHEET STARTS
            '=======================================
            Try

                Dim iUI As Integer = 1  'must starts from 1

                ' Hidden columns are skipped here, so they never reach the header or the data
                ' array. Keying by DisplayIndex makes enumeration follow the on-screen column
                ' order.
                Dim sDgCol As New SortedDictionary(Of Integer, DataGridViewColumn)
                For Each dc As DataGridViewColumn In dgv.Columns
                    If dc.Visible Then sDgCol.Add(dc.DisplayIndex, dc)
                Next
                ' Re-keyed by position, so keys run 0 to Count - 1 in display order.
                Dim sDgColPos As New SortedDictionary(Of Integer, DataGridViewColumn)
                ' For example, visible display indexes 0, 2 and 5 become keys 0, 1 and 2, so
                ' sDgCol(iCol) matches array column iCol.
                For Each dc As DataGridViewColumn In sDgCol.Values
                    sDgColPos.Add(sDgColPos.Count, dc)
                Next
                sDgCol = sDgColPos

                '===========================================
                'TITLE ROW EXPORT STARTS
                '===========================================
                If Not bHideColName Then
                    Dim iColsTotal As Integer = 0
                    For Each dc As DataGridViewColumn In sDgCol.Values
                        iColsTotal += 1
                        ' bHeaderNm chooses between the visible header text and the bound property
                        ' name for the title row.
                        If bHeaderNm Then
                            xlWorksheet.Cells(iUI, iColsTotal).Value = dc.HeaderText
                            If fileTyp = eExport.CSV And iColsTotal = 1 Then
                                If dc.HeaderText.Contains("ID") Then
                                    xlWorksheet.Cells(iUI, iColsTotal).Value = ToProper(dc.HeaderText)
                                End If
                            End If
                        Else
                            xlWorksheet.Cells(iUI, iColsTotal).Value = dc.DataPropertyName
                            If fileTyp = eExport.CSV And iColsTotal = 1 Then
                                If dc.DataPropertyName.Contains("ID") Then
                                    xlWorksheet.Cells(iUI, iColsTotal).Value = ToProper(dc.DataPropertyName)
                                End If
                            End If
                        End If
                        ' Header cells get a thin border on all four edges except in CSV output.
                        If fileTyp <> eExport.CSV Then
                            xlWorksheet.Cells(iUI, iColsTotal).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            xlWorksheet.Cells(iUI, iColsTotal).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            xlWorksheet.Cells(iUI, iColsTotal).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            xlWorksheet.Cells(iUI, iColsTotal).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        End If
                    Next
                    ' Row 1 is repeated at the top of each printed page; this is only set when a
                    ' header row is written.
                    xlWorksheet.PageSetup.PrintTitleRows = xlWorksheet.Rows(1).Address
                Else
                    iUI = 0 'WHEN COLUMN NAME IS NOT WANTED
                End If
                iUI += 1
                '===========================================
                'TITLE ROW EXPORT ENDS
                '===========================================


                If dgv.Rows.Count > 0 Then
                    Dim iColNumbers As New List(Of Integer)
                    Dim iColNumbersUnqVal As New List(Of String)

                    Dim iStartRow As Integer = iUI
                    ' One array row per grid row and one array column per visible column.
                    Dim arrData(dgv.RowCount - 1, sDgCol.Count - 1) As Object

                    'ARRAY BUILD STARTS
                    For i As Integer = 0 To dgv.Rows.Count - 1
                        WaitThermo.UpdateProgress(100 / dgv.RowCount * i, "Wait ...")
                        WaitThermo.UpdateMessage = "Row..." & (i + 1).ToString
                        Dim R As DataGridViewRow = dgv.Rows(i)
                        For iCol As Integer = 0 To sDgCol.Count - 1
                            If bUseFormatedValue Then
                                ' Formatted values give the text as the grid shows it; raw values
                                ' keep the underlying type.
                                arrData(i, iCol) = R.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).FormattedValue
                            Else
                                arrData(i, iCol) = R.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).Value
                            End If
                            If TypeOf R.Cells(dgv.Columns.IndexOf(sDgCol(iCol))) Is DataGridViewImageCell Then
                                ' Image cells are written as empty text; their pictures are added
                                ' as shapes after the data block is written.
                                arrData(i, iCol) = ""
                            End If

                            If Not ScientificFormat_v Then
                                ' The long-number check uses the raw cell value, not the formatted
                                ' one, so display formatting does not affect which columns get "0"
                                ' or "0.0#".
                                If IsNumeric(R.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).Value) Then
                                    Dim v As String = R.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).Value.ToString.Trim

                                    If v.Length > 10 Then
                                        Dim _iCol As Integer = iCol + 1
                                        If v.Contains(".") Then
                                            If iColNumbers.Exists(Function(m) m = _iCol) Then
                                                Dim indx As Integer = iColNumbers.FindIndex(Function(m) m = _iCol)
                                                iColNumbersUnqVal(indx) = v
                                            End If
                                        Else
                                            If Not iColNumbers.Exists(Function(m) m = _iCol) Then
                                                iColNumbers.Add(_iCol)
                                                iColNumbersUnqVal.Add(v)
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Next
                    Next
                    'ARRAY BUILD ENDS

                    Dim xlRng1 As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(iStartRow, 1)
                    Dim xlRng2 As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(iStartRow + dgv.RowCount - 1, sDgCol.Count)
                    Dim xlRange As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Range(xlRng1, xlRng2)
                    xlRange.Value = arrData
                    ' Without autofit, every data column takes the fixed ColumnWidth_v, and text
                    ' wraps and aligns to the top within it.
                    If Not bAutofit Then xlRange.ColumnWidth = ColumnWidth_v
                    xlRange.WrapText = True
                    xlRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignTop

                    If Not ScientificFormat_v Then
                        For Each col As Integer In iColNumbers
                            Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, col)
                            Dim indx As Integer = iColNumbers.IndexOf(col)
                            If iColNumbersUnqVal(indx).ToString.Contains(".") Then
                                xlRng.EntireColumn.NumberFormat = "0.0#"
                            Else
                                xlRng.EntireColumn.NumberFormat = "0"
                            End If
                        Next
                    End If


                    If bGstDtFormat Then
                        ' The DataTable is found either as the grid's DataSource or inside a
                        ' BindingSource; with neither, date columns are guessed from the array
                        ' below.
                        If Not dgv.DataSource Is Nothing Then
                            Dim oDt As DataTable = Nothing
                            If TypeOf dgv.DataSource Is DataTable Then
                                oDt = dgv.DataSource
                            ElseIf TypeOf dgv.DataSource Is BindingSource Then
                                With CType(dgv.DataSource, BindingSource)
                                    If TypeOf .DataSource Is DataTable Then oDt = .DataSource
                                End With
                            End If
                            If Not oDt Is Nothing Then
                                For Each col As DataGridViewColumn In sDgCol.Values
                                    ' Columns with no matching DataTable column, such as unbound
                                    ' ones, are skipped.
                                    If Not oDt.Columns(col.DataPropertyName) Is Nothing Then
                                        If oDt.Columns(col.DataPropertyName).DataType = Type.GetType("System.DateTime") Then
                                            ' The sheet column is the column's position among the
                                            ' visible columns plus 1.
                                            Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, New List(Of DataGridViewColumn)(sDgCol.Values).IndexOf(col) + 1)
                                            xlRng.EntireColumn.NumberFormat = "dd-mmm-yy"
                                        End If
                                    End If
                                Next
                            Else
                                'This is a dirty way of doing it, but I couldn't find any otherway. As you've 
                                'reverted back to array, I had to save array creation from dataview Column in mind
                                If UBound(arrData, 2) >= 0 Then
                                    ' Only the first data row decides: a column is formatted as a
                                    ' date when its first array value is a DateTime.
                                    For iCol As Integer = 0 To UBound(arrData, 2)
                                        If TypeOf arrData(0, iCol) Is DateTime Then
                                            Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, iCol + 1)
                                            xlRng.EntireColumn.NumberFormat = "dd-mmm-yy"
                                        End If
                                    Next iCol
                                End If
                            End If
                        Else
                            'This is a dirty way of doing it, but I couldn't find any otherway. As you've 
                            'reverted back to array, I had to save array creation from dataview Column in mind
                            If UBound(arrData, 2) >= 0 Then
                                ' Same first-row test as above, used when the grid has no
                                ' DataSource.
                                For iCol As Integer = 0 To UBound(arrData, 2)
                                    If TypeOf arrData(0, iCol) Is DateTime Then
                                        Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, iCol + 1)
                                        xlRng.EntireColumn.NumberFormat = "dd-mmm-yy"
                                    End If
                                Next iCol
                            End If
                        End If
                    End If

                    If Not bAutofit Then
                        ' With fixed widths, columns whose first-row value is numeric are still
                        ' fitted to content, so numbers are not cut off; the others keep
                        ' ColumnWidth_v.
                        If UBound(arrData, 2) >= 0 Then
                            For iCol As Integer = 0 To UBound(arrData, 2)
                                If TypeOf arrData(0, iCol) Is Integer Or IsNumeric(arrData(0, iCol)) Then
                                    Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(1, iCol + 1)
                                    xlRng.EntireColumn.AutoFit()
                                End If
                            Next iCol
                        End If
                    End If

                    For Each dr As DataGridViewRow In dgv.Rows
                        For iCol As Integer = 0 To sDgCol.Count - 1
                            If TypeOf dr.Cells(dgv.Columns.IndexOf(sDgCol(iCol))) Is DataGridViewImageCell Then
                                ' The image path is taken from the cell's Tag; image cells with no
                                ' Tag get no picture.
                                If Not dr.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).Tag Is Nothing Then
                                    'RECORD LOOP
                                    WaitThermo.UpdateMessage = "Image " & (dr.Index + 1).ToString & "..."
                                    Dim URL As String = dr.Cells(dgv.Columns.IndexOf(sDgCol(iCol))).Tag
                                    URL = Images.GetPicPATH(URL)
                                    ' Sheet row is grid row index plus 1, plus 1 more when a
                                    ' header row exists: grid row 0 lands on sheet row 2 with a
                                    ' header.
                                    Dim xlRng As Microsoft.Office.Interop.Excel.Range = xlWorksheet.Cells(CInt(dr.Index + 1), CInt(iCol + 1))
                                    If Not bHideColName Then
                                        xlRng = xlWorksheet.Cells(CInt(dr.Index + 1 + 1), CInt(iCol + 1))
                                    End If

                                    Dim newPicName As String = URL
                                    If Not IsEmpty(newPicName) Then
                                        ' The image column is set to width 10, and the picture
                                        ' height is computed by GetScaledHeight from the file and
                                        ' that cell width.
                                        xlRng.ColumnWidth = 10
                                        Dim pcWdt As Double = Images.Util.GetScaledHeight(newPicName, CInt(xlRng.Width), 100)
                                        Dim dHt As Integer = pcWdt

                                        ' The picture is embedded in the workbook rather than
                                        ' linked to the file, then moved to the cell's top-left
                                        ' corner and sized to the cell width with its aspect ratio
                                        ' locked.
                                        Dim pic = xlWorksheet.Shapes.AddPicture(newPicName, _
                                         Microsoft.Office.Core.MsoTriState.msoFalse, _
                                         Microsoft.Office.Core.MsoTriState.msoTrue, xlRng.Top, xlRng.Left, xlRng.Width, dHt)
                                        With pic
                                            .LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                                            .Left = xlRng.Left
                                            .Top = xlRng.Top
                                            .Width = xlRng.Width

                                            'THIS PLACEMENT FIXED NON-ALLIGMENT OF PIX ON STACKING... AND THATS COOL
                                            .Placement = Microsoft.Office.Interop.Excel.XlPlacement.xlMove 'stacking issue solved
                                        End With

                                        ' The row is only ever made taller, so the tallest picture
                                        ' in a row sets its height.
                                        If dHt > xlRng.Rows.RowHeight Then xlRng.Rows.RowHeight = dHt
                                    End If
                                End If
                            End If
                        Next
                    Next

                End If

                ' With bAutofit every column and row is fitted; otherwise the fixed widths set
                ' above stay.
                If bAutofit Then
                    xlWorksheet.Columns.AutoFit()
                    xlWorksheet.Rows.AutoFit()
                End If
                xlWorksheet.Cells(1, 1).Select()
                ' Reaching here means the sheet was filled without error; the Catch leaves the
                ' flag False.
                bFILE_SAVE_COMPLETED = True

            Catch ex As Exception
                MyError.ViewSingle(ex, Nothing)
                WaitThermo.UpdateMessage = ex.Message
            Finally
                .ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized

                ' The Finally saves the workbook, quits Excel and releases the COM references
                ' whether or not filling the sheet failed.
                Call saveAndClose(exclFileSaveNm, fileTyp, xlApp)
                xlApp.Quit()

                .ScreenUpdating = True
                .DisplayAlerts = True

                releaseObject(xlApp)
                releaseObject(xlWorkbook)
                releaseObject(xlWorksheet)
                If bKillForce Then Call closeExcelForced()
            End Try
            '=======================================
            'PASTING RESULT TO EXCEL SHEET ENDS
            '=======================================
        End With
        'EXCEL ENDS

        WaitThermo.Stop(Nothing)
        ' The flag is confirmed from the file on disk after saving, and it decides whether the
        ' file is opened.
        bFILE_SAVE_COMPLETED = bFILE_SAVE_COMPLETED AndAlso File.Exists(exclFileSaveNm)

        xlApp = Nothing
        ColumnWidth = COL_WIDTH_DEFA 'IT IS IMPORTANT TO RESET THIS COLUMN WIDTH OTHERWISE IF SUBSEQUENT RPT DOESN'T CONTAIN IMAGE, LOAD FUNCTION WILL ALSO APPLY THIS WIDTH 
        If bFILE_SAVE_COMPLETED Then showFile(exclFileSaveNm, fileTyp)
    End Sub

    ''' <summary>
    ''' Turns any text into an acceptable sheet name: empty gives "Sheet1", spaces are removed and
    ''' the result is cut to Excel's 31-character limit. For example, "Monthly Sales Report For
    ''' Region North" becomes 32 characters without spaces and is cut to
    ''' "MonthlySalesReportForRegionNort".
    ''' </summary>
    Public Function GetValidSheetName(Optional ByVal sheetNm As String = "") As String
        sheetNm = IIf(IsEmpty(sheetNm), "Sheet1", sheetNm)
        sheetNm = sheetNm.Trim.Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)
        Return sheetNm
    End Function

End Class
End Namespace
