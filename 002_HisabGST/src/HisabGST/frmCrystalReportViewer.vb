Imports CrystalDecisions.CrystalReports.Engine

Namespace HisabGST
Public Class frmCrystalReportViewer

    ''' <summary>
    ''' Each viewer Load builds a fresh ReportDocument from this fixed path.
    ''' </summary>
    Private Sub CrystalReportViewer1_Load(sender As Object, e As EventArgs) Handles CrystalReportViewer1.Load
        Dim seInfo As New CrystalDecisions.Shared.TableLogOnInfo
        seInfo.ConnectionInfo.UserID = "admin"
        seInfo.ConnectionInfo.Password = "<password>"
        Dim rptDocument As New ReportDocument
        rptDocument.Load("E:\HisabEBA\Reports\CustomerOutStandingSummary.rpt")
        CrystalReportViewer1.ShowRefreshButton = False
        CrystalReportViewer1.ShowCloseButton = False
        CrystalReportViewer1.ShowGroupTreeButton = False
        rptDocument.PrintOptions.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
        rptDocument.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        ' Zero margins leave the whole A5 page to the report.
        With rptDocument.PrintOptions.PageMargins
            .bottomMargin = 0
            .leftMargin = 0
            .rightMargin = 0
            .topMargin = 0
        End With
        rptDocument.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        ' The source is assigned last, after all print options are set.
        CrystalReportViewer1.ReportSource = rptDocument
    End Sub
End Class
End Namespace
