' Builds Excel files through COM automation from document-table rows and adjusts existing ones.
' ExportForWinTable runs the main flow. It resolves the file name, starts a hidden Excel with
' alerts off and creates a one-sheet workbook. It applies the page settings from the WinTable,
' then writes pdList and the summary rows while merging cells so every row spans the same column
' count. Cell styling comes from the WTExcel helpers. In Finally it saves and quits, releases the
' COM objects, stops the progress display and runs the chosen follow-up action. ReadExcel reopens
' a saved file to fix long-number formatting. The shared properties keep export settings in shared
' fields that every export reads.
Imports HisabSys.oExcelStyles
Imports HisabSys.Reports
Imports HisabSys.ZENVAREX
Imports HisabSys.oLIB.Files
Imports System.IO
Namespace HisabSys
Partial Public Class MyExcel


#Region "ReadExcel"

    ''' <summary>
    ''' Opens an existing workbook, checks rows 1 to 5 of column nCol on the first sheet for a long
    ''' number, autofits the sheet, saves it in place and shows it. sheetNm and nRow play no part in
    ''' the result.
    ''' </summary>
    Public Sub ReadExcel(ByVal sheetNm As String, ByVal exclFileSaveNm As String, _
                         ByVal nCol As Integer, _
                         Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal fileTyp As eExport = eExport.Excel2007)


        ' An empty name returned by OpenFileName ends the routine before any Excel instance is
        ' started.
        exclFileSaveNm = OpenFileName(exclFileSaveNm, bPromptFileSave, fileTyp)
        If IsEmpty(exclFileSaveNm) = True Then Exit Sub

        Dim oExcel As Microsoft.Office.Interop.Excel.Application
        oExcel = New Microsoft.Office.Interop.Excel.Application
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheets As Microsoft.Office.Interop.Excel.Sheets
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim bSavedBook As Boolean = False

        With oExcel
            ' With alerts off, the Save and Quit in Finally run without dialogs.
            .ScreenUpdating = False
            .DisplayAlerts = False
            With .ErrorCheckingOptions
                ' Turn off background error checking
                ' Allows numbers stored as text and background
                ' error checking will not color them as errors
                .BackgroundChecking = False
                ' Turn off number stored as text green triangles
                .NumberAsText = False
            End With

            ' The file is opened in the same Excel instance, and only its first sheet is examined.
            oBook = .Workbooks.Open(exclFileSaveNm)
            oSheet = CType(oBook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            Try

                Dim nRow As Integer = 1

                Dim isDecPoint As Integer = 0
                ' cellA is the column's first cell; it is used only to reach the whole column
                ' through EntireColumn.
                Dim cellA As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(1, nCol)
                Dim nn As Integer = 1
                ' The scan stops at the first numeric value longer than 10 characters and formats
                ' the whole column as "0.0#". For example, 12345678901 (11 characters) triggers
                ' it, while 3.14 leaves the column in its current format.
                Do


                    ' Empty cells give Nothing, which IsNumeric rejects, so they are skipped.
                    Dim t As Object = oSheet.Cells(nn, nCol).Value

                    If IsNumeric(t) Then
                        Dim ttxt As String = oSheet.Cells(nn, nCol).Value.ToString
                        If ttxt.Length > 10 Then
                            cellA.EntireColumn.NumberFormat = "0.0#"
                            If ttxt.Contains(".") = True Then
                            End If

                            Exit Do
                        End If
                    End If

                    nn += 1

                Loop While nn <= 5


                nRow += 1


                ' Autofit runs after the format change so widths and heights match the new
                ' display.
                oSheet.Columns.AutoFit()
                oSheet.Rows.AutoFit()

                oSheet.Cells(1, 1).Select()
                bSavedBook = True
                ' The flag ends up as whether the file exists on disk, which decides whether
                ' showFile runs.
                bSavedBook = File.Exists(exclFileSaveNm)
            Catch ex As Exception
                ' The error only goes to the progress message; Finally still saves and quits.
                WaitThermo.UpdateMessage = ex.Message
            Finally
                .ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized

                ' Saves the workbook in place under its opened name, whether or not the Try block
                ' finished.
                .ActiveWorkbook.Save()
                oExcel.Quit()

                .ScreenUpdating = True
                .DisplayAlerts = True
                releaseObject(oExcel)
                releaseObject(oBook)
                releaseObject(oSheet)

            End Try
        End With
        ' The progress display is stopped here, although this routine never started it.
        WaitThermo.Stop(Nothing)
        oExcel = Nothing

        If bSavedBook Then showFile(exclFileSaveNm, fileTyp)
    End Sub

#End Region

#Region "Paper"

    ''' <summary>
    ''' Always A4; no setting changes it.
    ''' </summary>
    Public Shared ReadOnly Property DefaPageSize As Microsoft.Office.Interop.Excel.XlPaperSize
        Get
            Return Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4
        End Get
    End Property

    ''' <summary>
    ''' Maps a list index to a paper size: 0 and 1 both give A4, 2 Letter, 3 Legal, 4 Executive, 5
    ''' A5. Any index outside 0 to 5 falls back to A4, so Papers(9) returns A4.
    ''' </summary>
    Public Shared Function Papers(ByVal index As Integer) As Microsoft.Office.Interop.Excel.XlPaperSize
        Dim paper As Microsoft.Office.Interop.Excel.XlPaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4
        If index >= 0 And index < 6 Then
            Select Case index
                Case 0
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4
                Case 1
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4
                Case 2
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperLetter
                Case 3
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperLegal
                Case 4
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperExecutive
                Case 5
                    paper = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA5
            End Select
        End If
        Return paper
    End Function

