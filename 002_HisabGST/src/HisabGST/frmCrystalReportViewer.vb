' Displays a Crystal report in this form's viewer. When the viewer loads, a report document is
' loaded from a fixed file and every table is given logon credentials while keeping its own server
' and database. The page is set to A5 portrait with zero margins, and then the document is handed
' to the viewer. The document is kept in a field so that closing the form can detach it from the
' viewer, then close and dispose it.
Imports CrystalDecisions.CrystalReports.Engine

Namespace HisabGST
Public Class frmCrystalReportViewer

    ''' <summary>
    ''' Set on viewer Load, and released and cleared on FormClosed.
    ''' </summary>
    Private loadedReport As ReportDocument

    ''' <summary>
    ''' Each viewer Load builds a fresh ReportDocument from this fixed path.
    ''' </summary>
    Private Sub CrystalReportViewer1_Load(sender As Object, e As EventArgs) Handles CrystalReportViewer1.Load
        Dim seInfo As New CrystalDecisions.Shared.TableLogOnInfo
        seInfo.ConnectionInfo.UserID = "admin"
        seInfo.ConnectionInfo.Password = "<password>"
        Dim rptDocument As New ReportDocument
        ' The field is assigned before the file is loaded, so FormClosed still releases the
        ' document if loading throws.
        loadedReport = rptDocument
        rptDocument.Load("E:\HisabEBA\Reports\CustomerOutStandingSummary.rpt")
        ' One logon object is reused for every table. Each table's own server and database names
        ' are copied in before applying it, so only the user and password are shared.
        For Each tbl As Table In rptDocument.Database.Tables
            seInfo.ConnectionInfo.ServerName = tbl.LogOnInfo.ConnectionInfo.ServerName
            seInfo.ConnectionInfo.DatabaseName = tbl.LogOnInfo.ConnectionInfo.DatabaseName
            tbl.ApplyLogOnInfo(seInfo)
        Next
        CrystalReportViewer1.ShowRefreshButton = False
        CrystalReportViewer1.ShowCloseButton = False
        CrystalReportViewer1.ShowGroupTreeButton = False
        rptDocument.PrintOptions.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
        rptDocument.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        ' Zero margins leave the whole A5 page to the report.
        Dim margins As CrystalDecisions.Shared.PageMargins = rptDocument.PrintOptions.PageMargins
        With margins
            .bottomMargin = 0
            .leftMargin = 0
            .rightMargin = 0
            .topMargin = 0
        End With
        rptDocument.PrintOptions.ApplyPageMargins(margins)
        rptDocument.PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
        ' The source is assigned last, after all print options are set.
        CrystalReportViewer1.ReportSource = rptDocument
    End Sub

    Private Sub frmCrystalReportViewer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If loadedReport IsNot Nothing Then
            ' The viewer is detached first so it no longer refers to the document being closed and
            ' disposed.
            CrystalReportViewer1.ReportSource = Nothing
            loadedReport.Close()
            loadedReport.Dispose()
            loadedReport = Nothing
        End If
    End Sub
End Class
End Namespace
