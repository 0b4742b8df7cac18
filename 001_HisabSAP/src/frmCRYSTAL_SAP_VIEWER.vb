' Hosts a Crystal Reports viewer form whose look is driven by a HisabSys.sCrystalAttribs option
' set. ResetToOptions copies those flags onto the embedded CrystalReportViewer1, the form's own
' print button and its captions, taking them from Reports.Options or from a set the caller passes
' in. Printing either goes through the viewer's own print flow, or sends the viewer's report
' straight to a printer, after which the viewer is detached and the form closes. Closing the form
' always clears the viewer's ReportSource and hides it.
Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class frmCRYSTAL_SAP_VIEWER
    Inherits HisabSys.oFormBase
#Region " Exposed Properties "
    ''' <summary>
    ''' Returns the form instance itself, typed as Object.
    ''' </summary>
    Public ReadOnly Property Ref() As Object
        Get
            Return Me
        End Get
    End Property

    Private myReportName_v As String = String.Empty
    ''' <summary>
    ''' The Windows Forms property grid shows this Description text for the property. The value is a
    ''' plain string that starts out empty.
    ''' </summary>
    <Description("Crystal Report File Name (*.rpt) to be used")> _
    Public Property myReportName() As String
        Get
            Return myReportName_v
        End Get
        Set(ByVal Value As String)
            myReportName_v = Value
        End Set
    End Property

    Private filterFormula_v As String = String.Empty
    Public Property filterFormula() As String
        Get
            Return filterFormula_v
        End Get
        Set(ByVal Value As String)
            filterFormula_v = Value
        End Set
    End Property

    Private reportTitle_v As String = String.Empty
    Public Property reportTitle() As String
        Get
            Return reportTitle_v
        End Get
        Set(ByVal Value As String)
            reportTitle_v = Value
        End Set
    End Property

    Private reportTitle2_v As String = String.Empty
    Public Property reportTitle2() As String
        Get
            Return reportTitle2_v
        End Get
        Set(ByVal Value As String)
            reportTitle2_v = Value
        End Set
    End Property

    Private reportTitle3_v As String = String.Empty
    Public Property reportTitle3() As String
        Get
            Return reportTitle3_v
        End Get
        Set(ByVal Value As String)
            reportTitle3_v = Value
        End Set
    End Property

    Private reportTitle4_v As String = String.Empty
    Public Property reportTitle4() As String
        Get
            Return reportTitle4_v
        End Get
        Set(ByVal Value As String)
            reportTitle4_v = Value
        End Set
    End Property

    ''' <summary>
    ''' PrintReport prints this instance rather than the viewer's ReportSource, so selectPrinter
    ''' only prints what has been loaded into O_Report.
    ''' </summary>
    Private O_Report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    ''' <summary>
    ''' Exposes the designer-created viewer so callers can assign its ReportSource and settings from
    ''' outside the form.
    ''' </summary>
    Public ReadOnly Property ViewerRef1() As CrystalDecisions.Windows.Forms.CrystalReportViewer
        Get
            Return CrystalReportViewer1
        End Get
    End Property
#End Region


#Region " Export To PDF "
    ''' <summary>
    ''' Exports the locally created rptDoc, not O_Report or the viewer's report, as a PDF to a fixed
    ''' disk path.
    ''' </summary>
    Public Sub ExportToPDF()
        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim oXOptions As New CrystalDecisions.Shared.ExportOptions
        Dim oXPDFFormatOption As New CrystalDecisions.Shared.PdfRtfWordFormatOptions
        Dim oXDestFile As New CrystalDecisions.Shared.DiskFileDestinationOptions
        ' Replaces the New options object with the document's own ExportOptions, so the With block
        ' below configures rptDoc directly.
        oXOptions = rptDoc.ExportOptions
        With oXOptions
            .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
            .FormatOptions = oXPDFFormatOption
            .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
            oXDestFile.DiskFileName = "C://Trial.pdf"
            .DestinationOptions = oXDestFile
        End With
        rptDoc.Export()
    End Sub
#End Region


#Region "select Printer"
    ''' <summary>
    ''' The PrintDialog is bound to a temporary PrintDocument, and only the chosen printer name is
    ''' passed on; no page range is forwarded. Any exception from the dialog or from printing is
    ''' shown in a message box instead of being raised.
    ''' </summary>
    Private Sub selectPrinter()
        Try
            ' Show the printdialog
            Dim PrintDialog1 As New PrintDialog
            Dim PrintDocument1 As New PrintDocument
            PrintDialog1.Document = PrintDocument1
            PrintDialog1.ShowNetwork = True
            PrintDialog1.AllowSomePages = True
            Dim result As DialogResult = PrintDialog1.ShowDialog()
            If result = DialogResult.OK Then
                PrintReport(PrintDialog1.PrinterSettings.PrinterName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub



    Private Sub PrintReport(ByVal printerName As String)
        O_Report.PrintOptions.PrinterName = printerName
        ' Prints one uncollated copy; start and end page 0 make Crystal print every page.
        O_Report.PrintToPrinter(1, False, 0, 0)
    End Sub
#End Region


    ''' <summary>
    ''' Detaches the report and hides the viewer before the form goes away.
    ''' </summary>
    Private Sub frmCRYSTAL_VIEWER_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not CrystalReportViewer1.ReportSource Is Nothing Then CrystalReportViewer1.ReportSource = Nothing
        CrystalReportViewer1.Visible = False
    End Sub

    Private Sub frmCRYSTAL_VIEWER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Pressing Esc now triggers btnClose, which closes the form.
        Me.CancelButton = btnClose
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub


    Private Sub ConfigureCrystalReports()

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When ChkBox1 is checked, the viewer's own print flow runs and the form stays open. Otherwise
    ''' the report is printed directly and the form closes.
    ''' </summary>
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        If (ChkBox1.Checked = True) Then
            CrystalReportViewer1.PrintReport()
        Else
            ' Requires ReportSource to be a ReportDocument. Any other type throws
            ' InvalidCastException, and Nothing fails on the call. The arguments print one
            ' collated copy of all pages to the document's current printer.
            CType(CrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).PrintToPrinter(1, True, 0, 0)

            If Not CrystalReportViewer1.ReportSource Is Nothing Then CrystalReportViewer1.ReportSource = Nothing
            CrystalReportViewer1.Visible = False
            Me.Close()
        End If
    End Sub


#Region " Reports Options "
    ''' <summary>
    ''' Applies the shared Reports.Options through the overload below.
    ''' </summary>
    Public Sub ResetToOptions()
        Dim optionsTmp As New HisabSys.sCrystalAttribs
        optionsTmp = Reports.Options
        ResetToOptions(optionsTmp)
    End Sub

    Public Sub ResetToOptions(ByVal options As HisabSys.sCrystalAttribs)
        Dim optionsTmp As New HisabSys.sCrystalAttribs
        ' Only DisplayGroupTree is read through optionsTmp; every other flag is read from options
        ' directly.
        optionsTmp = options

        With CrystalReportViewer1
            ' True shows the group tree panel, and False hides the tool panel entirely.
            If optionsTmp.DisplayGroupTree Then
                .ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
            Else
                .ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
            End If
            .DisplayStatusBar = options.DisplayStatusBar
            .DisplayToolbar = options.DisplayToolbar
            .ShowCloseButton = options.ShowCloseButton
            .ShowExportButton = options.ShowExportButton
            .ShowGotoPageButton = options.ShowGotoPageButton
            .ShowGroupTreeButton = options.ShowGroupTreeButton
            .ShowPageNavigateButtons = options.ShowPageNavigateButtons
            .ShowRefreshButton = options.ShowRefreshButton
            .ShowPrintButton = options.ShowPrintButton
            .ShowZoomButton = options.ShowZoomButton
            .ShowTextSearchButton = options.ShowTextSearchButton
        End With

        ' BtnPrint is the form's own button, separate from the viewer toolbar's print button, and
        ' ShowPrintButton2 controls it.
        BtnPrint.Visible = options.ShowPrintButton2

        ' WinTitle sets both the window caption and the heading label.
        Me.Text = options.WinTitle
        lblREPORT_TITLE1.Text = options.WinTitle
        ' Title1 to Title4 are only stored in the title properties; the viewer is not updated
        ' here.
        Me.reportTitle = options.Title1
        Me.reportTitle2 = options.Title2
        Me.reportTitle3 = options.Title3
        Me.reportTitle4 = options.Title4

        With CrystalReportViewer1
            ' The copy, logo and parameter-panel flags finish the viewer setup.
            .ShowCopyButton = options.ShowCopyButton
            .ShowLogo = options.ShowLogo
            .ShowParameterPanelButton = options.ShowParameterPanelButton
        End With
    End Sub
#End Region

End Class
