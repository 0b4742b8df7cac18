' Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer: a WinForms control that shows
' the report it is given as text (file, title, selection formula, parameters) above a grid of
' the report data, and prints or exports that same content.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
        GroupTree
        ParameterPanel
    End Enum

    ''' <summary>
    ''' The library's viewer renders report pages with a toolbar, group tree and page navigation,
    ''' but this control shows only a read-only text summary above a grid of the first data table,
    ''' and the Show, Display and ToolPanelView settings below are stored without effect.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly summary As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill}
        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Private ReadOnly split As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        Private source_v As Object
        Private report_v As ReportDocument
        Private zoom_v As Integer = 100

        Public Sub New()
            split.Panel1.Controls.Add(summary)
            split.Panel2.Controls.Add(grid)
            Controls.Add(split)
        End Sub

        Public Property ActiveViewIndex As Integer = -1
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""
        Public Property ToolPanelView As ToolPanelViewType = ToolPanelViewType.GroupTree
        Public Property DisplayStatusBar As Boolean = True
        Public Property DisplayToolbar As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowExportButton As Boolean = True
        Public Property ShowGotoPageButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowPageNavigateButtons As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowZoomButton As Boolean = True
        Public Property ShowTextSearchButton As Boolean = True
        Public Property ShowCopyButton As Boolean = True
        Public Property ShowLogo As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True

        ''' <summary>A ReportDocument, a cached report (ICachedReport) or a report file name.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ReportSource As Object
            Get
                Return source_v
            End Get
            Set(ByVal value As Object)
                source_v = value
                If TypeOf value Is ReportDocument Then
                    report_v = DirectCast(value, ReportDocument)
                ElseIf TypeOf value Is ICachedReport Then
                    report_v = DirectCast(value, ICachedReport).CreateReport()
                ElseIf TypeOf value Is String Then
                    report_v = New ReportDocument
                    report_v.Load(CStr(value))
                Else
                    report_v = Nothing
                End If
                RefreshReport()
            End Set
        End Property

        Public Sub RefreshReport()
            If report_v Is Nothing Then
                summary.Lines = New String() {}
                grid.DataSource = Nothing
                Return
            End If
            summary.Lines = ReportText.Lines(report_v).TakeWhile(Function(l) l.Length > 0).ToArray()
            grid.DataSource = report_v.DataTables.FirstOrDefault()
        End Sub

        ''' <summary>Zoom in percent; 1 and 2 (page width, whole page) show at 100.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            zoom_v = If(zoomLevel < 25, 100, zoomLevel)
            Dim size As Single = 8.25F * zoom_v / 100
            summary.Font = New Font(summary.Font.FontFamily, size)
            grid.Font = New Font(grid.Font.FontFamily, size)
        End Sub

        ''' <summary>Asks for a printer, then prints the report.</summary>
        Public Sub PrintReport()
            If report_v Is Nothing Then Return
            Using doc = ReportText.CreatePrintDocument(report_v, 0, 0), dlg As New PrintDialog
                dlg.Document = doc
                dlg.AllowSomePages = True
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    report_v.PrintOptions.PrinterName = dlg.PrinterSettings.PrinterName
                    report_v.PrintToPrinter(dlg.PrinterSettings.Copies, dlg.PrinterSettings.Collate,
                                            If(dlg.PrinterSettings.PrintRange = Printing.PrintRange.SomePages, dlg.PrinterSettings.FromPage, 0),
                                            If(dlg.PrinterSettings.PrintRange = Printing.PrintRange.SomePages, dlg.PrinterSettings.ToPage, 0))
                End If
            End Using
        End Sub

        ''' <summary>Asks for a file, then exports the report to it (PDF, CSV or text by choice).</summary>
        Public Sub ExportReport()
            If report_v Is Nothing Then Return
            Using dlg As New SaveFileDialog
                ' Offers only PDF, CSV and plain text, whereas the library's export dialog also
                ' lists Word, Excel and rich text, among other formats.
                dlg.Filter = "PDF (*.pdf)|*.pdf|CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
                dlg.FileName = IO.Path.GetFileNameWithoutExtension(report_v.FileName)
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    Dim fmt As ExportFormatType = ExportFormatType.Text
                    If dlg.FilterIndex = 1 Then fmt = ExportFormatType.PortableDocFormat
                    If dlg.FilterIndex = 2 Then fmt = ExportFormatType.CharacterSeparatedValues
                    report_v.ExportToDisk(fmt, dlg.FileName)
                End If
            End Using
        End Sub

    End Class

End Namespace