#End Region

#Region "Properties ( Get Set )"

    ' Assumption for V3 (Column C : Characters : 100)
    Public Shared WriteOnly Property ColumnWidth() As Integer
        Set(value As Integer)
            ' Values below 5 become COL_WIDTH_DEFA: 3 stores the default and 12 stores 12. The
            ' property is write-only, so callers cannot read the width back.
            If value >= 5 Then
                ColumnWidth_v = value
            Else
                ColumnWidth_v = COL_WIDTH_DEFA
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one close mode holds for every MyExcel export until it is changed.
    ''' </summary>
    Public Shared Property ExcelCloseMode() As eExcelClose
        Get
            Return ExcelCloseMode_v
        End Get
        Set(value As eExcelClose)
            ExcelCloseMode_v = value
        End Set
    End Property

    ''' <summary>
    ''' Shared default for the follow-up action; ExportForWinTable has a parameter of the same name
    ''' that takes precedence inside that method.
    ''' </summary>
    Public Shared Property AfterExportJob() As eFinishedJob
        Get
            Return AfterExportJob_v
        End Get
        Set(value As eFinishedJob)
            AfterExportJob_v = value
        End Set
    End Property

    ''' <summary>
    ''' When False, ExportForWinTable forces plain number formats on long numeric cells in the main
    ''' rows.
    ''' </summary>
    Public Shared Property ScientificFormat() As Boolean
        Get
            Return ScientificFormat_v
        End Get
        Set(value As Boolean)
            ScientificFormat_v = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only outside the class; it returns whatever LastCreatedFile_v holds.
    ''' </summary>
    Public Shared ReadOnly Property LastCreatedFile() As String
        Get
            Return LastCreatedFile_v
        End Get
    End Property


    ''' <summary>
    ''' Opens the last file with its associated program, but only when the name is non-empty and the
    ''' file still exists; otherwise it does nothing.
    ''' </summary>
    Public Shared Sub ShowLast()
        If IsEmpty(LastCreatedFile) = False Then
            If File.Exists(LastCreatedFile) Then
                Process.Start(LastCreatedFile)
            End If
        End If
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' Writes pdList and then pdSummaryList onto one new sheet, one list item per worksheet row. It
    ''' relies on ref for page settings and the widest column count, then saves in exportTyp format
    ''' and runs the follow-up action.
    ''' </summary>
    Friend Sub ExportForWinTable(ByVal sheetNm As String, _
                         ByVal exclFileSaveNm As String,
                         ByVal pdList As List(Of tDocuTbl),
                         ByVal pdSummaryList As List(Of tDocuTbl),
                         ByVal ref As WinTable,
                         Optional ByVal bPromptFileSave As Boolean = False, _
                         Optional ByVal exportTyp As eExport = eExport.Excel2007, _
                         Optional ByVal AfterExportJob As MyExcel.eFinishedJob = MyExcel.eFinishedJob.ShowCreatedFile, _
                         Optional ByVal bWrapTxt As Boolean = False, _
                         Optional ByVal nRepeatedRows As Integer = 0)

        ' The resolved name decides below whether the save dialog is needed.
        exclFileSaveNm = GetFileName(sheetNm, exclFileSaveNm, bPromptFileSave, exportTyp)
        If IsEmpty(exclFileSaveNm) Then
        End If
        ' The dialog appears when the caller asks for it or when no name could be resolved.
        If bPromptFileSave Or IsEmpty(exclFileSaveNm) Then
            exclFileSaveNm = OpenSaveDialog(exclFileSaveNm, exportTyp)
        Else
            ' A name without ":" is treated as relative and placed under the exports path.
            ' "Ledger.xlsx" becomes that folder joined with the name, while "C:\Out\Ledger.xlsx"
            ' is kept as given.
            exclFileSaveNm = IIf(exclFileSaveNm.Contains(":"), exclFileSaveNm, AddBs(SystemData.Master.ExportsPath) & exclFileSaveNm)
        End If


        ' Each call starts its own hidden Excel instance; the Finally block quits and releases it.
        Dim oExcel As New Microsoft.Office.Interop.Excel.Application
        oExcel.Visible = False
        With oExcel
            ' Starts the progress display that WaitThermo.Stop closes near the end.
            startThermo(exportTyp)
            Dim oBook As Microsoft.Office.Interop.Excel.Workbook
            Dim oSheets As Microsoft.Office.Interop.Excel.Sheets
            Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim bSavedBook As Boolean = False

            With oExcel
                .ScreenUpdating = False
                .DisplayAlerts = False
                With .ErrorCheckingOptions
                    ' Turn off background error checking
                    ' Allows numbers stored as text and background
                    ' error checking will not color them as errors
                    .BackgroundChecking = False
                    ' Turn off number stored as text green triangles
                    .NumberAsText = False
                End With
                oBook = .Workbooks.Add
                ' Marking the new book as saved means nothing prompts about it before the explicit
                ' save.
                oBook.Saved = True


                If oBook.Sheets.Count > 1 Then
                    ' Deletes the front sheet Count - 1 times so exactly one sheet remains; a book
                    ' with 3 sheets loses 2.
                    For i As Integer = 1 To oBook.Sheets.Count - 1
                        oExcel.Sheets(1).Delete()
                    Next
                End If


                oSheet = CType(oBook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)
                oSheet.Name = sheetNm

                With oSheet.PageSetup
                    With ref.PgSettings
                        ' Landscape follows the page settings; the IsHisabPaper branch below
                        ' forces landscape regardless.
                        If .PageSettings.Landscape Then oSheet.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape


                        If .IsHisabPaper Then
                            With oSheet.PageSetup
                                .Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
                                ' Margins are kept in hundredths of an inch: 50 becomes 0.5 inch,
                                ' which InchesToPoints turns into 36 points. Header and footer
                                ' margins are fixed at 0.3 inch, or 21.6 points.
                                .LeftMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Left / 100)
                                .RightMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Right / 100)
                                .TopMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Top / 100)
                                .BottomMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Bottom / 100)
                                .HeaderMargin = .Application.InchesToPoints(0.3)
                                .FooterMargin = .Application.InchesToPoints(0.3)
                            End With
                        Else

                            With oSheet.PageSetup
                                .LeftMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Left / 100)
                                .RightMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Right / 100)
                                .TopMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Top / 100)
                                .BottomMargin = .Application.InchesToPoints(ref.PgSettings.Margins.Bottom / 100)
                                .HeaderMargin = .Application.InchesToPoints(0.3)
                                .FooterMargin = .Application.InchesToPoints(0.3)
                            End With
                        End If
                    End With

                    With oSheet.PageSetup

                    End With
                End With

                Try

                    If nRepeatedRows > 0 Then
                        ' Only the single row numbered nRepeatedRows repeats at the top of each
                        ' printed page. A value of 3 repeats row 3 alone, not rows 1 to 3.
                        oSheet.PageSetup.PrintTitleRows = oSheet.Rows(nRepeatedRows).Address
                    End If

                    ' One the basis of the number of the columns
                    Dim nMaxCols As Integer = ref.GetMaxColsCount
                    ' Every row is laid out to span nMaxCols columns, so it is kept at least 1.
                    nMaxCols = IIf(nMaxCols <= 0, 1, nMaxCols)
                    ' nRow runs on through both loops, so the summary rows follow the main rows
                    ' directly.
                    Dim nRow As Integer = 0
                    For Each rowTbl As tDocuTbl In pdList

                        nRow += 1
                        ' Percentage of pdList done: with 4 rows it reports 25, 50, 75 and 100.
                        WaitThermo.UpdateProgress((100 / pdList.Count) * nRow, "Wait ...")

                        WaitThermo.UpdateMessage = "Row..." & nRow.ToString
                        Dim bImage As Boolean = False
                        ' Column rows put each cell in its own column. Other rows put one text in
                        ' column 1, stretched across the full width.
                        If rowTbl.IsForColumn Then
                            Dim nCol As Integer = 0

                            For Each cellCol As tDocuTbl In rowTbl.Cols

                                nCol += 1
                                oSheet.Cells(nRow, nCol).Value = cellCol.Text

                                ' simulataneously have to set its border, textalignment, font bold, italice, fore/back color
                                bImage = IIf(bImage = False, cellCol.Image IsNot Nothing Or Not IsEmpty(cellCol.ImageFile), bImage)
                                WTExcel.FillColor(cellCol, oSheet.Cells(nRow, nCol))
                                WTExcel.Image(cellCol, oSheet.Cells(nRow, nCol), oSheet, nMaxCols)

                                WTExcel.TextAlign(cellCol, oSheet.Cells(nRow, nCol))
                                WTExcel.Font(cellCol, oSheet.Cells(nRow, nCol), nMaxCols, bWrapTxt)
                                WTExcel.NumberFormat(cellCol, oSheet.Cells(nRow, nCol))
                                ' The long-number formats are applied after WTExcel.NumberFormat,
                                ' so they override it. Cells marked SkipAsNumber are left alone.
                                If ScientificFormat_v = False Then
                                    If IsNumeric(cellCol.Text) And cellCol.SkipAsNumber = False Then
                                        Dim ttxt As String = cellCol.Text.ToString.Trim
                                        ' Trimmed text over 10 characters gets a plain format.
                                        ' "12345678901" gets "0", and "1234567.8901" (12
                                        ' characters, with a point) gets "0.0#".
                                        If ttxt.Length > 10 Then
                                            Dim cellA As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(nRow, nCol)
                                            If cellCol.Text.ToString.Contains(".") = True Then
                                                cellA.NumberFormat = "0.0#"
                                            Else
                                                cellA.NumberFormat = "0"
                                            End If
                                        End If
                                    End If
                                End If

                                Dim nColCount As Integer = rowTbl.Cols.Count
                                ' With fewer cells than nMaxCols, each cell is merged over about
                                ' nMaxCols / nColCount columns. For 36 columns and 2 cells, the
                                ' first cell covers 1 to 18 and the second 19 to 36.
                                If nColCount > 1 And nColCount < nMaxCols Then

                                    Dim cellMerg_1 As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(nRow, nCol)

                                    ' CInt rounds half to even, so 7 / 2 = 3.5 gives 4 and the
                                    ' first of 2 cells spans columns 1 to 4.
                                    nCol += (CInt(nMaxCols / nColCount) - 1)

                                    Dim isWholeNumber As Integer = nMaxCols / nColCount
                                    ' When the division is not exact, the last cell's end is
                                    ' pulled back one column to stay within the grid. With 7 and
                                    ' 2, the second cell starts at 5 and nCol reaches 8; 4 * 2 is
                                    ' not 7, so nCol drops to 7 and the merge covers 5 to 7.
                                    If isWholeNumber * nColCount = nMaxCols Then
                                        ' E.g A : 1 -> 36/2  = 18
                                        ' E.g B : 19-> 36/2 = 18
                                    Else
                                        ' E.g A : 1 -> 36/2  = 18
                                        ' E.g B : 19-> 36/2 = 18
                                        If rowTbl.Cols.IndexOf(cellCol) = rowTbl.Cols.Count - 1 Then
                                            nCol -= 1
                                        End If
                                    End If

                                    Dim cellMerg_2 As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(nRow, nCol)
                                    Dim MergeOne As Microsoft.Office.Interop.Excel.Range = oSheet.Range(cellMerg_1, cellMerg_2)

                                    MergeOne.Merge()
                                    WTExcel.CellBorder(cellCol, MergeOne)

                                Else
                                    ' A single cell is stretched over the whole row. When the row
                                    ' has at least nMaxCols cells, each keeps its own column and
                                    ' gets only a border.
                                    WTExcel.CellBorder(cellCol, oSheet.Cells(nRow, nCol))
                                    ' It can be found more in more line but the maximimum columns is less.
                                    If nColCount = 1 And nColCount < nMaxCols Then
                                        oSheet.Range(oSheet.Cells(nRow, 1), oSheet.Cells(nRow, nMaxCols)).Merge()
                                    Else
                                        ' Already set in by above command

                                    End If
                                End If

                            Next
                        Else
                            ' Fill and image are applied even when the row text is empty, so an
                            ' image-only row keeps its picture.
                            WTExcel.FillColor(rowTbl, oSheet.Cells(nRow, 1))
                            WTExcel.Image(rowTbl, oSheet.Cells(nRow, 1), oSheet, nMaxCols)
                            bImage = rowTbl.Image IsNot Nothing Or Not IsEmpty(rowTbl.ImageFile)

                            If IsEmpty(rowTbl.Text) Then
                            Else
                                ' oExcel.Cells refers to the active sheet, which here is the
                                ' workbook's only sheet.
                                oExcel.Cells(nRow, 1).Value = rowTbl.Text
                                WTExcel.TextAlign(rowTbl, oSheet.Cells(nRow, 1))
                                WTExcel.Font(rowTbl, oSheet.Cells(nRow, 1), nMaxCols, bWrapTxt)
                                ' A non-empty text row is merged across the full width so its text
                                ' is not cut off by neighbouring columns.
                                If nMaxCols > 1 Then
                                    Dim cellMerg As Microsoft.Office.Interop.Excel.Range = oSheet.Range(oSheet.Cells(nRow, 1), oSheet.Cells(nRow, nMaxCols))
                                    cellMerg.Merge()
                                    WTExcel.CellBorder(rowTbl, cellMerg)
                                Else
                                    WTExcel.CellBorder(rowTbl, oSheet.Cells(nRow, 1))
                                End If

                            End If
                        End If


                        If bImage = False Then
                            ' Only rows without images are height-fitted to their content.
                            oSheet.Rows(nRow).AutoFit()
                        End If


                    Next

                    ' Summary rows use the same layout as the main rows. They get no image
                    ' handling, no long-number override and no full-row merge for single-cell
                    ' rows.
                    For Each pdRow As tDocuTbl In pdSummaryList
                        nRow += 1
                        ' nRow already includes the main rows, so this percentage is counted from
                        ' the continued row number.
                        WaitThermo.UpdateProgress((100 / pdSummaryList.Count) * nRow, "Wait ...")

                        WaitThermo.UpdateMessage = "Row..." & nRow.ToString
                        If pdRow.IsForColumn Then
                            Dim nCol As Integer = 0

                            For Each cellCol As tDocuTbl In pdRow.Cols

                                nCol += 1
                                oSheet.Cells(nRow, nCol).Value = cellCol.Text

                                ' simulataneously have to set its border, textalignment, font bold, italice, fore/back color
                                WTExcel.FillColor(cellCol, oSheet.Cells(nRow, nCol))
                                WTExcel.TextAlign(cellCol, oSheet.Cells(nRow, nCol))
                                WTExcel.Font(cellCol, oSheet.Cells(nRow, nCol), nMaxCols, bWrapTxt)
                                WTExcel.NumberFormat(cellCol, oSheet.Cells(nRow, nCol))
                                Dim nColCount As Integer = pdRow.Cols.Count
                                If nColCount > 1 And nColCount < nMaxCols Then

                                    Dim cellMerg_1 As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(nRow, nCol)

                                    nCol += (CInt(nMaxCols / nColCount) - 1)

                                    Dim isWholeNumber As Integer = nMaxCols / nColCount
                                    If isWholeNumber * nColCount = nMaxCols Then
                                        ' E.g A : 1 -> 36/2  = 18
                                        ' E.g B : 19-> 36/2 = 18
                                    Else
                                        ' E.g A : 1 -> 36/2  = 18
                                        ' E.g B : 19-> 36/2 = 18
                                        If pdRow.Cols.IndexOf(cellCol) = pdRow.Cols.Count - 1 Then
                                            nCol -= 1
                                        End If
                                    End If

                                    Dim cellMerg_2 As Microsoft.Office.Interop.Excel.Range = oSheet.Cells(nRow, nCol)
                                    Dim MergeOne As Microsoft.Office.Interop.Excel.Range = oSheet.Range(cellMerg_1, cellMerg_2)

                                    MergeOne.Merge()
                                    WTExcel.CellBorder(cellCol, MergeOne)

                                Else
                                    WTExcel.CellBorder(cellCol, oSheet.Cells(nRow, nCol))

                                End If

                            Next
                        Else
                            WTExcel.FillColor(pdRow, oSheet.Cells(nRow, 1))

                            ' A text row with empty text gets only its fill colour and stays
                            ' blank.
                            If IsEmpty(pdRow.Text) = False Then
                                oSheet.Cells(nRow, 1).Value = pdRow.Text

                                WTExcel.TextAlign(pdRow, oSheet.Cells(nRow, 1))
                                WTExcel.Font(pdRow, oSheet.Cells(nRow, 1), nMaxCols, bWrapTxt)
                                If nMaxCols > 1 Then
                                    Dim cellMerg As Microsoft.Office.Interop.Excel.Range = oSheet.Range(oSheet.Cells(nRow, 1), oSheet.Cells(nRow, nMaxCols))
                                    cellMerg.Merge()
                                    WTExcel.CellBorder(pdRow, cellMerg)
                                Else
                                    WTExcel.CellBorder(pdRow, oSheet.Cells(nRow, 1))
                                End If

                            Else
                                ' Its new empty rows 
                            End If
                        End If


                        ' Every summary row is height-fitted, since summary rows carry no images.
                        oSheet.Rows(nRow).AutoFit()

                    Next


                    ' Column widths are autofitted only when text is not wrapped; with wrapping
                    ' on, the widths stay as the styling left them.
                    If bWrapTxt Then
                    Else
                        oSheet.Columns.AutoFit()
                    End If


                    If exportTyp = eExport.PDF Then
                    End If

                    ' Selecting A1 makes the saved file open at its top-left cell.
                    oSheet.Cells(1, 1).Select()
                    ' Reached only when every row was written without an exception.
                    bSavedBook = True
                Catch ex As Exception
                    WaitThermo.UpdateMessage = ex.Message
                Finally

                    .ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
                    ' The save runs even after an exception. saveAndClose receives exportTyp to
                    ' choose the output format.
                    saveAndClose(exclFileSaveNm, exportTyp, oExcel)
                    oExcel.Quit()

                    .ScreenUpdating = True
                    .DisplayAlerts = True
                    releaseObject(oExcel)
                    releaseObject(oBook)
                    releaseObject(oSheet)
                    ' A PDF export also ends with closeExcelForced after the release calls.
                    If exportTyp = eExport.PDF Then
                        ' This is the main code of this step
                        closeExcelForced()
                    End If

                End Try
            End With

            WaitThermo.Stop(Nothing)

            oExcel = Nothing

            ' An exception in the Try block leaves bSavedBook False, so no follow-up action runs.
            ' Nor does one run when the save in Finally made no file.
            If bSavedBook AndAlso File.Exists(exclFileSaveNm) Then
                ' Uses the AfterExportJob parameter, not the shared property. None does nothing,
                ' OpenLocation opens the file's folder, ShowMessage reports the path and
                ' ShowCreatedFile goes through showFile. Any other value opens the file with its
                ' associated program.
                If AfterExportJob = eFinishedJob.None Then

                ElseIf AfterExportJob = eFinishedJob.OpenLocation Then
                    Process.Start(JustPath(exclFileSaveNm))
                ElseIf AfterExportJob = eFinishedJob.ShowMessage Then
                    MessageBox.Show("Successfully exported to the file" & vbCrLf & exclFileSaveNm, "MY EXPORT")
                ElseIf AfterExportJob = eFinishedJob.ShowCreatedFile Then
                    showFile(exclFileSaveNm, exportTyp)
                Else

                    Process.Start(exclFileSaveNm)
                End If
            End If
        End With
    End Sub



#End Region

#Region "Class : Making"


#End Region

End Class
End Namespace
