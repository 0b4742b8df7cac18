' Export helpers write data out as text/CSV, PDF or Word files. Each overload taking an Object
' accepts a SELECT statement, a DataTable or a BindingSource and reduces it to a DataTable. Text
' and PDF exports then go to a new MyExcel instance's ToExport, and Word exports go to
' MyWord.Exports.ByDatatable. The DataGridView overloads skip that step and pass the grid straight
' to ToExportByDGV or MyWord.Exports.ByDGV. Problems are never thrown; they are reported by
' assigning a message to the shared WAIT_MSG.
Imports HisabSys.MyExcel.Exports

Namespace HisabSys
Partial Public Class MyExcel
    Partial Public NotInheritable Class Exports
        ''' <summary>
        ''' eCsv picks the text flavour for the Object-based Text overload. It is turned into an
        ''' export format by getFormatTxt.
        ''' </summary>
        Public Enum eCsv
            CsvWindow = 1
            CsvDos = 2
        End Enum
        Public Enum eExcel
            Excel2007 = 1
            Excel97_2003 = 2
            Using_NoHeader = 3
        End Enum

        ''' <summary>
        ''' eText does the same job for the DataGridView Text overload.
        ''' </summary>
        Public Enum eText
            Text = 1
            TextUnicode = 2
        End Enum
        ''' <summary>
        ''' The sheet name passed to the exporter comes from the stem of cFileSaveNm. A source that
        ''' is not a String, DataTable or BindingSource falls through every branch, so nothing is
        ''' exported and WAIT_MSG is left unchanged.
        ''' </summary>
        Public Shared Sub Text(ByVal cFileSaveNm As String, ByVal source As Object, _
            Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False, _
            Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False, _
        Optional ByVal txtType As eCsv = eCsv.CsvWindow)
            If source Is Nothing Then
                WAIT_MSG = "Invalid source to export as " + txtType.ToString()
                Return
            End If
            Dim cSheetName As String = oLIB.Files.JustStem(cFileSaveNm)
            Dim xlexp As MyExcel = New MyExcel()
            If TypeOf source Is String Then
                If Not IsEmpty(source.ToString()) Then
                    source = source.ToString()
                    ' A string counts as SQL only if its trimmed, upper-cased form starts with
                    ' SELECT and FROM appears somewhere after position 0. Both are plain substring
                    ' tests, so "select a from t" passes, while "UPDATE t SET a=1" is rejected and
                    ' its text goes into WAIT_MSG.
                    If source.ToUpper.IndexOf("FROM") > 0 AndAlso source.ToString.Trim().ToUpper().IndexOf("SELECT") = 0 Then
                        Dim dt As DataTable = MyExcel.getDataTable(source)
                        xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, getFormatTxt(txtType), bGstDtFormat, bKillForce, bHideColName)
                    Else
                        WAIT_MSG = "Invalid SQL > " + source
                    End If
                Else
                    WAIT_MSG = "Empty SQL Statemnt !"
                End If
            ElseIf TypeOf source Is DataTable Then
                Dim dt As DataTable = CType(source, DataTable)
                xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, getFormatTxt(txtType), bGstDtFormat, bKillForce, bHideColName)
            ElseIf TypeOf source Is BindingSource Then
                ' This is a late-bound conversion, so the BindingSource's DataSource must itself
                ' be a DataTable for the assignment to succeed.
                Dim dt As DataTable = source.DataSource
                xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, getFormatTxt(txtType), bGstDtFormat, bKillForce, bHideColName)
            End If
            xlexp = Nothing
        End Sub

        Public Shared Sub Text(ByVal cFileSaveNm As String, ByVal dgv As DataGridView, _
              Optional ByVal bHeaderNm As Boolean = True, _
              Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False, _
              Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False, _
            Optional ByVal txtType As eText = eText.Text, Optional ByVal bIsLandscape As Boolean = False, _
            Optional ByVal pgSize As ePaperSize = ePaperSize.A4, Optional ByVal bUseFormatedValue As Boolean = True)
            ' TypeOf on a Nothing reference yields False, so this guard also returns quietly when
            ' no grid is passed.
            If Not TypeOf (dgv) Is DataGridView Then Return
            Dim cSheetName As String = oLIB.Files.JustStem(cFileSaveNm)
            Dim xlexp As MyExcel = New MyExcel()
            ' The orientation, paper size and formatted-value flags only reach the exporter
            ' through this grid path. The Object-based overload has no such options.
            xlexp.ToExportByDGV(cSheetName, cFileSaveNm, dgv, bHeaderNm, bPromptFileSave, getFormatTxt(txtType), bGstDtFormat, bKillForce, bHideColName, False, bIsLandscape, pgSize, bUseFormatedValue)
        End Sub


        Public Shared Sub PDF(ByVal cFileSaveNm As String, ByVal source As Object, _
        Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False, _
        Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False)

            If source Is Nothing Then
                WAIT_MSG = "Invalid source to export as Html "
                Return
            End If

            Dim cSheetName As String = oLIB.Files.JustStem(cFileSaveNm)
            Dim xlexp As MyExcel = New MyExcel()
            If TypeOf source Is String Then
                If Not IsEmpty(source.ToString()) Then
                    source = source.ToString()
                    ' This is the same SELECT/FROM test as in Text, and a failing string is
                    ' reported through WAIT_MSG in the same way.
                    If source.ToUpper.IndexOf("FROM") > 0 AndAlso source.ToString.Trim().ToUpper().IndexOf("SELECT") = 0 Then
                        Dim dt As DataTable = MyExcel.getDataTable(source)
                        xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, eExport.PDF, bGstDtFormat, bKillForce, bHideColName)
                    Else
                        WAIT_MSG = "Invalid SQL > " + source
                    End If
                Else
                    WAIT_MSG = "Empty SQL Statemnt !"
                End If
            ElseIf TypeOf source Is DataTable Then
                Dim dt As DataTable = CType(source, DataTable)
                xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, eExport.PDF, bGstDtFormat, bKillForce, bHideColName)
            ElseIf TypeOf source Is BindingSource Then
                Dim dt As DataTable = source.DataSource
                xlexp.ToExport(cSheetName, cFileSaveNm, dt, bPromptFileSave, eExport.PDF, bGstDtFormat, bKillForce, bHideColName)
            End If
            xlexp = Nothing
        End Sub

        Public Shared Sub PDF(ByVal cFileSaveNm As String, ByVal dgv As DataGridView, _
                  Optional ByVal bHeaderNm As Boolean = True, _
                  Optional ByVal bPromptFileSave As Boolean = False, Optional ByVal bGstDtFormat As Boolean = False, _
                  Optional ByVal bKillForce As Boolean = False, Optional ByVal bHideColName As Boolean = False, _
                Optional ByVal bIsLandscape As Boolean = False, _
        Optional ByVal pgSize As ePaperSize = ePaperSize.A4, Optional ByVal bUseFormatedValue As Boolean = True)
            If Not TypeOf (dgv) Is DataGridView Then Return
            Dim cSheetName As String = oLIB.Files.JustStem(cFileSaveNm)
            Dim xlexp As MyExcel = New MyExcel()
            xlexp.ToExportByDGV(cSheetName, cFileSaveNm, dgv, bHeaderNm, bPromptFileSave, eExport.PDF, bGstDtFormat, bKillForce, bHideColName, False, _
            bIsLandscape, pgSize, bUseFormatedValue)
        End Sub


        ''' <summary>
        ''' This overload goes directly to MyWord without creating a MyExcel instance. By default
        ''' the document is opened after it is created.
        ''' </summary>
        Public Shared Sub Word(ByVal cDocFileName As String, ByVal source As Object, Optional ByVal bOpenAfterCreate As Boolean = True, Optional ByVal bPromptSave As Boolean = False)
            If source Is Nothing Then
                WAIT_MSG = "Invalid source to export as docx "
                Return
            End If

            If TypeOf source Is String Then
                If Not IsEmpty(source.ToString()) Then
                    source = source.ToString()
                    If source.ToUpper.IndexOf("FROM") > 0 AndAlso source.ToString.Trim().ToUpper().IndexOf("SELECT") = 0 Then
                        Dim dt As DataTable = MyExcel.getDataTable(source)
                        MyWord.Exports.ByDatatable(dt, cDocFileName, bOpenAfterCreate, bPromptSave)
                    Else
                        WAIT_MSG = "Invalid SQL > " + source
                    End If
                Else
                    WAIT_MSG = "Empty SQL Statemnt !"
                End If
            ElseIf TypeOf source Is DataTable Then
                Dim dt As DataTable = CType(source, DataTable)
                MyWord.Exports.ByDatatable(dt, cDocFileName, bOpenAfterCreate, bPromptSave)
            ElseIf TypeOf source Is BindingSource Then
                Dim dt As DataTable = source.DataSource
                MyWord.Exports.ByDatatable(dt, cDocFileName, bOpenAfterCreate, bPromptSave)
            End If
        End Sub

        ''' <summary>
        ''' The grid comes before the file name here, which is the reverse of the Text and PDF grid
        ''' overloads.
        ''' </summary>
        Public Shared Sub Word(ByVal dgv As DataGridView, ByVal cDocFileName As String, _
                    Optional ByVal bOpenAfterCreate As Boolean = True, Optional ByVal bPromptSave As Boolean = False, _
        Optional ByVal bIsLandscape As Boolean = False, _
            Optional ByVal pgSize As ePaperSize = ePaperSize.A4)
            If Not TypeOf (dgv) Is DataGridView Then Return
            MyWord.Exports.ByDGV(dgv, cDocFileName, bOpenAfterCreate, bPromptSave, bIsLandscape, pgSize)
        End Sub
    End Class

    ''' <summary>
    ''' eExcelClose, eFinishedJob, eFunction and eSource are nested in MyExcel. None of the export
    ''' methods above reads them.
    ''' </summary>
    Public Enum eExcelClose
        Normal = 0
        Full = 1
        Forced = 2
    End Enum

    Public Enum eFinishedJob
        None = 0
        ShowCreatedFile = 1
        OpenLocation = 2
        ShowMessage = 3
    End Enum

    Public Enum eFunction
        SUM = 0
        COUNT = 1
        COUNTA = 2
        COUNTBLANK = 3
    End Enum

    Public Enum eSource
        SqlStatement = 0
        DataTable = 1
        BindingSource = 2
        DataGridView = 3
        WinTable = 4
    End Enum
End Class

End Namespace
