' Exports tabular data to a new Excel workbook through Office interop. BsToExcel writes the rows
' of a BindingSource whose DataSource is a DataTable, while DgvToExcel writes a DataGridView's
' visible columns in screen order, with styled headers and highlighted rows. Both follow the same
' sequence: clean the sheet and file names (ForceExt adds .xlsx), optionally ask for a path, start
' Excel, reduce the workbook to one sheet, write title, subtitle, header and data, autofit, save,
' close the window, then report and open the file. The public properties are read during the
' export, so they must be set before calling either method. An error while writing cells is
' caught, the workbook is still saved, and the error is rethrown only when no completion message
' is shown.
Option Explicit On

Imports System.Data.SqlClient
Imports System.ComponentModel.Design
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports HisabSys.oLIB.Msg

Namespace HisabSys.ZENVAREX
Public Class ToExcel
    Private SubTitle_v As String = ""
    Private m_title As String = ""
    Private PromptForSaveFile_v As Boolean = False
    Private PromptForCompletion_v As Boolean = True
    ''' <summary>
    ''' Only DgvToExcel reads the transit settings: the named column is compared row to row, and a
    ''' row whose value differs from the previous row's is bolded and shaded; an empty name turns
    ''' this off.
    ''' </summary>
    Private TransitFieldName_v As String = ""
    Private TransitToFullRow_v As Boolean = False
    Private TransitFieldBColor_v As Color = Color.LightGray
    ''' <summary>
    ''' Only DgvToExcel reads the boolean settings: a row whose named column holds True is bolded
    ''' and shaded; an empty name turns this off.
    ''' </summary>
    Private BooleanFieldName_v As String = ""
    Private BooleanFieldToFullRow_v As Boolean = False
    Private BooleanFieldBColor_v As Color = Color.LightGray

    ''' <summary>
    ''' The header styling fields below apply only to DgvToExcel's header cells; BsToExcel only
    ''' bolds its header row.
    ''' </summary>
    Private ColumnHeaderLineColor_v As Color = Color.Gray
    Private ColumnHeaderLineStyle_v As Excel.XlLineStyle = Excel.XlLineStyle.xlContinuous
    Private ColumnHeaderLineWeight_v As Excel.XlBorderWeight = Excel.XlBorderWeight.xlMedium
    Private ColumnHeaderBackColor_v As Color = Color.Yellow
    Private ColumnHeaderColorDimmer_v As Single = 0.0F
    Private ColumnHeaderFontStyle_v As Drawing.FontStyle = FontStyle.Bold

    ''' <summary>
    ''' Written in bold into column A on the row after the title, or into A1 when there is no title;
    ''' an empty value writes no row.
    ''' </summary>
    Public Property SubTitle() As String
        Get
            Return SubTitle_v
        End Get
        Set(ByVal value As String)
            SubTitle_v = value
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, written in bold into A1, which pushes the subtitle and the column headers
    ''' down one row.
    ''' </summary>
    Public Property Title() As String
        Get
            Return m_title
        End Get
        Set(ByVal value As String)
            m_title = value
        End Set
    End Property
    ''' <summary>
    ''' When True, a save dialog picks the full path, and Cancel returns from the export without
    ''' saving a file; when False, the cleaned name passed in is used.
    ''' </summary>
    Public Property PromptForSaveFile() As Boolean
        Get
            Return PromptForSaveFile_v
        End Get
        Set(ByVal value As Boolean)
            PromptForSaveFile_v = value
        End Set
    End Property

    ''' <summary>
    ''' When True, a message reports success or failure with the path. This also decides whether a
    ''' caught export error reaches the caller, because the exception is rethrown only when this is
    ''' False.
    ''' </summary>
    Public Property PromptForCompletion() As Boolean
        Get
            Return PromptForCompletion_v
        End Get
        Set(ByVal value As Boolean)
            PromptForCompletion_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute("")> _
    Public Property TransitFieldName() As String
        Get
            Return TransitFieldName_v
        End Get
        Set(ByVal value As String)
            TransitFieldName_v = value
        End Set
    End Property

    ''' <summary>
    ''' True shades columns 1 through the last exported column and bolds the whole sheet row; False
    ''' styles only the transit column's own cell.
    ''' </summary>
    Public Property TransitToFullRow() As Boolean
        Get
            Return TransitToFullRow_v
        End Get
        Set(ByVal value As Boolean)
            TransitToFullRow_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(Color), "LightGray")> _
    Public Property TransitFieldBColor() As Color
        Get
            Return TransitFieldBColor_v
        End Get
        Set(ByVal value As Color)
            TransitFieldBColor_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute("")> _
    Public Property BooleanFieldName() As String
        Get
            Return BooleanFieldName_v
        End Get
        Set(ByVal value As String)
            BooleanFieldName_v = value
        End Set
    End Property

    ''' <summary>
    ''' True shades columns 1 through the last exported column and bolds the whole row; False styles
    ''' only the boolean column's own cell.
    ''' </summary>
    Public Property BooleanFieldToFullRow() As Boolean
        Get
            Return BooleanFieldToFullRow_v
        End Get
        Set(ByVal value As Boolean)
            BooleanFieldToFullRow_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(Color), "LightGray")> _
    Public Property BooleanFieldBColor() As Color
        Get
            Return BooleanFieldBColor_v
        End Get
        Set(ByVal value As Color)
            BooleanFieldBColor_v = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the extension after the last dot, or appends one when there is none. Positions are
    ''' made 1-based by the +1, so 0 means not found. For "report.txt", nDotAt is 7 and nSepAt is 0,
    ''' giving "report.xlsx". For "C:\a.b\file", nDotAt is 4 and nSepAt is 7, so the dot belongs to
    ''' a folder and the result is "C:\a.b\file.xlsx". For "data", the result is "data.xlsx".
    ''' </summary>
    Private Function ForceExt(ByVal cFileName As String, ByVal cExtension As String) As String
        cFileName = cFileName.Trim
        Dim nDotAt, nLen, nSepAt As Integer
        nLen = cFileName.Length
        nDotAt = cFileName.LastIndexOf( _
                "."c) + 1
        If nDotAt < 1 Then
            Return cFileName & "." & cExtension
        Else
            nSepAt = cFileName.LastIndexOf( _
                    "\"c) + 1
            If nDotAt > nSepAt Then
                Return cFileName.Substring(0, nDotAt - 1) & "." & cExtension
            Else
                Return cFileName & "." & cExtension
            End If
        End If
    End Function

    ''' <summary>
    ''' Exports every row the BindingSource currently exposes, so its filter and sort decide which
    ''' rows are written and in what order. The column list comes from the underlying DataTable.
    ''' </summary>
    Public Sub BsToExcel(ByVal bs As BindingSource, ByVal sheetNm As String, ByVal exclFileSaveNm As String)
        If (bs Is Nothing) Then Throw New Exception("Null BindingSource Parameter is passed.")
        If ((TypeOf bs Is BindingSource) = False) Then Throw New Exception("Invalid BindingSource Parameter is passed.")

        ' The sheet name defaults to "Sheet1", has its spaces removed and is cut to 31 characters,
        ' which is Excel's limit for sheet names.
        sheetNm = IIf(sheetNm.Length > 0, sheetNm, "Sheet1")
        sheetNm = sheetNm.Trim.Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)
        ' The file name defaults to "Excel1" and is reduced to a bare name. For example, "My
        ' [Q1]:report" becomes "My_Q1report.xlsx": spaces are dropped, "[" becomes "_", and "]",
        ' ":" and "\" are removed.
        exclFileSaveNm = IIf(exclFileSaveNm.Length > 0, exclFileSaveNm.Trim, "Excel1")
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = ForceExt(exclFileSaveNm, "xlsx")
        If exclFileSaveNm.Length > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218)

        Dim excl As Excel.Application = New Excel.Application

        Dim iSheet As Integer = 1
        Dim sRngStart As String
        Dim aRowArr(), lablArr(), valArr(), rptDateArr() As String

        If PromptForSaveFile Then
            Dim sfd1 As SaveFileDialog = New SaveFileDialog()
            With sfd1
                .DefaultExt = ".xlsx"
                .AddExtension = True
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Save as an Excel File"
                .OverwritePrompt = True
                .RestoreDirectory = True
                Dim resl As DialogResult = sfd1.ShowDialog()
                If resl = Windows.Forms.DialogResult.Cancel Then Exit Sub
                ' The path chosen in the dialog replaces the cleaned name completely, folder
                ' included.
                If sfd1.FileName.Length > 0 Then exclFileSaveNm = sfd1.FileName
            End With
        End If

        Dim lError As Boolean = False
        Dim exErr As Exception = Nothing

        With excl
            ' A new workbook may hold several sheets. Sheet 1 is deleted Count-1 times, which
            ' leaves exactly one; for example, 3 sheets lead to 2 deletions.
            .Workbooks.Add()
            Const nSheetNeeded As Integer = 1
            For iSheet = 1 To .Sheets.Count - nSheetNeeded
                .Sheets(nSheetNeeded).Delete()
            Next

            .Sheets(1).Select()
            .Sheets(1).Name = sheetNm
            With .ActiveWindow
            End With

            ' Screen updating stays off while cells are written and is switched back on only after
            ' the save.
            .ScreenUpdating = False
            ReDim aRowArr(8)
            ' Background error checking is turned off so numbers stored as text are not flagged in
            ' the output.
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With
            .Sheets(1).Select()
            ' The cast sits before the Try, so a DataSource that is not a DataTable raises an
            ' exception straight to the caller, and no file is saved.
            Dim dtbl As DataTable = CType(bs.DataSource, DataTable)

            Dim nColLength As Integer = dtbl.Columns.Count
            Try
                ' iRow is the next free sheet row. With both a title and a subtitle, the header
                ' lands on row 3 and the data starts on row 4.
                Dim iRow As Integer = 1
                ' To put Subtitle or Plain header values
                If Title.Length > 0 Then
                    .Cells(iRow, 1).Value = Title.ToString
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If
                If SubTitle.Length > 0 Then
                    .Cells(iRow, 1).Value = SubTitle.ToString
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If

                'For Column Header fields name into Excel-file
                For iCol As Integer = 0 To (dtbl.Columns.Count - 1)
                    Dim sCols As String = dtbl.Columns(iCol).ColumnName
                    .Cells(iRow, iCol + 1).Value = sCols
                    .Cells(iRow, iCol + 1).Font.Bold = True
                Next iCol
                iRow += 1
                'For Value into Excel-file
                For iRows As Integer = 0 To (bs.Count - 1)
                    For iCol As Integer = 0 To (dtbl.Columns.Count - 1)
                        Dim sCols As String = dtbl.Columns(iCol).ColumnName
                        .Cells(iRow + iRows, iCol + 1).Value = bs.Item(iRows).Item(sCols)
                        .Cells(iRow + iRows, iCol + 1).Font.Bold = False
                    Next iCol
                Next iRows

                .Columns.EntireColumn.AutoFit()
                .Rows.AutoFit()
                ' Despite its name, lError is the success flag. It becomes True only after every
                ' cell is written and autofitted.
                lError = True

            Catch ex As Exception
                exErr = ex
            Finally
            End Try
            .ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
            ' The save runs whether or not the Try completed, so a failed export still saves
            ' whatever had been written by then.
            .ActiveWorkbook.SaveAs(exclFileSaveNm)
            .ScreenUpdating = True
            .ActiveWindow.Close()

        End With
        excl = Nothing


        If PromptForCompletion Then
            Dim sMsg As String = ""
            sMsg = IIf(lError, "Completed", "Fail") + " to export data in excel."
            sMsg += vbCrLf + vbCrLf + exclFileSaveNm
            oLIB.Msg.Show(sMsg, "Export to Excel", eMsgBtns.OK, IIf(lError, eMsgIcon.Information, eMsgIcon.Exclamation))
        End If

        ' The saved file is opened only when every step succeeded.
        If lError Then
            ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
        End If
        ' When a message was already shown, the failure is reported there and not thrown.
        If (Not lError) AndAlso (Not PromptForCompletion) AndAlso exErr IsNot Nothing Then
            Throw New Exception("Fail to export data in excel.", exErr)
        End If
    End Sub

    <System.ComponentModel.DefaultValueAttribute(GetType(Color), "Gray")> _
    Public Property ColumnHeaderLineColor() As Color
        Get
            Return ColumnHeaderLineColor_v
        End Get
        Set(ByVal value As Color)
            ColumnHeaderLineColor_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(Excel.XlLineStyle), "xlContinuous")> _
    Public Property ColumnHeaderLineStyle() As Excel.XlLineStyle
        Get
            Return ColumnHeaderLineStyle_v
        End Get
        Set(ByVal value As Excel.XlLineStyle)
            ColumnHeaderLineStyle_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(Excel.XlBorderWeight), "xlMedium")> _
    Public Property ColumnHeaderLineWeight() As Excel.XlBorderWeight
        Get
            Return ColumnHeaderLineWeight_v
        End Get
        Set(ByVal value As Excel.XlBorderWeight)
            ColumnHeaderLineWeight_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(Color), "Yellow")> _
    Public Property ColumnHeaderBackColor() As Color
        Get
            Return ColumnHeaderBackColor_v
        End Get
        Set(ByVal value As Color)
            ColumnHeaderBackColor_v = value
        End Set
    End Property

    ''' <summary>
    ''' The value is passed to Interior.TintAndShade. The setter keeps it within -1 to 1 by
    ''' resetting anything outside to 0; for example, 1.5 becomes 0, while -0.3 is kept.
    ''' </summary>
    <System.ComponentModel.DefaultValueAttribute(GetType(Single), "0")> _
    Public Property ColumnHeaderColorDimmer() As Single
        Get
            Return ColumnHeaderColorDimmer_v
        End Get
        Set(ByVal value As Single)
            If (value > 1.0F OrElse value < -1.0F) Then value = 0.0F
            ColumnHeaderColorDimmer_v = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(GetType(FontStyle), "Bold")> _
    Public Property ColumnHeaderFontStyle() As FontStyle
        Get
            Return ColumnHeaderFontStyle_v
        End Get
        Set(ByVal value As FontStyle)
            ColumnHeaderFontStyle_v = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the grid's visible columns in display order. With bFieldNm the header row shows
    ''' column Names instead of HeaderText. Without the save dialog, bUseMyDocuFolder chooses
    ''' Excel's default file path instead of the exports folder.
    ''' </summary>
    Public Sub DgvToExcel(ByVal dgv As Controls.DataGridView, ByVal sheetNm As String, ByVal exclFileSaveNm As String, Optional ByVal bFieldNm As Boolean = False, Optional ByVal bUseMyDocuFolder As Boolean = False)
        If (dgv Is Nothing) Then Throw New Exception("Null DataGridViewAdv Parameter is passed.")
        If ((TypeOf dgv Is Controls.DataGridView) = False) Then Throw New Exception("Invalid DataGridViewAdv Parameter is passed.")

        sheetNm = IIf(sheetNm.Length > 0, sheetNm, "Sheet1")
        sheetNm = sheetNm.Trim.Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)
        exclFileSaveNm = IIf(exclFileSaveNm.Length > 0, exclFileSaveNm.Trim, "Excel1")
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = ForceExt(exclFileSaveNm, "xlsx")
        If exclFileSaveNm.Length > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218)
        Dim lError As Boolean = False

        Dim excl As excel.Application = New Excel.Application

        If PromptForSaveFile Then
            Dim sfd1 As SaveFileDialog = New SaveFileDialog()
            With sfd1
                .DefaultExt = ".xlsx"
                .AddExtension = True
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Save as an Excel File"
                .OverwritePrompt = True
                .RestoreDirectory = True
                Dim resl As DialogResult = sfd1.ShowDialog()
                If resl = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If sfd1.FileName.Length > 0 Then exclFileSaveNm = sfd1.FileName
            End With
        Else
            If bUseMyDocuFolder Then
                ' Excel's DefaultFilePath is joined to the name with a backslash.
                If excl.DefaultFilePath.Length > 0 AndAlso exclFileSaveNm.Length > 0 Then exclFileSaveNm = excl.DefaultFilePath & "\" & exclFileSaveNm
            Else
                ' The exports folder is created on demand, and the name is appended to its path
                ' directly with no separator added.
                If IO.Directory.Exists(SystemData.Master.ExportsPath) = False Then IO.Directory.CreateDirectory(SystemData.Master.ExportsPath)
                If exclFileSaveNm.Length > 0 Then exclFileSaveNm = SystemData.Master.ExportsPath & exclFileSaveNm
            End If
        End If

        lError = False
        Dim exErr As Exception = Nothing
        ' Resetting the transit tracker makes each export compare its first transit value with
        ' Nothing, not with the last value of an earlier export.
        cLastTransitVal = Nothing

        With excl
            .Workbooks.Add()
            Const nSheetNeeded As Integer = 1
            For iSheet As Integer = 1 To .Sheets.Count - nSheetNeeded
                .Sheets(nSheetNeeded).Delete()
            Next
            .Sheets(1).Select()
            .Sheets(1).Name = sheetNm
            With .ActiveWindow
            End With

            .ScreenUpdating = False

            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With
            .Sheets(1).Select()

            Try
                Dim iRow As Integer = 1
                If Title.Length > 0 Then
                    .Cells(iRow, 1).Value = Title.ToString
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If
                If SubTitle.Length > 0 Then
                    .Cells(iRow, 1).Value = SubTitle.ToString
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If
                Dim nColCount As Integer = 1
                ' Columns come back as clones in a separate collection, so each cell below is
                ' still looked up by name in the original grid.
                Dim dgvColCol As DataGridViewColumnCollection = GetColumnByDisplayOrder(dgv)
                Dim nCCount As Integer = 0
                ' nColCount is the 1-based column offset, and nCCount counts the headers written
                ' so far, so the n-th exported column lands in sheet column n.
                For Each dgvCol As DataGridViewColumn In dgvColCol
                    If bFieldNm Then
                        .Cells(iRow, nCCount + nColCount).Value = dgvCol.Name.ToString
                    Else
                        .Cells(iRow, nCCount + nColCount).Value = dgvCol.HeaderText
                    End If
                    .Cells(iRow, nCCount + nColCount).Select()
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeTop).Color = GetColor(ColumnHeaderLineColor)
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = ColumnHeaderLineStyle 'xlContinuous
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = ColumnHeaderLineWeight 'xlMedium
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = GetColor(ColumnHeaderLineColor)
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = ColumnHeaderLineStyle 'xlContinuous
                    .Cells(iRow, nCCount + nColCount).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = ColumnHeaderLineWeight 'xlMedium
                    .Cells(iRow, nCCount + nColCount).Interior.Color = GetColor(ColumnHeaderBackColor)
                    .Cells(iRow, nCCount + nColCount).Interior.TintAndShade = ColumnHeaderColorDimmer 'additional shedding of color
                    ' Each case matches only a single FontStyle value. A combined value such as
                    ' Bold Or Italic matches no case and leaves the header font unstyled.
                    Select Case ColumnHeaderFontStyle
                        Case FontStyle.Bold : .Cells(iRow, nCCount + nColCount).Font.Bold = True
                        Case FontStyle.Italic : .Cells(iRow, nCCount + nColCount).Font.Italic = True
                        Case FontStyle.Strikeout : .Cells(iRow, nCCount + nColCount).Font.Strikethrough = True
                        Case FontStyle.Underline : .Cells(iRow, nCCount + nColCount).Font.Underline = True
                    End Select
                    nCCount += 1
                Next
                iRow += 1
                For iRows As Integer = 0 To (dgv.RowCount - 1)
                    For iColC As Integer = 0 To (dgvColCol.Count - 1)
                        Dim dgvCol As DataGridViewColumn = dgvColCol(iColC)
                        Dim dgvCell As DataGridViewCell = dgv.Rows(iRows).Cells(dgvCol.Name.ToString)
                        ' The column match ignores case. A DBNull value is skipped; any other
                        ' value is compared with True using late binding.
                        If BooleanFieldName.Length > 0 Then
                            If BooleanFieldName.ToLower = dgvCol.Name.ToLower Then
                                If (Not IsDBNull(dgvCell.Value) AndAlso dgvCell.Value = True) Then
                                    ' The shading loop runs from 1 to dgvColCol.Count, which
                                    ' covers every exported column; with 5 exported columns it
                                    ' shades sheet columns 1 to 5.
                                    If BooleanFieldToFullRow Then
                                        .Rows(iRows + iRow).Font.Bold = True
                                        ' The full-row option bolds the whole row and shades every
                                        ' exported column.
                                        For iTColC As Integer = 1 To dgvColCol.Count - 1 + nColCount
                                            .Cells(iRows + iRow, iTColC).Interior.Color = GetColor(BooleanFieldBColor)
                                        Next
                                    Else
                                        .Cells(iRows + iRow, iColC + nColCount).Font.Bold = True
                                        .Cells(iRows + iRow, iColC + nColCount).Interior.Color = GetColor(BooleanFieldBColor)
                                    End If
                                End If
                            End If
                        End If

                        ' An image cell cannot be written as a value. When the column's Tag names
                        ' another column, that column's value in the same row is written instead;
                        ' otherwise the text "Img" is written. Image columns never take part in
                        ' the transit check.
                        If (TypeOf dgvCell Is DataGridViewImageCell) Then
                            If (dgv.Columns(dgvCol.Name.ToString).Tag IsNot Nothing) Then
                                Dim sImgRefColName As String = dgv.Columns(dgvCol.Name.ToString).Tag.ToString
                                .Cells(iRows + iRow, iColC + nColCount).Value = dgv.Rows(iRows).Cells(sImgRefColName).Value
                            Else
                                .Cells(iRows + iRow, iColC + nColCount).Value = "Img"
                            End If
                        Else
                            .Cells(iRows + iRow, iColC + nColCount).Value = dgvCell.Value
                            If Not (dgvCell.Style.Font Is Nothing) Then
                            End If

                            If TransitFieldName.Length > 0 Then
                                If TransitFieldName.ToLower = dgvCol.Name.ToLower Then
                                    ' When either value is DBNull, Object.Equals decides, so
                                    ' DBNull following DBNull counts as unchanged. Otherwise a
                                    ' late-bound <> compares the two. For the sequence A, A, B,
                                    ' the second A is not highlighted but B is.
                                    If CBool(If(IsDBNull(dgvCell.Value) OrElse IsDBNull(cLastTransitVal), Not Object.Equals(cLastTransitVal, dgvCell.Value), cLastTransitVal <> dgvCell.Value)) Then
                                        If TransitToFullRow Then
                                            .Rows(iRows + iRow).Font.Bold = True
                                            ' As with the boolean field, shading covers every
                                            ' exported column.
                                            For iTColC As Integer = 1 To dgvColCol.Count - 1 + nColCount
                                                .Cells(iRows + iRow, iTColC).Interior.Color = GetColor(TransitFieldBColor)
                                            Next
                                        Else
                                            .Cells(iRows + iRow, iColC + nColCount).Font.Bold = True
                                            .Cells(iRows + iRow, iColC + nColCount).Interior.Color = GetColor(TransitFieldBColor)
                                        End If
                                    End If
                                    ' The tracker is updated on every non-image row of the transit
                                    ' column, whether or not a change was highlighted, so each row
                                    ' is compared only with the row just above it.
                                    cLastTransitVal = dgvCell.Value
                                End If
                            End If
                        End If
                    Next iColC

                Next iRows

                .Columns.AutoFit()
                .Rows.AutoFit()
                ' Selecting A1 leaves the cursor at the top of the saved sheet.
                .Cells(1, 1).Select()
                lError = True
            Catch ex As Exception
                exErr = ex
            Finally
            End Try

            .ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

            ' Any existing file at the target path is deleted first, so SaveAs writes to a path
            ' that no longer holds a file.
            If IO.File.Exists(exclFileSaveNm) Then IO.File.Delete(exclFileSaveNm)
            .ActiveWorkbook.SaveAs(exclFileSaveNm)
            .ScreenUpdating = True
            .ActiveWindow.Close()
        End With
        excl = Nothing

        If PromptForCompletion Then
            Dim sMsg As String = ""
            sMsg = IIf(lError, "Completed", "Fail") + " to export data in excel."
            sMsg += vbCrLf + vbCrLf + exclFileSaveNm
            oLIB.Msg.Show(sMsg, "Export to Excel", eMsgBtns.OK, IIf(lError, eMsgIcon.Information, eMsgIcon.Exclamation))
        End If

        If lError Then
            ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
        End If
        If (Not lError) AndAlso (Not PromptForCompletion) AndAlso exErr IsNot Nothing Then
            Throw New Exception("Fail to export data in excel.", exErr)
        End If
    End Sub

    ''' <summary>
    ''' Holds the previous row's transit value during one DgvToExcel run. It is instance state,
    ''' reset at the start of each run.
    ''' </summary>
    Dim cLastTransitVal As Object = Nothing

    ''' <summary>
    ''' VB's RGB packs the channels as R + G*256 + B*65536, the integer layout Excel's Color
    ''' properties take. For Yellow (255,255,0) this gives 65535. The alpha channel is ignored.
    ''' </summary>
    Private Function GetColor(ByVal colo As Color) As Integer
        Return RGB(colo.R, colo.G, colo.B)
    End Function
    ''' <summary>
    ''' Keys a SortedList by DisplayIndex to put the columns in screen order. For a right-to-left
    ''' grid the keys are negated, so indices 0, 1 and 2 come out as 2, 1 and 0. The keys are unique
    ''' because a grid's display indices are distinct.
    ''' </summary>
    Private Function GetColumnByDisplayOrder(ByVal dgv As Controls.DataGridView) As DataGridViewColumnCollection
        Dim iSort As Integer = 1

        If Windows.Forms.RightToLeft.Yes = dgv.RightToLeft Then
            iSort = -1
        End If

        Dim sDGV As New Controls.DataGridView
        Dim sList As New SortedList(dgv.Columns.Count)
        For Each grCol As DataGridViewColumn In dgv.Columns
            sList.Add((iSort * grCol.DisplayIndex), grCol)
        Next

        For Each stCol As DataGridViewColumn In sList.Values
            ' Hidden columns, and visible columns 2 pixels wide or narrower, are left out of the
            ' export.
            If (stCol.Visible AndAlso stCol.Width <= 2) Then Continue For

            If (stCol.Visible) Then
                ' Clones are added to a separate, unshown grid because a column object can belong
                ' to only one grid at a time; that grid's collection is what the method returns.
                sDGV.Columns.Add(CType(stCol.Clone, DataGridViewColumn))
            End If
        Next

        Return sDGV.Columns
    End Function
End Class
End Namespace
