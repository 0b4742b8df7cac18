' A print preview form that shows a caller-supplied PrintDocument in a PrintPreviewControl and
' lets the user change zoom, page layout and start page. It can print through the document, send a
' text file to a DOS/LPT printer, or export to Excel. The caller sets FilePath, PgSettings,
' PrnRepoTypUsed and optionally pdPRINTER and oDVG before the form loads. Load applies PgSettings
' and hooks the document's print events. Those events count pages while the preview renders, and
' EndPrint then sets the page spinner's maximum and the page label. The chkDvg toggle swaps the
' preview for a grid, built only once and only after a render has ended, either from oDVG rows or
' from the text file.
#Region " Imports "

Imports System.Drawing.Printing

#End Region

Namespace HisabSys
Friend Class frmPRINT_PREVIEW
    Inherits oFormBase

    ''' <summary>
    ''' Values match the cboPageView1 indexes. For TwoPages through FourPages the value (1, 2, 3) is
    ''' also the number of pages shown after the first. SixPages (4) needs one extra added;
    ''' ValidLastPageCount and PgDesc rely on both facts.
    ''' </summary>
    Private Enum ePageView
        OnePage = 0
        TwoPages = 1
        ThreePages = 2
        FourPages = 3
        SixPages = 4
        CustomPages = 5
    End Enum

    ' variables for holding passed parameters
    Private streamToPrint As System.IO.StreamReader = Nothing
    ''' <summary>
    ''' Path of the plain-text report used by the DOS print, the lpt1 link and the file-based grid
    ''' view.
    ''' </summary>
    Private filePath_v As String = ""
    Private PgSettings_v As New Reports.tPgSettings
    Private PrnRepoTypUsed_v As etPrnRepoTypUsed
    ''' <summary>
    ''' When set, its WinTableRef display extras are switched off before a page-range print, and
    ''' Excel export goes through it.
    ''' </summary>
    Friend pdPRINTER As Reports.PrintWinTable = Nothing
    ''' <summary>
    ''' Pages counted during the last render: reset in pd_BeginPrint and incremented once per
    ''' pd_PrintPage.
    ''' </summary>
    Private noOfPages As Integer = 0
    ''' <summary>
    ''' Becomes True after the first completed render; Dvg_Create fills nothing before that.
    ''' </summary>
    Private bEndPrint As Boolean = False

    ''' <summary>
    ''' Optional source grid; when present, Dvg_Create copies the first cell of each of its rows
    ''' instead of reading FilePath.
    ''' </summary>
    Friend oDVG As Controls.DataGridView = Nothing
    ''' <summary>
    ''' When True, pd_EndPrint ticks chkDvg once so the form opens in grid view, then clears the
    ''' flag.
    ''' </summary>
    Friend bDvgChkInit As Boolean = False
    ''' <summary>
    ''' Keeps Dvg_Create from filling tDosDVG a second time when chkDvg is toggled again.
    ''' </summary>
    Private bDvgCreated As Boolean = False


#Region " frmPRINT_PREVIEW - InitializeComponent "

#End Region

#Region " frmPRINT_PREVIEW - Properties & Methods "

    Public Property FilePath() As String
        Get
            Return (filePath_v)
        End Get
        Set(ByVal Value As String)
            filePath_v = Value
        End Set
    End Property

    Public Property PgSettings() As Reports.tPgSettings
        Get
            Return (PgSettings_v)
        End Get
        Set(ByVal Value As Reports.tPgSettings)
            PgSettings_v = Value

        End Set
    End Property

    ''' <summary>
    ''' Counts of zero or below become 1, so SetPgCount(0) leaves the spinner with a maximum of 1.
    ''' </summary>
    Public Sub SetPgCount(ByVal PgCount As Int32)
        PgCount = CInt(IIf(PgCount <= 0, 1, PgCount))
        NumericUpDown1.Maximum = PgCount
    End Sub

    Friend Property PrnRepoTypUsed() As etPrnRepoTypUsed
        Get
            Return (PrnRepoTypUsed_v)
        End Get
        Set(ByVal Value As etPrnRepoTypUsed)
            PrnRepoTypUsed_v = Value
        End Set
    End Property

    ''' <summary>
    ''' KeyPreview is set True in Load, so navigation keys reach this handler before the focused
    ''' control. PageUp steps forward one page and PageDown steps back, each checked against the
    ''' spinner bounds. P clicks btnDOS only while BtnPrint is hidden and btnDOS is visible.
    ''' </summary>
    Private Sub frmPRINT_PREVIEW_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If Me.KeyPreview Then
            If e.KeyValue = Keys.PageUp Then
                If NumericUpDown1.Value + 1 <= NumericUpDown1.Maximum Then NumericUpDown1.Value += 1
            ElseIf e.KeyValue = Keys.PageDown Then
                If NumericUpDown1.Value - 1 >= NumericUpDown1.Minimum Then NumericUpDown1.Value -= 1
            ElseIf e.KeyValue = Keys.End Then
                NumericUpDown1.Value = NumericUpDown1.Maximum
            ElseIf e.KeyValue = Keys.Home Then
                NumericUpDown1.Value = NumericUpDown1.Minimum
            ElseIf e.KeyValue = Keys.P Then
                If BtnPrint.Visible Then
                Else
                    If btnDOS.Visible Then
                        btnDOS.PerformClick()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " frmPRINT_PREVIEW - Form Load & Close "

    ''' <summary>
    ''' Restores the shared Preview defaults so the next preview starts from them, and releases any
    ''' reader still held by Dvg_Create.
    ''' </summary>
    Private Sub frmPRINT_PREVIEW_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ZENVAREX.Dialogs.Preview.ResetToDefaults()
        If streamToPrint IsNot Nothing Then
            streamToPrint.Close()
            streamToPrint = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Window size and print-control visibility come from the shared Preview settings, while zoom
    ''' and layout come from PgSettings.
    ''' </summary>
    Private Sub frmPRINT_PREVIEW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' set info  
        Me.CancelButton = Me.btnClose
        Panel1.Visible = Not ZENVAREX.Dialogs.Preview.PrintControlsHide
        If ZENVAREX.Dialogs.Preview.PreviewWindowSize <> Size.Empty Then
            Me.WindowState = FormWindowState.Normal
            Me.Size = ZENVAREX.Dialogs.Preview.PreviewWindowSize
        End If

        Me.KeyPreview = True

        ' Selecting an index runs cboZoom1_SelectedIndexChanged, which applies that zoom. The
        ' following check then maps the control's actual state back to an index. For example,
        ' PreviewZoom 3 gives Zoom 1.5, and getZoomIndex(1.5) returns 3.
        cboZoom1.SelectedIndex = PgSettings.PreviewZoom

        If (PrintPreviewControl1.AutoZoom) Then
            cboZoom1.SelectedIndex = 0
        Else
            cboZoom1.SelectedIndex = getZoomIndex(PrintPreviewControl1.Zoom)
        End If

        ' A custom layout appends a "C by R per Page" item, selects it through index CustomPages
        ' (5) and shows it in green.
        If PgSettings.PreviewPages = ePreviewPages.Custom Then
            cboPageView1.Items.Add(PgSettings.PreviewColoumns.ToString.Trim & " by " & PgSettings.PreviewRows.ToString.Trim & " per Page")
            cboPageView1.SelectedIndex = ePageView.CustomPages
            cboPageView1.ForeColor = Color.Green
        Else
            cboPageView1.SelectedIndex = PgSettings.PreviewPages
        End If


        'update page number
        Label1.Text = ""

        ' Page counting depends on these handlers, because the preview render raises BeginPrint,
        ' one PrintPage per page and then EndPrint.
        AddHandler PrintPreviewControl1.Document.BeginPrint, AddressOf pd_BeginPrint
        AddHandler PrintPreviewControl1.Document.PrintPage, AddressOf pd_PrintPage
        AddHandler PrintPreviewControl1.Document.EndPrint, AddressOf pd_EndPrint
    End Sub

#End Region

#Region " frmPRINT_PREVIEW - Print, Zoom n Pagination "

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints the previewed document, optionally after a printer dialog that allows a page range.
    ''' </summary>
    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Dim pg As Integer = NumericUpDown1.Value

        If PrintPreviewControl1.Document Is Nothing Then Exit Sub

        If ChkShowPrinter1.Checked Then
            Dim dialog1 As New PrintDialog
            dialog1.PrinterSettings = PrintPreviewControl1.Document.PrinterSettings
            ' Copies the preview's orientation into the dialog so the chosen printer starts with
            ' the same layout.
            dialog1.PrinterSettings.DefaultPageSettings.Landscape = PrintPreviewControl1.Document.DefaultPageSettings.Landscape
            dialog1.AllowSomePages = True
            If dialog1.ShowDialog() = DialogResult.OK Then
                PrintPreviewControl1.Document.PrinterSettings = dialog1.PrinterSettings
            End If
            dialog1 = Nothing
        End If
        With PrintPreviewControl1.Document.PrinterSettings
            ' For a page range, a separate CoolPrintPreviewControl prints the same document and
            ' the handler returns without the close-after-print handling below.
            If .PrintRange = Printing.PrintRange.SomePages Then
                ' Turns off the table's on-screen extras, such as line numbers, rulers and
                ' rectangles, so they are not part of the printed range.
                If pdPRINTER IsNot Nothing Then
                    If pdPRINTER.WinTableRef.DisplayToBlank Then pdPRINTER.WinTableRef.DisplayToBlank = False
                    If pdPRINTER.WinTableRef.PreviewAtMorePage Then pdPRINTER.WinTableRef.PreviewAtMorePage = False
                    pdPRINTER.WinTableRef.DisplayLineNo = False
                    pdPRINTER.WinTableRef.DisplaySettingsTop = False
                    pdPRINTER.WinTableRef.DisplayRectangles = False
                    pdPRINTER.WinTableRef.DisplayPixelRuler = False
                    pdPRINTER.WinTableRef.PrintAtMorePage = False
                    pdPRINTER.skipDisplayPageMarine = True
                End If
                Dim oCPPC As New CoolPrintPreviewControl
                With oCPPC
                    .Document = PrintPreviewControl1.Document
                    With .Document.PrinterSettings
                        .PrintRange = .PrintRange
                    End With

                    .Print()
                End With
                Exit Sub
            End If
        End With

        ' A full print closes the form when PgSettings asks for it, and also marks Printed on the
        ' table's own settings. Otherwise it closes when the shared CloseAfterPrint flag is set.
        PrintPreviewControl1.Document.Print()
        If PgSettings.ClosePreviewAfterPrint Then
            PgSettings.Printed = True
            If pdPRINTER IsNot Nothing AndAlso pdPRINTER.WinTableRef IsNot Nothing Then pdPRINTER.WinTableRef.PgSettings.Printed = True
            Me.Close()
        ElseIf ZENVAREX.Dialogs.Preview.CloseAfterPrint Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 switches to automatic fit; indexes 1 to 8 set fixed factors from 5x down to 0.1x.
    ''' getZoomIndex is the inverse of this table and must be kept in step with it.
    ''' </summary>
    Private Sub cboZoom1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboZoom1.SelectedIndexChanged
        Dim oPPV As PrintPreviewControl = PrintPreviewControl1
        Select Case cboZoom1.SelectedIndex
            Case 0 : oPPV.AutoZoom = True
            Case 1 : oPPV.Zoom = 5
            Case 2 : oPPV.Zoom = 2
            Case 3 : oPPV.Zoom = 1.5
            Case 4 : oPPV.Zoom = 1
            Case 5 : oPPV.Zoom = 0.75
            Case 6 : oPPV.Zoom = 0.5
            Case 7 : oPPV.Zoom = 0.25
            Case 8 : oPPV.Zoom = 0.1
        End Select
        oPPV = Nothing
    End Sub

    ''' <summary>
    ''' Returns index 4 (100%) for any factor not in the table; for example, 0.3 maps to 4.
    ''' </summary>
    Private Function getZoomIndex(ByVal n As Decimal) As Short
        Select Case n
            Case 5 : Return 1
            Case 2 : Return 2
            Case 1.5D : Return 3
            Case 1 : Return 4
            Case 0.75D : Return 5
            Case 0.5D : Return 6
            Case 0.25D : Return 7
            Case 0.1D : Return 8
        End Select
        Return 4
    End Function

    ''' <summary>
    ''' Sets the preview's page grid for the chosen layout, assigning only on change. It then
    ''' recomputes the highest sensible start page and refreshes the label.
    ''' </summary>
    Private Sub cboPageView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPageView1.SelectedIndexChanged
        Dim oPPV As PrintPreviewControl = PrintPreviewControl1
        Select Case CType(cboPageView1.SelectedIndex, frmPRINT_PREVIEW.ePageView)
            Case ePageView.OnePage
                If oPPV.Columns <> 1 Then oPPV.Columns = 1
                If oPPV.Rows <> 1 Then oPPV.Rows = 1
            Case ePageView.TwoPages
                If oPPV.Columns <> 2 Then oPPV.Columns = 2
                If oPPV.Rows <> 1 Then oPPV.Rows = 1
            Case ePageView.ThreePages
                If oPPV.Columns <> 3 Then oPPV.Columns = 3
                If oPPV.Rows <> 1 Then oPPV.Rows = 1
            Case ePageView.FourPages
                If oPPV.Columns <> 2 Then oPPV.Columns = 2
                If oPPV.Rows <> 2 Then oPPV.Rows = 2
            Case ePageView.SixPages
                If oPPV.Columns <> 3 Then oPPV.Columns = 3
                If oPPV.Rows <> 2 Then oPPV.Rows = 2
            Case ePageView.CustomPages
                If oPPV.Columns <> PgSettings.PreviewColoumns Then oPPV.Columns = PgSettings.PreviewColoumns
                If oPPV.Rows <> PgSettings.PreviewRows Then oPPV.Rows = PgSettings.PreviewRows
        End Select
        oPPV = Nothing

        ' With one page per view, the maximum is the page count with a floor of 1. Multi-page
        ' views use ValidLastPageCount instead.
        Dim n As Int32 = TotalPages
        n = Math.Max(n, 1)
        If cboPageView1.SelectedIndex > 0 Then n = ValidLastPageCount()
        If NumericUpDown1.Maximum <> n Then NumericUpDown1.Maximum = n
        PgDesc()
    End Sub

    ''' <summary>
    ''' Returns the last start page that still fills the grid as far as pages allow. With 10 pages:
    ''' FourPages gives 10-3=7 (pages 7-10), SixPages gives 10-4-1=5 (pages 5-10), and a 2 by 3
    ''' custom grid gives 10-5=5. OnePage returns the page count unchanged, and every multi-page
    ''' result has a floor of 1.
    ''' </summary>
    Private Function ValidLastPageCount() As Int32
        Dim n As Int32 = -1
        If NumericUpDown1.Value > -1 Then
            n = TotalPages
            Select Case CType(cboPageView1.SelectedIndex, frmPRINT_PREVIEW.ePageView)
                Case ePageView.OnePage
                Case ePageView.TwoPages To ePageView.FourPages
                    n = cboPageView1.SelectedIndex
                    n = Math.Max(TotalPages - n, 1)
                Case ePageView.SixPages
                    n = cboPageView1.SelectedIndex
                    n = Math.Max(TotalPages - n - 1, 1)
                Case ePageView.CustomPages
                    n = cboPageView1.SelectedIndex
                    n = Math.Max(TotalPages - (PgSettings.PreviewColoumns * PgSettings.PreviewRows - 1), 1)
            End Select
        End If
        Return n
    End Function

    ''' <summary>
    ''' Builds the page label as "first - last of total". With the spinner at 3, TwoPages and 10
    ''' pages, it reads "3 - 4 of 10". The last page is capped at the total.
    ''' </summary>
    Public Sub PgDesc()
        Label1.Text = ""
        Dim sNo As String = ""
        If NumericUpDown1.Value > -1 Then
            sNo = NumericUpDown1.Value.ToString.Trim
            Dim n As Int32
            Select Case CType(cboPageView1.SelectedIndex, frmPRINT_PREVIEW.ePageView)
                Case ePageView.OnePage
                Case ePageView.TwoPages To ePageView.FourPages
                    n = cboPageView1.SelectedIndex
                    n = CInt(NumericUpDown1.Value + n) : n = Math.Min(n, TotalPages)
                    sNo = sNo & " - " & n.ToString.Trim
                Case ePageView.SixPages
                    n = cboPageView1.SelectedIndex
                    n = CInt(NumericUpDown1.Value + n + 1) : n = Math.Min(n, TotalPages)
                    sNo = sNo & " - " & n.ToString.Trim
                Case ePageView.CustomPages
                    n = cboPageView1.SelectedIndex
                    n = CInt(NumericUpDown1.Value + (PgSettings.PreviewColoumns * PgSettings.PreviewRows) - 1) : n = Math.Min(n, TotalPages)
                    sNo = sNo & " - " & n.ToString.Trim
            End Select

            ' The total shown is the larger of the spinner maximum and the counted pages. In
            ' multi-page layouts the maximum is lowered by ValidLastPageCount, so the real count
            ' is shown instead.
            n = CInt(NumericUpDown1.Maximum) : n = Math.Max(n, TotalPages)
            Label1.Text = sNo & " of " & n.ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Handles the same navigation keys only when form-level preview is off, so one key press never
    ''' moves the page twice.
    ''' </summary>
    Private Sub NumericUpDown1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp
        If Not Me.KeyPreview Then
            If e.KeyValue = Keys.PageUp Then
                If NumericUpDown1.Value + 1 <= NumericUpDown1.Maximum Then NumericUpDown1.Value += 1
            ElseIf e.KeyValue = Keys.PageDown Then
                If NumericUpDown1.Value - 1 >= NumericUpDown1.Minimum Then NumericUpDown1.Value -= 1
            ElseIf e.KeyValue = Keys.End Then
                NumericUpDown1.Value = NumericUpDown1.Maximum
            ElseIf e.KeyValue = Keys.Home Then
                NumericUpDown1.Value = NumericUpDown1.Minimum
            End If
        End If
    End Sub

    ''' <summary>
    ''' StartPage is zero-based, so a spinner value of 1 shows the first page.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If NumericUpDown1.Value > -1 Then
            Dim oPPV As PrintPreviewControl = PrintPreviewControl1
            oPPV.StartPage = CInt(NumericUpDown1.Value - 1)
            Dim pd As PrintDocument = oPPV.Document
            pd = Nothing
            oPPV = Nothing
        End If
        PgDesc()
    End Sub

#End Region

#Region " frmPRINT_PREVIEW - Print DOS name "

    ''' <summary>
    ''' Prints the text report through the DOS/LPT route and always marks PgSettings.Printed before
    ''' closing.
    ''' </summary>
    Private Sub btnDOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDOS.Click
        Dim prnPrevPrinterSetByUser As String = ""
        ' When the user picks a printer, the previous LPT printer name is saved here and restored
        ' after printing, so the choice lasts for this print only.
        If ChkShowPrinter1.Checked AndAlso Reports.Printer.IsPrinterON() Then
            prnPrevPrinterSetByUser = Reports.Printer.LptPrinterName
            Dim dialog1 As New PrintDialog
            dialog1.PrinterSettings = PrintPreviewControl1.Document.PrinterSettings
            If dialog1.ShowDialog() = DialogResult.OK Then
                PrintPreviewControl1.Document.PrinterSettings = dialog1.PrinterSettings
                Reports.Printer.LptPrinterName = dialog1.PrinterSettings.PrinterName
            End If
            dialog1 = Nothing
        End If

        If Not IsEmpty(FilePath.ToString) Then
            Dim fPath As String = FilePath
            ' Every dot in the file name becomes "_x.", so "C:\rep\a.txt" is tried as "C:\rep\a_x.txt".
            ' The plain path is used when that file does not exist.
            fPath = HisabSys.Reports.PrintToTextFile.GetCopyFilePath(fPath)
            If Not IO.File.Exists(fPath) Then
                fPath = FilePath
            End If

            ' TextFile prints the resolved path, which may be the copy file, while TextAny always
            ' prints the plain FilePath.
            Select Case PrnRepoTypUsed
                Case etPrnRepoTypUsed.TextFile
                    Reports.TextFile.PrintDos(fPath, False)
                Case etPrnRepoTypUsed.TextAny
                    Reports.TextAny.PrintDos(FilePath)
            End Select
        End If

        If ChkShowPrinter1.Checked AndAlso prnPrevPrinterSetByUser.ToString.Length > 0 Then
            Reports.Printer.LptPrinterName = prnPrevPrinterSetByUser
        End If

        If PgSettings.ClosePreviewAfterPrint Then
        End If
        PgSettings.Printed = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends the report file straight to lpt1 with the shell TYPE command, preferring the copy file
    ''' when it exists, then closes the form.
    ''' </summary>
    Private Sub lnkDos_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDos.LinkClicked
        Dim dosCmdPrintExt As String = ""
        If FilePath.ToString.Length > 0 Then
            Dim fPath As String = FilePath
            fPath = HisabSys.Reports.PrintToTextFile.GetCopyFilePath(fPath)
            If Not IO.File.Exists(fPath) Then
                fPath = FilePath
            End If

            oLIB.Systems.RunCMD("TYPE """ & fPath & """>lpt1: ", True, True, True)
        End If

        If PgSettings.ClosePreviewAfterPrint Then
        End If
        Me.Close()
    End Sub

#End Region

#Region " frmPRINT_PREVIEW - Print Page Count "

    ''' <summary>
    ''' Page count from the most recent preview render, zero before any render has finished.
    ''' </summary>
    Public ReadOnly Property TotalPages() As Int32
        Get
            Return (noOfPages)
        End Get
    End Property

    Private Sub pd_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        noOfPages = 0
    End Sub

    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        noOfPages += 1
    End Sub

    ''' <summary>
    ''' Runs when a render finishes. It sets the spinner maximum the same way as
    ''' cboPageView1_SelectedIndexChanged, then marks the render done so the grid can be built.
    ''' </summary>
    Private Sub pd_EndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Dim n As Int32 = Math.Max(noOfPages, 1)
        If cboPageView1.SelectedIndex > 0 Then n = ValidLastPageCount()
        NumericUpDown1.Maximum = n
        PgDesc()
        bEndPrint = True
        ' Opens the grid view once, after the first render, when the caller asked for it and the
        ' box is not already ticked.
        If bDvgChkInit Then
            If Not chkDvg.Checked Then
                chkDvg.Checked = bDvgChkInit
                bDvgChkInit = False
            End If
        End If
    End Sub

