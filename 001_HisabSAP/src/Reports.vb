Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' The report helper of the program: loads a report (*.rpt) from the program's reports folder,
''' gives it the open company's database logon, the selection formula and the parameters, and
''' shows it in frmCRYSTAL_SAP_VIEWER, prints it, or exports it to a PDF file.
''' </summary>
Public Class Reports

    ''' <summary>
    ''' The viewer's options when the caller supplies none: the system defaults.
    ''' </summary>
    Public Shared ReadOnly Property Options() As HisabSys.sCrystalAttribs
        Get
            Return New HisabSys.sCrystalAttribs(HisabSys.Reports.Options.WinTitle)
        End Get
    End Property

    ''' <summary>
    ''' Parameters are set in the order the caller added them, the first to the report's first
    ''' parameter field. A data source, when given, is handed to the report as its data.
    ''' </summary>
    Public Shared Function Load(ByVal rptName As String, Optional ByVal formula As String = "", Optional ByVal params As IEnumerable = Nothing, Optional ByVal dataSource As Object = Nothing) As ReportDocument
        Dim rpt As New ReportDocument
        rpt.Load(HisabSys.oLIB.AddBs(HisabSys.SystemData.Master.ReportsPath) & rptName)
        Using cn As SqlClient.SqlConnection = HisabSys.DataMaster.oSQL.getNewConnection(HisabSys.eConnString.BussinessOrData)
            Dim cs As New SqlClient.SqlConnectionStringBuilder(cn.ConnectionString)
            rpt.SetDatabaseLogon(cs.UserID, cs.Password, cs.DataSource, cs.InitialCatalog)
        End Using
        If dataSource IsNot Nothing Then rpt.SetDataSource(dataSource)
        If Len(formula) > 0 Then rpt.RecordSelectionFormula = formula
        If params IsNot Nothing Then
            Dim i As Integer = 0
            For Each v As Object In params
                rpt.SetParameterValue(i, v)
                i += 1
            Next
        End If
        Return rpt
    End Function

    Public Shared Sub Preview(ByVal rptName As String, ByVal options As HisabSys.sCrystalAttribs, Optional ByVal formula As String = "", Optional ByVal params As IEnumerable = Nothing, Optional ByVal dataSource As Object = Nothing)
        Dim rpt As ReportDocument = Load(rptName, formula, params, dataSource)
        rpt.SummaryInfo.ReportTitle = options.WinTitle
        Dim frm As New frmCRYSTAL_SAP_VIEWER
        frm.myReportName = rptName
        frm.filterFormula = formula
        frm.ResetToOptions(options)
        frm.ViewerRef1.ReportSource = rpt
        frm.Show()
    End Sub

    Public Shared Sub Preview(ByVal rptName As String, Optional ByVal formula As String = "", Optional ByVal params As IEnumerable = Nothing, Optional ByVal dataSource As Object = Nothing)
        Preview(rptName, Options, formula, params, dataSource)
    End Sub

    Public Shared Sub Print(ByVal rptName As String, Optional ByVal formula As String = "", Optional ByVal params As IEnumerable = Nothing, Optional ByVal dataSource As Object = Nothing)
        Load(rptName, formula, params, dataSource).PrintToPrinter(1, True, 0, 0)
    End Sub

    ''' <summary>
    ''' Writes the report to a PDF file: the folder defaults to the exports folder and the file name
    ''' to the report's name with the extension pdf (GSTinvoice.rpt gives GSTinvoice.pdf).
    ''' </summary>
    Public Shared Sub ExportToPdf(ByVal rptName As String, ByVal options As HisabSys.sCrystalAttribs, Optional ByVal pdfPath As String = "", Optional ByVal pdfName As String = "", Optional ByVal formula As String = "", Optional ByVal params As IEnumerable = Nothing, Optional ByVal dataSource As Object = Nothing)
        If Len(pdfPath) = 0 Then pdfPath = HisabSys.SystemData.Master.ExportsPath
        If Len(pdfName) = 0 Then pdfName = IO.Path.ChangeExtension(rptName, "pdf")
        IO.Directory.CreateDirectory(pdfPath)
        Dim rpt As ReportDocument = Load(rptName, formula, params, dataSource)
        rpt.SummaryInfo.ReportTitle = options.WinTitle
        rpt.ExportToDisk(ExportFormatType.PortableDocFormat, HisabSys.oLIB.AddBs(pdfPath) & pdfName)
    End Sub

End Class
