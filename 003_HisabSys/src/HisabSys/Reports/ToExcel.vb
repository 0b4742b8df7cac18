' Exports tabular data into a new Excel workbook through COM interop, from a BindingSource over a
' DataTable, from a list of pre-split text lines, or from a grid. Each export method follows the
' same sequence: clean up the sheet and file names, optionally ask for a path, create a workbook
' reduced to one named sheet, write cells with screen updating off, autofit, save, close the
' window, report the result and open the file on success. The public properties are read at export
' time to set titles, row highlighting and header styling. cLastTransitVal carries the previous
' row's value from one row to the next during a grid export.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports HisabSys.Controls

Namespace HisabSys.Reports
''' <summary>
''' Each export method starts its own Excel.Application, so the properties below and cLastTransitVal
''' are the only state kept from one call to the next.
''' </summary>
Public Class ToExcel

#Region "Properties"
    ''' <summary>
    ''' Written bold in column A on the row after Title, or on row 1 when Title is empty; only
    ''' BsToExcel and DgvToExcel print it.
    ''' </summary>
    Private SubTitle_v As String = ""
        Public Property SubTitle As String
            Get
                Return SubTitle_v
            End Get
            Set(value As String)
                SubTitle_v = value
            End Set
    End Property

    ''' <summary>
    ''' BsToExcel and DgvToExcel write this bold in cell A1 when it is non-empty, which pushes the
    ''' column header row down by one.
    ''' </summary>
    Private m_title As String = ""
        Public Property Title() As String
            Get
                Return m_title
            End Get
            Set(value As String)
                m_title = value
            End Set
        End Property

    Public ReadOnly Property RsSymbol() As String
        Get
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Get
    End Property

    ''' <summary>
    ''' When True, each export shows a save dialog seeded with the cleaned name; when False,
    ''' DgvToExcel and DosTableToExcel put the file in Excel's DefaultFilePath, while BsToExcel
    ''' passes the bare name to SaveAs.
    ''' </summary>
    Private PromptForSaveFile_v As Boolean = False
        Public Property PromptForSaveFile() As Boolean
            Get
                Return PromptForSaveFile_v
            End Get
            Set(value As Boolean)
                PromptForSaveFile_v = value
            End Set
    End Property

    ''' <summary>
    ''' When True, each export ends with a message box that gives the target path and says whether
    ''' the cell writing finished.
    ''' </summary>
    Private PromptForCompletion_v As Boolean = True
        Public Property PromptForCompletion() As Boolean
            Get
                Return PromptForCompletion_v
            End Get
            Set(ByVal Value As Boolean)
                Me.PromptForCompletion_v = Value
            End Set
    End Property

    ''' <summary>
    ''' DgvToExcel compares this case-insensitively with each grid column's Name, and an empty value
    ''' turns change highlighting off. The DefaultValue attribute is designer metadata only; the
    ''' field initializer supplies the actual default.
    ''' </summary>
    Private TransitFieldName_v As String = ""
        <DefaultValue("")>
        Public Property TransitFieldName() As String
            Get
                Return TransitFieldName_v
            End Get
            Set(value As String)
                TransitFieldName_v = value
            End Set
        End Property

    ''' <summary>
    ''' When the transit column's value changes, True highlights the whole exported row and False
    ''' highlights only the changed cell.
    ''' </summary>
    Private TransitToFullRow_v As Boolean = False
        Public Property TransitToFullRow() As Boolean
            Get
                Return TransitToFullRow_v
            End Get
            Set(value As Boolean)
                TransitToFullRow_v = value
            End Set
        End Property


    ''' <summary>
    ''' Passed through GetColor before use, so the alpha channel is dropped.
    ''' </summary>
    Private TransitFieldBColor_v As Color = Color.LightGray
        <DefaultValue(GetType([Color]), "LightGray")>
        Public Property TransitFieldBColor() As Color
            Get
                Return TransitFieldBColor_v
            End Get
            Set(value As Color)
                TransitFieldBColor_v = value
            End Set
        End Property

    ''' <summary>
    ''' Names a grid column whose True cells mark a row for highlighting in DgvToExcel; matching
    ''' ignores case and an empty name skips the check.
    ''' </summary>
    Private BooleanFieldName_v As String = ""
        <DefaultValue("")>
        Public Property BooleanFieldName() As String
            Get
                Return BooleanFieldName_v
            End Get
            Set(value As String)
                BooleanFieldName_v = value
            End Set
        End Property

    ''' <summary>
    ''' When True, a flagged row is bolded across the whole sheet row and filled across the exported
    ''' columns; when False, only the flag cell is bolded and filled.
    ''' </summary>
    Private BooleanFieldToFullRow_v As Boolean = False
        Public Property BooleanFieldToFullRow() As Boolean
            Get
                Return BooleanFieldToFullRow_v
            End Get
            Set(value As Boolean)
                BooleanFieldToFullRow_v = value
            End Set
        End Property


    Private BooleanFieldBColor_v As Color = Color.LightGray
        <DefaultValue(GetType([Color]), "LightGray")>
        Public Property BooleanFieldBColor() As Color
            Get
                Return BooleanFieldBColor_v
            End Get
            Set(value As Color)
                BooleanFieldBColor_v = value
            End Set
        End Property

#End Region

    ''' <summary>
    ''' Replaces the part after the last dot with the given extension, or appends one when no dot
    ''' belongs to the file name itself.
    ''' </summary>
    Private Function ForceExt(ByVal cFileName As String, ByVal cExtension As String) As String
        Dim nExtPos As Integer
        Dim nSlashPos As Integer
        Dim nLen As Integer

        cFileName = cFileName.Trim()
        nLen = cFileName.Length()
        ' LastIndexOf gives -1 when there is no dot, so after adding 1, zero means no dot and any
        ' other value is a 1-based position.
        nExtPos = cFileName.LastIndexOf("."c) + 1

        If nExtPos < 1 Then
            Return cFileName & "." & cExtension
        Else
            nSlashPos = cFileName.LastIndexOf("\"c) + 1
            ' A dot before the last backslash is part of a folder name, so the extension is
            ' appended. For example, "Report.csv" has its dot at 7 and no slash (0), which gives
            ' "Report.xlsx", while "a.b\file" has dot 2 and slash 4, which gives "a.b\file.xlsx".
            ' The callers in this class strip backslashes first, so for them any dot counts as an
            ' extension.
            If nExtPos > nSlashPos Then
                Return cFileName.Substring(0, nExtPos - 1) & "." & cExtension
            Else
                Return cFileName & "." & cExtension
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the titles, then one bold row of the DataTable's column names, then one row per
    ''' BindingSource item, taken in the order the BindingSource presents them.
    ''' </summary>
    Public Sub BsToExcel(ByVal bs As BindingSource, ByVal sheetNm As String, ByVal exclFileSaveNm As String)
        If bs Is Nothing Then Throw New Exception("Null BindingSource Parameter is passed.")
        If Not (TypeOf bs Is BindingSource) Then Throw New Exception("Invalid BindingSource Parameter is passed.")

        'Validating Excel Sheet Name
        sheetNm = IIf(sheetNm.Length > 0, sheetNm, "Sheet1")
        ' Spaces are removed after the default is applied, and the result is cut to 31 characters,
        ' Excel's limit for a sheet name.
        sheetNm = sheetNm.Trim().Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)


        'Validating Excel file name
        exclFileSaveNm = IIf(exclFileSaveNm.Length > 0, exclFileSaveNm.Trim, "Excel1")
        ' Example: " My [Q1]: Report " becomes "My_Q1Report.xlsx" after trimming, dropping spaces,
        ' ']', ':' and '\', turning '[' into '_', and forcing the extension.
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = ForceExt(exclFileSaveNm, "xlsx")
        ' The 218-character cap is applied after the extension has been added.
        If exclFileSaveNm.Length > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218) 'file nmae


        Dim Xcl As New Excel.Application()

        If PromptForSaveFile Then
            Dim dlg As New SaveFileDialog()     'Intantiating the dialog class
            With dlg
                'Setting dialogboxproperties
                .DefaultExt = ".xlsx"
                .AddExtension = True
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Save as an Excel File"
                .OverwritePrompt = True
                .RestoreDirectory = True
                Dim DgResult As DialogResult = .ShowDialog()
                ' Cancel returns before any workbook is added or any file is written. A name
                ' chosen in the dialog is used as given, without the cleanup above.
                If DgResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If .FileName.Length > 0 Then exclFileSaveNm = .FileName
            End With
        End If

        Dim oEXCEL_OK As Boolean = False
        '-----------------Actual Logic Start-----------------
        With Xcl
            ' Sheets.Count is read once when the loop starts, and each pass deletes sheet 1. A new
            ' workbook with three sheets therefore loses two and keeps exactly one, which is then
            ' renamed.
            .Workbooks.Add()
            Dim i As Integer

            'Remove extra sheet
            For i = 1 To .Sheets.Count - 1
                .Sheets(1).Delete()
            Next
            .Sheets(1).Select()
            .Sheets(1).Name = sheetNm

            ' Screen updating stays off while cells are written one at a time, and is turned back
            ' on just before the window closes.
            .ScreenUpdating = False


            'Turn error checking (the little green check marks) off (speeds up loading)
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With


            ' Select first sheet
            .Sheets(1).Select()

            ' The cast sits outside the Try, so a DataSource that is not a DataTable raises an
            ' exception to the caller before any cell is written.
            Dim dt As DataTable = CType(bs.DataSource, DataTable)

            Dim Ncols As Integer = dt.Columns.Count
            Try

                ' Layout example: with Title and SubTitle both set, they fill rows 1 and 2, column
                ' names go on row 3 and the first data row on row 4. With neither set, the headers
                ' are on row 1.
                Dim iRowIndex As Integer = 1

                'LogoType
                If Title.Length > 0 Then
                    .Cells(iRowIndex, 1).Value = Title.ToString()
                    .Cells(iRowIndex, 1).Font.Bold = True
                    iRowIndex += 1
                End If

                If SubTitle.Length > 0 Then
                    .Cells(iRowIndex, 1).Value = SubTitle.ToString()
                    .Cells(iRowIndex, 1).Font.Bold = True
                    iRowIndex += 1
                End If

                Dim iColIndex As Integer
                For iColIndex = 0 To dt.Columns.Count - 1
                    Dim cFieldName As String = dt.Columns.Item(iColIndex).ColumnName
                    .Cells(iRowIndex, iColIndex + 1).Value = cFieldName
                    .Cells(iRowIndex, iColIndex + 1).Font.Bold = True
                Next
                iRowIndex += 1

                ' j counts from zero, so data row j lands on sheet row j + iRowIndex. Each cell's
                ' value is looked up by column name on the BindingSource item, while column order
                ' comes from the DataTable.
                For j = 0 To bs.Count - 1
                    For icol As Integer = 0 To dt.Columns.Count - 1
                        Dim colName_v As String = dt.Columns.Item(icol).ColumnName
                        .Cells(j + iRowIndex, icol + 1).Value() = bs.Item(j).Item(colName_v)
                        .Cells(j + iRowIndex, icol + 1).Font.Bold = False
                    Next
                Next

                ' Autofit runs after every cell is filled, so the widths fit the longest value in
                ' each column.
                .Columns.EntireColumn.AutoFit()
                .Rows.AutoFit()
                ' The flag is set only when every write above completed. An exception is caught
                ' silently and leaves it False, and the workbook is still saved afterwards with
                ' whatever had been written.
                oEXCEL_OK = True
            Catch ex As Exception

            Finally
            End Try
            '--  END of For
            .ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

            '--  Close File

            CType(.ActiveWorkbook, Excel._Workbook).SaveAs(exclFileSaveNm, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, Excel.XlSaveAsAccessMode.xlNoChange, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
            ' SaveAs above runs whether or not writing succeeded. Every argument except the access
            ' mode is Missing, so Excel's own defaults apply.
            .ScreenUpdating = True
            .ActiveWindow.Close()
        End With
        '--  end-of:  With Xcl

        Xcl = Nothing

        If PromptForCompletion Then
            Dim S As String = ""
            ' The text reads "Completed to export data in excel." or "Fail to export data in
            ' excel.", followed by a blank line and the target path.
            S = IIf(oEXCEL_OK, "Completed", "Fail") + " to export data in excel."
            S += vbNewLine + vbNewLine + exclFileSaveNm
            oLIB.Msg.Show(S, "Export to Excel", oLIB.Msg.eMsgBtns.OK, IIf(oEXCEL_OK, oLIB.Msg.eMsgIcon.Information, oLIB.Msg.eMsgIcon.Exclamation))
        End If

        '--- Open File
        If oEXCEL_OK Then
            ' Only a run whose writing finished without an exception is handed on to be opened; a
            ' failed run is saved but not opened.
            ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
        End If
    End Sub


#Region " Column Header Settings "

    ''' <summary>
    ''' The header styling in this region is used only by DgvToExcel, which applies this colour to
    ''' the top and bottom border of each exported header cell; BsToExcel only bolds its headers.
    ''' </summary>
    Private ColumnHeaderLineColor_v As Color = Color.Gray
        <DefaultValue(GetType([Color]), "Gray")>
        Public Property ColumnHeaderLineColor() As Color
            Get
                Return ColumnHeaderLineColor_v
            End Get
            Set(value As Color)
                ColumnHeaderLineColor_v = value
            End Set
        End Property

    Private ColumnHeaderLineStyle_v As Excel.XlLineStyle = Excel.XlLineStyle.xlContinuous
        <DefaultValue(GetType(Excel.XlLineStyle), "xlContinuous")> _
        Public Property ColumnHeaderLineStyle() As Excel.XlLineStyle
            Get
                Return ColumnHeaderLineStyle_v
            End Get
            Set(value As Excel.XlLineStyle)
                ColumnHeaderLineStyle_v = value
            End Set
        End Property

    Private ColumnHeaderLineWeight_v As Excel.XlBorderWeight = Excel.XlBorderWeight.xlMedium
        <DefaultValue(GetType(Excel.XlBorderWeight), "xlMedium")> _
        Public Property ColumnHeaderLineWeight() As Excel.XlBorderWeight
            Get
                Return ColumnHeaderLineWeight_v
            End Get
            Set(value As Excel.XlBorderWeight)
                ColumnHeaderLineWeight_v = value
            End Set
        End Property

    ''' <summary>
    ''' Converted with GetColor; the default Yellow (255, 255, 0) gives 255 + 255 × 256 = 65535.
    ''' </summary>
    Private ColumnHeaderBackColor_v As Color = Color.Yellow
        <DefaultValue(GetType([Color]), "Yellow")> _
        Public Property ColumnHeaderBackColor() As Color
            Get
                Return ColumnHeaderBackColor_v
            End Get
            Set(value As Color)
                ColumnHeaderBackColor_v = value
            End Set
        End Property

    ''' <summary>
    ''' Passed to Excel's TintAndShade, which takes -1 to 1. An out-of-range value is replaced by 0
    ''' rather than clamped, so 1.5 becomes 0 while -0.4 is kept.
    ''' </summary>
    Private ColumnHeaderColorDimmer_v As Single = 0
        <DefaultValue(GetType(Single), "0")> _
        Public Property ColumnHeaderColorDimmer() As Single
            Get
                Return ColumnHeaderColorDimmer_v
            End Get
            Set(value As Single)
                If value > 1 OrElse value < -1 Then value = 0
                ColumnHeaderColorDimmer_v = value
            End Set
        End Property


    ''' <summary>
    ''' DgvToExcel matches this against single styles only, so a combined value such as Bold Or
    ''' Italic meets no Case and leaves the header font as it is; Regular also applies nothing.
    ''' </summary>
    Private ColumnHeaderFontStyle_v As FontStyle = FontStyle.Bold
        <DefaultValue(GetType(FontStyle), "Bold")> _
        Public Property ColumnHeaderFontStyle() As FontStyle
            Get
                Return ColumnHeaderFontStyle_v
            End Get
            Set(value As FontStyle)
                ColumnHeaderFontStyle_v = value
            End Set
        End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Writes one sheet row per tDosTbl entry, with no titles or header row, using the same naming,
    ''' dialog, save and report steps as the other exports.
    ''' </summary>
    Friend Sub DosTableToExcel(ByVal txtFile As String, ByVal pdList As List(Of tDosTbl), ByVal sheetNm As String, ByVal exclFileSaveNm As String, ByVal PgSettings As tPgSettings)
        If pdList Is Nothing Then Throw New Exception("Null DosTable Parameter is passed.")

        'Validating Excel Sheet Name
        sheetNm = IIf(sheetNm.Length > 0, sheetNm, "Sheet1")
        sheetNm = sheetNm.Trim().Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)


        'Validating Excel file name
        exclFileSaveNm = IIf(exclFileSaveNm.Length > 0, exclFileSaveNm.Trim, "Excel1")
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = ForceExt(exclFileSaveNm, "xlsx")
        If exclFileSaveNm.Length > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218) 'file nmae


        Dim Xcl As New Excel.Application()

        If PromptForSaveFile Then
            Dim DLG As New SaveFileDialog()     'Intantiating the dialog class
            With DLG
                'Setting dialogboxproperties
                .DefaultExt = ".xlsx"
                .AddExtension = True
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Save as an Excel File"
                .OverwritePrompt = True
                .RestoreDirectory = True
                Dim DgResult As DialogResult = .ShowDialog()
                If DgResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If .FileName.Length > 0 Then exclFileSaveNm = .FileName
            End With
        Else
            ' Without a dialog, the cleaned name is joined to Excel's DefaultFilePath when that
            ' path is set; otherwise the bare name is kept.
            If Xcl.DefaultFilePath.Length > 0 AndAlso exclFileSaveNm.Length > 0 Then exclFileSaveNm = Xcl.DefaultFilePath + "\" & exclFileSaveNm
        End If

        Dim oEXCEL_OK As Boolean = False
        '-----------------Actual Logic Start-----------------
        With Xcl
            .Workbooks.Add()
            Dim i As Integer

            'Remove extra sheet
            For i = 1 To .Sheets.Count - 1
                .Sheets(1).Delete()
            Next
            .Sheets(1).Select()
            .Sheets(1).Name = sheetNm

            .ScreenUpdating = False


            'Turn error checking (the little green check marks) off (speeds up loading)
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With


            ' Select first sheet
            .Sheets(1).Select()

            Try
                Dim iRow As Integer = 1
                ' An entry with no columns becomes a single bold line in column A. Otherwise each
                ' column's Text goes to sheet column Index + 1, so columns with Index 0 and 3 fill
                ' A and D. Every entry moves down one row, even when it writes nothing.
                For i = 0 To pdList.Count - 1
                    If pdList(i).Cols.Count = 0 Then
                        .Cells(iRow, 1).Value = pdList(i).Text
                        .Cells(iRow, 1).Font.Bold = True
                    Else
                        For Each c In pdList(i).Cols
                            .Cells(iRow, c.Index + 1).Value = c.Text
                        Next
                    End If

                    iRow += 1
                Next

                .Columns.AutoFit()
                .Rows.AutoFit()

                ' A1 is selected last so it is the active cell when the workbook is saved.
                .Cells(1, 1).Select()

                oEXCEL_OK = True
            Catch ex As Exception

            Finally
            End Try
        End With
        '--  end-of:  With Xcl


        '--  ActWind.State = Maximized

        '--  Close File

        Xcl.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

        ' Any existing file at the target path is removed before SaveAs, even when writing failed.
        ' When the dialog was used, its OverwritePrompt has already asked the user about replacing
        ' it.
        If IO.File.Exists(exclFileSaveNm) = True Then IO.File.Delete(exclFileSaveNm)
        CType(Xcl.ActiveWorkbook, Excel._Workbook).SaveAs(exclFileSaveNm, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Excel.XlSaveAsAccessMode.xlNoChange, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)

        Xcl.ScreenUpdating = True
        Xcl.ActiveWindow.Close()

        Xcl = Nothing


        If PromptForCompletion Then
            Dim S As String = ""
            S = IIf(oEXCEL_OK, "Completed", "Fail") + " to export data in excel."
            S += vbNewLine + vbNewLine + exclFileSaveNm
            oLIB.Msg.Show(S, "Export to Excel", oLIB.Msg.eMsgBtns.OK, IIf(oEXCEL_OK, oLIB.Msg.eMsgIcon.Information, oLIB.Msg.eMsgIcon.Exclamation))
        End If

        '--- Open File
        If oEXCEL_OK Then
            ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
        End If
    End Sub


    ''' <summary>
    ''' Exports the grid's visible columns in on-screen order, using column Name when bFieldNm is
    ''' True and HeaderText otherwise, with styled headers and optional flag and change highlighting
    ''' on the data rows.
    ''' </summary>
    Public Sub DgvToExcel(ByVal dgv As Controls.DataGridView, ByVal sheetNm As String, ByVal exclFileSaveNm As String, Optional ByVal bFieldNm As Boolean = False)
        If dgv Is Nothing Then Throw New Exception("Null DataGridViewAdv Parameter is passed.")
        If Not (TypeOf dgv Is Controls.DataGridView) Then Throw New Exception("Invalid DataGridViewAdv Parameter is passed.")

        'Validating Excel Sheet Name
        sheetNm = IIf(sheetNm.Length > 0, sheetNm, "Sheet1")
        sheetNm = sheetNm.Trim().Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)


        'Validating Excel file name
        exclFileSaveNm = IIf(exclFileSaveNm.Length > 0, exclFileSaveNm.Trim, "Excel1")
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = ForceExt(exclFileSaveNm, "xlsx")
        If exclFileSaveNm.Length > 218 Then exclFileSaveNm = exclFileSaveNm.Substring(0, 218) 'file nmae


        Dim Xcl As New Excel.Application()

        If PromptForSaveFile Then
            Dim DLG As New SaveFileDialog()     'Intantiating the dialog class
            With DLG
                'Setting dialogboxproperties
                .DefaultExt = ".xlsx"
                .AddExtension = True
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Save as an Excel File"
                .OverwritePrompt = True
                .RestoreDirectory = True
                Dim DgResult As DialogResult = .ShowDialog()
                If DgResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If .FileName.Length > 0 Then exclFileSaveNm = .FileName
            End With
        Else
            If Xcl.DefaultFilePath.Length > 0 AndAlso exclFileSaveNm.Length > 0 Then exclFileSaveNm = Xcl.DefaultFilePath + "\" & exclFileSaveNm
        End If

        Dim oEXCEL_OK As Boolean = False
        '-----------------Actual Logic Start-----------------
        With Xcl
            .Workbooks.Add()
            Dim i As Integer


            'Remove extra sheet
            For i = 1 To .Sheets.Count - 1
                .Sheets(1).Delete()
            Next
            .Sheets(1).Select()
            .Sheets(1).Name = sheetNm

            .ScreenUpdating = False


            'Turn error checking (the little green check marks) off (speeds up loading)
            With .ErrorCheckingOptions
                .BackgroundChecking = False
                .NumberAsText = False
            End With


            ' Select first sheet
            .Sheets(1).Select()

            Try
                Dim iRow As Integer = 1

                'LogoType
                If Title.Length > 0 Then
                    .Cells(iRow, 1).Value = Title.ToString()
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If

                If SubTitle.Length > 0 Then
                    .Cells(iRow, 1).Value = SubTitle.ToString()
                    .Cells(iRow, 1).Font.Bold = True
                    iRow += 1
                End If
                Dim iColIndex As Integer = 1

                ' Columns come back in display order, reversed for right-to-left grids, with
                ' hidden columns left out.
                Dim listDisplayingCols As DataGridViewColumnCollection = GetColumnByDisplayOrder(dgv)

                cLastTransitVal = Nothing
                Dim iarr As Integer = 0
                For Each c As DataGridViewColumn In listDisplayingCols
                    ' Columns 5 pixels wide or narrower are not written, but iarr still advances,
                    ' so each one leaves an empty sheet column. For example, widths 100, 3 and 80
                    ' put headers in A and C and leave B blank. The data loop keeps the same
                    ' positions through icol.
                    If c.Width > 5 Then
                        If bFieldNm Then
                            .Cells(iRow, iarr + iColIndex).Value = c.Name.ToString()
                        Else
                            .Cells(iRow, iarr + iColIndex).Value = c.HeaderText
                        End If

                        .Cells(iRow, iarr + iColIndex).Select()
                        'Adding colours to line
                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeTop).Color = GetColor(ColumnHeaderLineColor)
                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = ColumnHeaderLineStyle
                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = ColumnHeaderLineWeight

                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = GetColor(ColumnHeaderLineColor)
                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = ColumnHeaderLineStyle
                        .Cells(iRow, iarr + iColIndex).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = ColumnHeaderLineWeight

                        .Cells(iRow, iarr + iColIndex).Interior.Color = GetColor(ColumnHeaderBackColor)
                        .Cells(iRow, iarr + iColIndex).Interior.TintAndShade = ColumnHeaderColorDimmer

                        Select Case ColumnHeaderFontStyle
                            Case FontStyle.Bold
                                .Cells(iRow, iarr + iColIndex).Font.Bold = True
                            Case FontStyle.Italic
                                .Cells(iRow, iarr + iColIndex).Font.Italic = True
                            Case FontStyle.Strikeout
                                .Cells(iRow, iarr + iColIndex).Font.Strikethrough = True
                            Case FontStyle.Underline
                                .Cells(iRow, iarr + iColIndex).Font.Underline = True
                        End Select


                    End If
                    iarr += 1
                Next
                ' Data starts on the row after the headers; with both titles set, that is row 4.
                iRow += 1

                For j = 0 To dgv.RowCount - 1
                    'with my modiffulations
                    For icol As Integer = 0 To listDisplayingCols.Count - 1
                        Dim c As DataGridViewColumn = listDisplayingCols(icol)
                        ' The cell is looked up by name on the source grid, because
                        ' listDisplayingCols holds clones that belong to a different grid.
                        Dim d As DataGridViewCell = dgv.Rows(j).Cells(c.Name.ToString())
                        ' The flag test runs before the width test, so a column too narrow to
                        ' export can still mark its row. A DBNull value never flags.
                        If BooleanFieldName.Length > 0 Then
                            If BooleanFieldName.ToLower = c.Name.ToLower Then
                                If Not IsDBNull(d.Value) AndAlso d.Value = True Then
                                    If BooleanFieldToFullRow Then
                                        .Rows(j + iRow).Font.Bold = True
                                        ' Full-row fill covers every exported column, matching
                                        ' the Bold above, which applies to the entire sheet row.
                                        For k As Integer = 1 To listDisplayingCols.Count - 1 + iColIndex
                                            .Cells(j + iRow, k).Interior.Color = GetColor(BooleanFieldBColor)
                                        Next
                                    Else
                                        .Cells(j + iRow, icol + iColIndex).Font.Bold = True
                                        .Cells(j + iRow, icol + iColIndex).Interior.Color = GetColor(BooleanFieldBColor)
                                    End If
                                End If
                            End If
                        End If

                        If c.Width > 5 Then
                            .Cells(j + iRow, icol + iColIndex).Value = d.Value

                            If TransitFieldName.Length > 0 Then
                                If TransitFieldName.ToLower = c.Name.ToLower Then
                                    ' When either value is DBNull, Object.Equals decides, so two
                                    ' DBNulls count as equal and DBNull against a value counts as
                                    ' a change; otherwise the late-bound <> compares them. For a
                                    ' column reading A, A, B, C, C, the rows where B and the first
                                    ' C appear are flagged.
                                    If CBool(If(IsDBNull(d.Value) OrElse IsDBNull(cLastTransitVal), Not Object.Equals(cLastTransitVal, d.Value), cLastTransitVal <> d.Value)) Then
                                        If TransitToFullRow Then
                                            .Rows(j + iRow).Font.Bold = True
                                            For k As Integer = 1 To listDisplayingCols.Count - 1 + iColIndex
                                                .Cells(j + iRow, k).Interior.Color = GetColor(TransitFieldBColor)
                                            Next
                                        Else
                                            .Cells(j + iRow, icol + iColIndex).Font.Bold = True
                                            .Cells(j + iRow, icol + iColIndex).Interior.Color = GetColor(TransitFieldBColor)
                                        End If
                                    End If
                                    ' The value is stored after every transit cell, flagged or
                                    ' not, so each row is compared with the row directly above it.
                                    ' Because this sits inside the width test, a transit column 5
                                    ' pixels wide or narrower is never compared.
                                    cLastTransitVal = d.Value
                                End If
                            End If

                        End If
                    Next
                Next

                .Columns.AutoFit()
                .Rows.AutoFit()

                .Cells(1, 1).Select()
                oEXCEL_OK = True
            Catch ex As Exception

            Finally
            End Try

        End With
        '--  end-of:  With Xcl


        '--  ActWind.State = Maximized

        '--  Close File
        Xcl.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

        ' This runs whether or not writing succeeded, so any existing file at the path is replaced
        ' by whatever was written.
        If IO.File.Exists(exclFileSaveNm) = True Then IO.File.Delete(exclFileSaveNm)
            CType(Xcl.ActiveWorkbook, Excel._Workbook).SaveAs(exclFileSaveNm, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Excel.XlSaveAsAccessMode.xlNoChange, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)

        Xcl.ScreenUpdating = True
        Xcl.ActiveWindow.Close()

        Xcl = Nothing


        If PromptForCompletion Then
            Dim S As String = ""
            S = IIf(oEXCEL_OK, "Completed", "Fail") + " to export data in excel."
            S += vbNewLine + vbNewLine + exclFileSaveNm
            oLIB.Msg.Show(S, "Export to Excel", oLIB.Msg.eMsgBtns.OK, IIf(oEXCEL_OK, oLIB.Msg.eMsgIcon.Information, oLIB.Msg.eMsgIcon.Exclamation))
        End If

        '--- Open File
        If oEXCEL_OK Then
            ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
        End If
    End Sub

    ''' <summary>
    ''' This field is shared across calls and is reset at the start of each grid export, so each
    ''' export compares its first row against the starting value.
    ''' </summary>
    Dim cLastTransitVal As Object = Nothing
    ''' <summary>
    ''' VB's RGB puts red in the low byte, then green, then blue, which is the order Excel's Color
    ''' properties take; alpha is dropped. For example, LightGray (211, 211, 211) gives 211 + 211 ×
    ''' 256 + 211 × 65536 = 13882323.
    ''' </summary>
    Private Function GetColor(ByVal colo As System.Drawing.Color) As Integer
        Return RGB(CInt(colo.R), CInt(colo.G), CInt(colo.B))
    End Function

    Private Function GetColumnByDisplayOrder(ByVal dgv As Controls.DataGridView) As DataGridViewColumnCollection
        Dim rightToLeftDisplay As Integer = 1
        ' Negating the display indexes for right-to-left grids makes the ascending SortedList
        ' return the columns in reverse: indexes 0, 1, 2 become keys 0, -1, -2 and come out as the
        ' columns at 2, 1, 0.
        If RightToLeft.Yes = dgv.RightToLeft Then rightToLeftDisplay = -1

        ' A separate grid holds the clones, because a column can belong to only one grid at a
        ' time; the source grid's columns are left untouched.
        Dim listDisplayingCols As New Controls.DataGridView
        ' SortedList.Add throws on a repeated key, so this relies on every column having a
        ' distinct DisplayIndex.
        Dim primaryListForOrderBy As SortedList = New SortedList(dgv.Columns.Count)

        For Each col As DataGridViewColumn In dgv.Columns
            primaryListForOrderBy.Add(rightToLeftDisplay * col.DisplayIndex, col)
        Next

        For Each DgvCo As DataGridViewColumn In primaryListForOrderBy.Values
            If DgvCo.Visible Then
                ' The clones keep Name and Width, which DgvToExcel uses to find source cells and
                ' to skip narrow columns.
                listDisplayingCols.Columns.Add(DgvCo.Clone())
            End If
        Next
        Return listDisplayingCols.Columns
    End Function

#End Region


End Class
End Namespace