#End Region

#Region " frmPRINT_PREVIEW - Print Page Count "

    ''' <summary>
    ''' Builds the grid on first use, then switches between it and the preview. Because Dvg_Create
    ''' waits for bEndPrint, ticking the box before a render finishes shows an empty grid.
    ''' </summary>
    Private Sub chkDvg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDvg.CheckedChanged
        Dvg_Create()
        If chkDvg.Checked Then
            chkDvg.Text = "D&VG"
            With Panel2
                Dim w, h, x, y As Int32
                ' The panel is as wide as the paper plus its left margin and 100 pixels shorter
                ' than the screen work area. It is centred in the right split panel; for example,
                ' a width of 850 in a 1050-pixel panel gives x = 100.
                w = CInt(PgSettings.PaperCurrent.Width + PgSettings.Margins.Left)
                h = CInt(SystemData.Master.ScreenWorkArea.Height - 100)
                .Size = New System.Drawing.Size(w, h)
                x = CInt((SplitContainer1.Panel2.Width - w) / 2)
                y = CInt((SplitContainer1.Panel2.Height - h) / 2)
                .Location = New System.Drawing.Point(x, y)
                SplitContainer1.Panel2.BackColor = PrintPreviewControl1.BackColor
                .Visible = True
            End With
            PrintPreviewControl1.Visible = False
        Else
            chkDvg.Text = "Pre&view"
            Panel2.Visible = False
            PrintPreviewControl1.Visible = True
        End If

        ' Zoom, layout and page controls only affect the preview, so they are hidden while the
        ' grid is shown.
        cboZoom1.Visible = PrintPreviewControl1.Visible
        cboPageView1.Visible = PrintPreviewControl1.Visible
        NumericUpDown1.Visible = PrintPreviewControl1.Visible
        LblAdv1.Visible = NumericUpDown1.Visible
        Label1.Visible = NumericUpDown1.Visible
    End Sub

    ''' <summary>
    ''' Fills tDosDVG once, after a render has finished. The first branch copies from oDVG; the
    ''' second reads FilePath line by line.
    ''' </summary>
    Private Sub Dvg_Create()
        ' All three conditions must hold: a source grid exists, the grid is not yet built, and a
        ' render has ended.
        If oDVG Is Nothing = False _
        AndAlso Not bDvgCreated _
        And bEndPrint Then
            With tDosDVG
                .ReadOnly = True
                .ColumnHeadersVisible = False
                .RowHeadersVisible = False
                .ColumnCount = 1

                .Dock = DockStyle.Fill
                .Font = PgSettings.printFont
                .GridDisplay = eGridDisplay.None
                .MultiSelect = False
                .AllowUserToResizeRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToDeleteRows = False
                .AllowUserToAddRows = False
            End With

            ' Copies each source row's first cell along with its row font and back colour, so the
            ' grid keeps the source row styling.
            For Each oDVGR As System.Windows.Forms.DataGridViewRow In oDVG.Rows
                tDosDVG.Rows.Add(oDVGR.Cells.Item(0).Value)
                With tDosDVG.Rows(tDosDVG.RowCount - 1).DefaultCellStyle
                    .Font = oDVGR.DefaultCellStyle.Font
                    .BackColor = oDVGR.DefaultCellStyle.BackColor
                End With
            Next
            With tDosDVG
                .AutoResizeColumns()
            End With



            bDvgCreated = True


        ElseIf Not bDvgCreated And bEndPrint Then

            ' Uses the same copy-file preference as the DOS print buttons.
            If FilePath.ToString.Length > 0 Then
                Dim fPath As String = FilePath
                fPath = HisabSys.Reports.PrintToTextFile.GetCopyFilePath(fPath)
                If Not IO.File.Exists(fPath) Then fPath = FilePath
                If IO.File.Exists(fPath) Then
                    With tDosDVG
                        .ReadOnly = True
                        .ColumnHeadersVisible = False
                        .RowHeadersVisible = False
                        .ColumnCount = 1

                        ' The single column takes the paper width, so lines wrap or clip as they
                        ' would on the page.
                        .Columns(0).Width = PgSettings.PaperCurrent.Width
                        .BackgroundColor = Color.White
                        Panel2.BackColor = Color.White


                        .Font = PgSettings.printFont
                        .GridDisplay = eGridDisplay.None
                        .MultiSelect = False
                        .AllowUserToResizeRows = False
                        .AllowUserToResizeColumns = False
                        .AllowUserToDeleteRows = False
                        .AllowUserToAddRows = False
                    End With

                    Try
                        tDosDVG.Rows.Clear()
                        ' An already open reader is reused; otherwise the file is opened here and
                        ' closed once reading ends.
                        If streamToPrint Is Nothing Then streamToPrint = New IO.StreamReader(fPath)
                        Dim line As String = Nothing
                        Dim w As Int32 = 0
                        Do
                            line = streamToPrint.ReadLine()
                            w = CInt(IIf(w < TextRenderer.MeasureText(line, PgSettings.printFont).Width, TextRenderer.MeasureText(line, PgSettings.printFont).Width, w))
                            ' ReadLine returns Nothing at the end of the file, which ends the
                            ' loop.
                            If line Is Nothing Then Exit Do
                            ' Each line goes through Reports.DOS.RemoveEscChars before it becomes
                            ' a grid row.
                            line = Reports.DOS.RemoveEscChars(line)
                            tDosDVG.Rows.Add(line)
                        Loop

                        streamToPrint.Close()
                        streamToPrint = Nothing

                        With tDosDVG
                        End With
                    Catch ex As Exception
                        ' On any read error the reader is closed, and rows already added stay in
                        ' the grid.
                        If streamToPrint IsNot Nothing Then streamToPrint.Close()
                        streamToPrint = Nothing
                    End Try
                End If
                ' Marked as built even when no file was found, so a later toggle does not try
                ' again.
                bDvgCreated = True
            End If
        End If
    End Sub

#End Region

#Region " Excel Link Print "

    ''' <summary>
    ''' Excel export is offered only for WinTable reports that supplied a table printer object.
    ''' </summary>
    Private Sub lnkExcel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkExcel.LinkClicked
        If PrnRepoTypUsed = etPrnRepoTypUsed.WinTable Then
            If pdPRINTER IsNot Nothing Then
                pdPRINTER.WinTableRef.ToExcel()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
