' Compiled only when OFFICEINTEROP is -1, this code turns a requested name into an export file
' name and drives Excel through interop to write, close and present the exported file. Four
' methods clean a name the same way: a default, stripped characters, a forced extension per
' eExport type, then a length cut by CutKeepExt. saveFile writes the active workbook or sheet in
' the chosen format and records the path. saveAndClose then closes workbooks according to
' ExcelCloseMode, and showFile acts on AfterExportJob. Both modes are reset after one use, so each
' export has to set them again.
#If OFFICEINTEROP = -1 Then

Imports System.IO
Imports System.Data.OleDb

Namespace HisabSys
Partial Public Class MyExcel


    ''' <summary>
    ''' Returns either a Valid file name for Excel (e.g. containing reserved charcaters like : etc.)
    ''' </summary>
    Public Function GetValidFileName(ByVal fileTyp As eExport, Optional ByVal exclFileSaveNm As String = "") As String
        ' An empty name becomes "Excel1". Spaces, "]", ":" and "\" are dropped and "[" becomes
        ' "_", so for example "[Q1] Sales: North" turns into "_Q1SalesNorth".
        exclFileSaveNm = IIf(IsEmpty(exclFileSaveNm), "Excel1", exclFileSaveNm.Trim)
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        ' xlsx is forced first, so Excel2007 and any type not listed below keep the .xlsx
        ' extension; the cases below only replace it.
        exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xlsx")
        Select Case fileTyp
            Case eExport.Excel2007
            Case eExport.Excel97_2003 : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xls")
            Case eExport.CSV, eExport.CsvDos : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "csv")
            Case eExport.Text : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
            Case eExport.Html : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "html")
            Case eExport.TextUnicode : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
            Case eExport.PDF : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "pdf")
            Case eExport.Word : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "docx")
        End Select
        ' The cut keeps the extension that was just forced.
        exclFileSaveNm = CutKeepExt(exclFileSaveNm, 218)
        Return exclFileSaveNm
    End Function

    Private Function GetFileName(ByRef sheetNm As String, ByVal exclFileSaveNm As String, Optional ByVal bPromptFileSave As Boolean = False _
                           , Optional ByVal fileTyp As eExport = eExport.Excel2007) As String
        ' The sheet name is passed ByRef, so the caller also gets the cleaned value: "Sheet1" when
        ' empty, spaces removed, and at most 31 characters, which is Excel's limit for sheet
        ' names.
        sheetNm = IIf(IsEmpty(sheetNm), "Sheet1", sheetNm)
        sheetNm = sheetNm.Trim.Replace(" ", "")
        If sheetNm.Length > 31 Then sheetNm = sheetNm.Substring(0, 31)
        exclFileSaveNm = IIf(IsEmpty(exclFileSaveNm), "Excel1", exclFileSaveNm.Trim)
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xlsx")
        Select Case fileTyp
            Case eExport.Excel2007
            Case eExport.Excel97_2003 : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xls")
            Case eExport.CSV, eExport.CsvDos : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "csv")
            Case eExport.Text : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
            Case eExport.Html : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "html")
            Case eExport.TextUnicode : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
            Case eExport.PDF : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "pdf")
            Case eExport.Word : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "docx")
        End Select
        ' The name goes under the exports folder, so the cut leaves room for that folder's path.
        exclFileSaveNm = CutKeepExt(exclFileSaveNm, 218 - SystemData.Master.ExportsPath.Length)
        ' Creating the exports folder here means a later save into it does not fail for a missing
        ' directory.
        If Not Directory.Exists(SystemData.Master.ExportsPath) Then Directory.CreateDirectory(SystemData.Master.ExportsPath)

        Return exclFileSaveNm
    End Function

    ''' <summary>
    ''' The name is only a suggestion. On Cancel the argument comes back unchanged, and on OK the
    ''' full path the user picked is returned.
    ''' </summary>
    Private Shared Function OpenSaveDialog(Optional ByVal exclFileSaveNm As String = "", Optional ByVal fileTyp As eExport = eExport.Excel2007) As String
        Dim OpenFile As New SaveFileDialog
        With OpenFile
            ' .xlsx is the default extension, and only the listed types change it.
            .DefaultExt = ".xlsx"
            Select Case fileTyp
                Case eExport.Excel2007
                Case eExport.Excel97_2003 : .DefaultExt = ".xls"
                Case eExport.CSV, eExport.CsvDos : .DefaultExt = ".csv"
                Case eExport.Text : .DefaultExt = ".txt"
                Case eExport.Html : .DefaultExt = ".html"
            End Select
            .AddExtension = True
            .InitialDirectory = SystemData.Master.ExportsPath
            .FileName = exclFileSaveNm
            .Filter = "Excel |*.xlsx"
            .Title = "MyExcel: Export to "
            Select Case fileTyp
                Case eExport.Excel2007
                    .Filter = "Excel |*.xlsx"
                    .Title += "Excel (xlsx) file"
                Case eExport.Excel97_2003
                    .Filter = "Excel |*.xls"
                    .Title += "Excel (xls) file"
                Case eExport.CSV, eExport.CsvDos
                    .Filter = "CommaSeparatedValue |*.csv"
                    .Title += "Comma Separated Value (CSV) file"
                Case eExport.Text
                    .Filter = "TextFile |*.txt"
                    .Title += "text file"
                Case eExport.Html
                    .Filter = "WebFile |*.html"
                    .Title += "Web html file"
                Case eExport.PDF
                    .Filter = "PortableDomument |*.pdf"
                    .Title += "pdf file"
                Case eExport.TextUnicode
                    .Filter = "TextFile |*.txt"
                    .Title += "unocode text file"
            End Select
            .OverwritePrompt = True
            .RestoreDirectory = True
            .ShowHelp = False
            ' This replaces the FileName set above with just the file-name part, so the dialog
            ' opens in InitialDirectory rather than in a folder embedded in the name.
            .FileName = oLIB.Files.JustFName(exclFileSaveNm)
            If .ShowDialog() = DialogResult.OK Then
                exclFileSaveNm = .FileName
            End If
            ' The dialog is disposed before returning, so only its chosen FileName string is kept.
            .Dispose()
        End With
        Return exclFileSaveNm
    End Function

    Private Sub startThermo(ByVal fileTyp As eExport)
        ' The progress window is started first and given a generic title, which stays in place for
        ' any type the Select does not list.
        ZENVAREX.WaitThermo.Start()
        ZENVAREX.WaitThermo.UpdateTitle = "Exporting to excel file..."
        Select Case fileTyp
            Case eExport.Excel2007 : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to excel file..."
            Case eExport.Excel97_2003 : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to excel (xls) file..."
            Case eExport.CSV : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to csv file..."
            Case eExport.CsvDos : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to csv (DOS) file..."
            Case eExport.Text : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to txt file..."
            Case eExport.Html : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to html file..."
            Case eExport.PDF : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to PDF file..."
            Case eExport.TextUnicode : ZENVAREX.WaitThermo.UpdateTitle = "Exporting to Text (Unicode) file..."
        End Select
    End Sub

    Private Sub saveFile(ByVal exclFileSaveNm As String, ByVal fileTyp As eExport, ByVal oExcel As Microsoft.Office.Interop.Excel.Application)
        ' An existing file at the target path is deleted first, so SaveAs never runs into a file
        ' with that name.
        If File.Exists(exclFileSaveNm) Then File.Delete(exclFileSaveNm)
        With oExcel
            Select Case fileTyp
                Case eExport.Excel2007
                    .ActiveWorkbook.SaveAs(exclFileSaveNm)
                Case eExport.Excel97_2003
                    .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8)
                ' DoNotPromptForConvert is set before each CSV save so that Excel does not ask
                ' about converting the workbook to that format.
                Case eExport.CSV : .ActiveWorkbook.DoNotPromptForConvert = True
                    .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlCSV)
                Case eExport.CsvDos : .ActiveWorkbook.DoNotPromptForConvert = True
                    .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlCSVMSDOS)
                Case eExport.Text : .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlTextMSDOS)
                Case eExport.Html : .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlHtml)
                Case eExport.TextUnicode : .ActiveWorkbook.SaveAs(exclFileSaveNm, FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlUnicodeText)
                Case eExport.PDF
                    ' ExportAsFixedFormat is called late-bound on the active sheet. Its arguments
                    ' ask for standard quality, include document properties, ignore print areas,
                    ' print pages 1 to 10, and do not open the PDF afterward.
                    Dim o As Object = .ActiveSheet
                    o.ExportAsFixedFormat(Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF,
                                          exclFileSaveNm,
                                          Microsoft.Office.Interop.Excel.XlFixedFormatQuality.xlQualityStandard,
                                          True, True, 1, 10, False)

                Case Else
                    .ActiveWorkbook.SaveAs(exclFileSaveNm)

            End Select
        End With
        ' The path is recorded only after the save has returned without throwing, so a failed
        ' export does not overwrite the last successful path.
        LastCreatedFile_v = exclFileSaveNm
    End Sub

    Private Sub saveAndClose(ByVal exclFileSaveNm As String, ByVal fileTyp As eExport, ByVal oExcel As Microsoft.Office.Interop.Excel.Application)
        Dim oTemp As Microsoft.Office.Interop.Excel.Workbook
        ' The file is saved before any workbook is closed, because the saves act on ActiveWorkbook
        ' or ActiveSheet. Closing with SaveChanges False afterwards prevents Excel from prompting.
        Call saveFile(exclFileSaveNm, fileTyp, oExcel)
        With oExcel
            .ActiveWorkbook.Close(SaveChanges:=False)
            For Each oTemp In .Workbooks
                oTemp.Close(SaveChanges:=False)
            Next

            ' Full also calls Workbooks.Close, and Forced ends Excel processes. Resetting to
            ' Normal afterwards limits either mode to this one export.
            If ExcelCloseMode = eExcelClose.Full Then
                .Workbooks.Close()
            End If
            If ExcelCloseMode = eExcelClose.Forced Then
                closeExcelForced()
            End If
            ExcelCloseMode = eExcelClose.Normal
        End With
    End Sub

    Private Sub closeExcelForced()
        Dim ActiveExcelWorkbooks() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each p As Process In ActiveExcelWorkbooks
            ' Only Excel processes with an empty main window title are killed, so instances
            ' showing a window are left running.
            If p.MainWindowTitle = "" Then
                p.Kill()
            End If
        Next
    End Sub

    Private Sub releaseObject(ByVal obj As Object)
        Try
            ' ReleaseComObject lowers the runtime wrapper's reference count on the COM object. Any
            ' exception is caught, and the Finally block forces a garbage collection whether or
            ' not the release succeeded.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub showFile(ByVal exclFileSaveNm As String, ByVal fileTyp As eExport)

        ' AfterExportJob acts as a one-shot setting. None, OpenLocation and ShowMessage each do
        ' their job once and then set it back to ShowCreatedFile, so the next export opens its
        ' file unless a mode is set again. None itself does nothing this time.
        If AfterExportJob = eFinishedJob.None Then
            AfterExportJob = eFinishedJob.ShowCreatedFile
        ElseIf AfterExportJob = eFinishedJob.OpenLocation Then
            ' Starting the folder path through the shell opens the folder that contains the
            ' exported file.
            Process.Start(oLIB.Files.JustPath(exclFileSaveNm))
            AfterExportJob = eFinishedJob.ShowCreatedFile
        ElseIf AfterExportJob = eFinishedJob.ShowMessage Then
            ZENVAREX.Dialogs.Msg.Options.FontSize = 11
            ZENVAREX.Dialogs.Msg.Show("Successfully exported to the file" + vbCrLf + vbCrLf + exclFileSaveNm, "MY EXPORT", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
            AfterExportJob = eFinishedJob.ShowCreatedFile
        Else '''Show Created File
            ' CSV and PDF files go straight to Process.Start, so they open in whatever program the
            ' system associates with them. The other types go through OpenAnyFile with an explicit
            ' extension, and a type without a case here is not opened.
            Select Case fileTyp
                Case eExport.Excel2007
                    ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "xlsx")
                Case eExport.Excel97_2003
                    ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "xls")
                Case eExport.CSV, eExport.CsvDos
                    Process.Start(exclFileSaveNm)
                Case eExport.Text
                    ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "txt")
                Case eExport.Html
                    ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "html")
                Case eExport.PDF
                    Process.Start(exclFileSaveNm)
                Case eExport.TextUnicode
                    ZENVAREX.ShellExec.OpenAnyFile(exclFileSaveNm, "txt")
            End Select
        End If

    End Sub

    Private Shared Function getDataTable(ByVal SQL As String) As DataTable
        Dim oDT As DataTable = Nothing
        ' The query goes to the backend selected by DataBaseType. Any other database type leaves
        ' oDT as Nothing, and that is what gets returned.
        Select Case BusinessData.Master.DataBaseType
            Case eDataBaseTyp.MDB
                oDT = DataMaster.oMDB.openQuery(SQL)
            Case eDataBaseTyp.SQLServer
                oDT = DataMaster.oSQL.openQuery(SQL, -100)
            Case eDataBaseTyp.MySQL
                oDT = DataMaster.oMySQL.openQuery(SQL)
        End Select
        Return oDT
    End Function

    Private Function OpenFileName(ByVal exclFileSaveNm As String, Optional ByVal bPromptFileSave As Boolean = False _
                           , Optional ByVal fileTyp As eExport = eExport.Excel2007) As String

        ' This cleaning matches GetValidFileName, except that only the Excel, CSV, text and HTML
        ' types change the extension. PDF, TextUnicode and Word therefore keep .xlsx here.
        exclFileSaveNm = IIf(IsEmpty(exclFileSaveNm), "Excel1", exclFileSaveNm.Trim)
        exclFileSaveNm = exclFileSaveNm.Replace(" ", "").Replace("[", "_").Replace("]", "")
        exclFileSaveNm = exclFileSaveNm.Replace(":", "").Replace("\", "")
        exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xlsx")
        Select Case fileTyp
            Case eExport.Excel2007
            Case eExport.Excel97_2003 : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "xls")
            Case eExport.CSV, eExport.CsvDos : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "csv")
            Case eExport.Text : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "txt")
            Case eExport.Html : exclFileSaveNm = oLIB.Files.ForceExt(exclFileSaveNm, "html")
        End Select
        exclFileSaveNm = CutKeepExt(exclFileSaveNm, 218)
        If bPromptFileSave Then
            Dim OpenFile As New OpenFileDialog()
            With OpenFile
                .DefaultExt = ".xlsx"
                Select Case fileTyp
                    Case eExport.Excel2007
                    Case eExport.Excel97_2003 : .DefaultExt = ".xls"
                    Case eExport.CSV, eExport.CsvDos : .DefaultExt = ".csv"
                    Case eExport.Text : .DefaultExt = ".txt"
                    Case eExport.Html : .DefaultExt = ".html"
                End Select
                .InitialDirectory = SystemData.Master.ExportsPath
                .FileName = exclFileSaveNm
                .Filter = "Excel |*.xlsx"
                .Title = "Open an Excel File"
                Select Case fileTyp
                    Case eExport.Excel2007
                    Case eExport.Excel97_2003
                        .Filter = "Excel |*.xls"
                        .Title = "Open an Excel File (xls)"
                    Case eExport.CSV, eExport.CsvDos
                        .Filter = "CommaSeparatedValue |*.csv"
                        .Title = "Open a Comma Separated Value (CSV) file"
                    Case eExport.Text
                        .Filter = "TextFile |*.txt"
                        .Title = "Open a text file"
                    Case eExport.Html
                        .Filter = "WebFile |*.html"
                        .Title = "Open a Web html file"
                End Select
                .RestoreDirectory = True
                Dim result As DialogResult = .ShowDialog()
                ' Cancel returns an empty string rather than the default name, so callers can tell
                ' that nothing was chosen.
                If result = System.Windows.Forms.DialogResult.Cancel Then Return ""
                ' A non-empty FileName from the dialog replaces the default name, and it is
                ' already a full path.
                If .FileName.Length > 0 Then exclFileSaveNm = .FileName
            End With
        Else
            If Not IsEmpty(exclFileSaveNm) Then
                ' Without a prompt, the name is cut to fit and put directly after ExportsPath by
                ' plain concatenation. For example, a path of 30 characters and a name of 200 come
                ' out as 30 plus 188, a total of 218.
                exclFileSaveNm = SystemData.Master.ExportsPath + CutKeepExt(exclFileSaveNm, 218 - SystemData.Master.ExportsPath.Length)
            End If
        End If
        Return exclFileSaveNm
    End Function

    ''' <summary>
    ''' Cuts a name to at most maxLen characters, keeping its extension.
    ''' </summary>
    Private Shared Function CutKeepExt(ByVal nm As String, ByVal maxLen As Integer) As String
        ' For example, "Report.xlsx" with maxLen 8 becomes "Rep" plus ".xlsx", giving "Rep.xlsx".
        ' A name without a dot is cut plainly. When maxLen is no larger than the extension, the
        ' name is returned whole, even though it is still too long.
        If nm.Length <= maxLen Then Return nm
        Dim dot As Integer = nm.LastIndexOf(".")
        Dim ext As String = If(dot >= 0, nm.Substring(dot), "")
        If maxLen <= ext.Length Then Return nm
        Return nm.Substring(0, maxLen - ext.Length) + ext
    End Function

End Class
End Namespace

#End If
