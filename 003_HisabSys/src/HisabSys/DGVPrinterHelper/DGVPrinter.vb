' Prints or previews a DataGridView as a paged table. MakeDocument snapshots the grid's visible,
' non-skipped columns in display order and its visible rows into fields, then returns a
' PrintDocument wired to OnBeginPrint and OnPrintPage. Print, PrintPreview and PreviewCustom each
' call it, can show a PrintDialog first, then print or preview the document. OnPrintPage draws the
' header, column headers and as many rows as fit above the reserved footer band, then the footer
' and page number, and advances the shared nextRow cursor until no rows remain. When totals are
' shown, OnBeginPrint first runs OnPrintPage on a scratch bitmap to count the pages, then resets
' the cursor.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace HisabSys.DGVPrinterHelper
''' <summary>
''' Prints a DataGridView: title, subtitle, column headers and rows page by page, with a footer
''' and page numbers. Print sends it to the printer, PrintPreview and PreviewCustom show it first.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class DGVPrinter

    ''' <summary>
    ''' OnPrintPage tests only Porportional; CellWidth and ColumnWidth both keep the grid's widths,
    ''' shrinking them only when the table is wider than the page.
    ''' </summary>
    Public Enum ColumnWidthSetting
        CellWidth
        ColumnWidth
        Porportional
    End Enum

    ''' <summary>
    ''' CellHeight prints each row at the grid row's own height; DataHeight uses the height of "Xg"
    ''' in the cell font plus 4.
    ''' </summary>
    Public Enum RowHeightSetting
        DataHeight
        CellHeight
    End Enum

    ''' <summary>
    ''' Only Center and Right move the table; NotSet and Left both start it at the left margin.
    ''' </summary>
    Public Enum Alignment
        NotSet
        Left
        Right
        Center
    End Enum

    ''' <summary>
    ''' Raised for each data cell before default drawing, including during the page-counting pass; a
    ''' handler that sets Handled suppresses the fill, border and text of that cell.
    ''' </summary>
    Public Event OwnerDraw As CellOwnerDrawEventHandler

#Region "Options"
    Public Property Title As String
    Public Property TitleFont As Font = New Font("Tahoma", 18.0F, FontStyle.Bold)
    Public Property TitleColor As Color = Color.Black
    Public Property TitleAlignment As StringAlignment = StringAlignment.Center
    Public Property TitleFormatFlags As StringFormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
    ''' <summary>
    ''' When set, MakeFormat returns this format unchanged, so TitleAlignment and TitleFormatFlags
    ''' are ignored.
    ''' </summary>
    Public Property TitleFormat As StringFormat
    ''' <summary>
    ''' Gap added below the title's measured height; it is not added when Title is empty.
    ''' </summary>
    Public Property TitleSpacing As Single

    Public Property SubTitle As String
    Public Property SubTitleFont As Font = New Font("Tahoma", 12.0F, FontStyle.Bold)
    Public Property SubTitleColor As Color = Color.Black
    Public Property SubTitleAlignment As StringAlignment = StringAlignment.Center
    Public Property SubTitleFormatFlags As StringFormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
    Public Property SubTitleFormat As StringFormat
    Public Property SubTitleSpacing As Single

    Public Property Footer As String
    Public Property FooterFont As Font = New Font("Tahoma", 10.0F, FontStyle.Bold)
    Public Property FooterColor As Color = Color.Black
    Public Property FooterAlignment As StringAlignment = StringAlignment.Center
    Public Property FooterFormatFlags As StringFormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
    Public Property FooterFormat As StringFormat
    Public Property FooterSpacing As Single

    Public Property PageNumbers As Boolean = True
    Public Property PageNumberFont As Font = New Font("Tahoma", 8.0F)
    Public Property PageNumberColor As Color = Color.Black
    Public Property PageNumberAlignment As StringAlignment = StringAlignment.Far
    Public Property PageNumberFormatFlags As StringFormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
    Public Property PageNumberFormat As StringFormat
    ''' <summary>
    ''' True puts the page number above the title, but only while PrintHeader is True; False puts it
    ''' below the footer.
    ''' </summary>
    Public Property PageNumberInHeader As Boolean
    Public Property PageNumberOnSeparateLine As Boolean
    ''' <summary>
    ''' True triggers the counting pass in OnBeginPrint so PageNumberText can add the total.
    ''' </summary>
    Public Property ShowTotalPageNumber As Boolean
    Public Property PageText As String = "Page "
    Public Property PageSeparator As String = " of "
    Public Property PartText As String = " - Part "

    Public Property HeaderBackColor As Color = Color.LightGray
    Public Property HeaderForeColor As Color = Color.Black
    ''' <summary>
    ''' True uses HeaderBackColor and HeaderForeColor; False uses the colors of the grid's
    ''' ColumnHeadersDefaultCellStyle.
    ''' </summary>
    Public Property HeaderColorCustom As Boolean
    Public Property HeaderCellAlignment As StringAlignment = StringAlignment.Near
    Public Property HeaderCellFormatFlags As StringFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
    Public Property CellAlignment As StringAlignment = StringAlignment.Near
    Public Property CellFormatFlags As StringFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip

    Public Property ColumnWidth As ColumnWidthSetting = ColumnWidthSetting.CellWidth
    Public Property RowHeight As RowHeightSetting = RowHeightSetting.DataHeight
    Public Property TableAlignment As Alignment = Alignment.NotSet
    Public Property PorportionalColumns As Boolean
    Public Property KeepRowsTogether As Boolean = True
    Public Property PrintHeader As Boolean = True
    Public Property PrintFooter As Boolean = True
    ''' <summary>
    ''' Nothing counts as True; column headers also need the grid's ColumnHeadersVisible.
    ''' </summary>
    Public Property PrintColumnHeaders As Boolean?
    Public Property PrintRowHeaders As Boolean?
    Public Property RowHeaderCellDefaultText As String = vbTab
    Public Property RowHeaderCellStyle As DataGridViewCellStyle
    ''' <summary>
    ''' Comma-separated column Names, trimmed and compared without case; for example " id ,Notes"
    ''' skips columns named ID and notes.
    ''' </summary>
    Public Property SkipColumns As String = ""
    Public Property PrintSummary As Boolean
    Public Property SummryPanel As Control

    Public Property DocName As String
    Public Property PrinterName As String
    ''' <summary>
    ''' Margins takes left, right, top, bottom in hundredths of an inch, so 0.6 inch at the sides
    ''' and 0.4 inch at top and bottom.
    ''' </summary>
    Public Property PrintMargins As Margins = New Margins(60, 60, 40, 40)
    Public Property Owner As Form
    ''' <summary>
    ''' When set, PrintPreview reuses this dialog and leaves it open for reuse; when Nothing it
    ''' creates and disposes its own.
    ''' </summary>
    Public Property PreviewDialog As PrintPreviewDialog
    Public Property PreviewDialogIcon As Icon
    Public Property PreviewPages As ePreviewPages = ePreviewPages.OnePage
    Public Property PreviewZoom As ePreviewZoom = ePreviewZoom.z100
    ''' <summary>
    ''' Read only by PreviewCustom; PrintPreview uses PreviewZoom instead.
    ''' </summary>
    Public Property PrintPreviewZoom As Double = 1.0
#End Region

#Region "Print state"
    ''' <summary>
    ''' Set by MakeDocument; OnPrintPage reads the default fonts and header styles from it.
    ''' </summary>
    Private grid As DataGridView
    ''' <summary>
    ''' Filled once per MakeDocument, so columns hidden or reordered afterwards do not change a
    ''' document already made.
    ''' </summary>
    Private printColumns As List(Of DataGridViewColumn)
    Private printRows As List(Of DataGridViewRow)
    ''' <summary>
    ''' Index into printRows of the first row not yet printed; it carries over between PrintPage
    ''' calls, which is how pages continue.
    ''' </summary>
    Private nextRow As Integer
    ''' <summary>
    ''' Incremented at the start of each page, so after a full pass it equals the page count.
    ''' </summary>
    Private pageNo As Integer
    ''' <summary>
    ''' Stays zero until counted; PageNumberText omits the total while it is zero.
    ''' </summary>
    Private totalPages As Integer
    ''' <summary>
    ''' True only while the counting pass runs.
    ''' </summary>
    Private countingPages As Boolean
#End Region

    ''' <summary>
    ''' Cancelling the dialog returns early; the Using blocks still dispose the dialog and the
    ''' document.
    ''' </summary>
    Public Sub Print(ByVal dgv As DataGridView, Optional ByVal bPrintDialog As Boolean = False)
        Using pd As PrintDocument = MakeDocument(dgv)
            If bPrintDialog Then
                Using dlg As New PrintDialog With {.Document = pd, .UseEXDialog = True, .AllowSomePages = True}
                    If dlg.ShowDialog(Owner) <> DialogResult.OK Then Return
                End Using
            End If
            pd.Print()
        End Using
    End Sub

    Public Sub PrintPreview(ByVal dgv As DataGridView, Optional ByVal bPrintDialog As Boolean = False)
        Using pd As PrintDocument = MakeDocument(dgv)
            If bPrintDialog Then
                Using dlg As New PrintDialog With {.Document = pd, .UseEXDialog = True, .AllowSomePages = True}
                    If dlg.ShowDialog(Owner) <> DialogResult.OK Then Return
                End Using
            End If
            ' Uses the caller's dialog when one is set, otherwise a new one disposed below.
            Dim dlgPreview As PrintPreviewDialog = If(PreviewDialog, New PrintPreviewDialog)
            dlgPreview.Document = pd
            If PreviewDialogIcon IsNot Nothing Then dlgPreview.Icon = PreviewDialogIcon
            dlgPreview.PrintPreviewControl.Zoom = ZoomOf(PreviewZoom)
            dlgPreview.PrintPreviewControl.Columns = PagesOf(PreviewPages)
            dlgPreview.WindowState = FormWindowState.Maximized
            dlgPreview.ShowDialog(Owner)
            ' Only a dialog created here is disposed, so a caller-supplied PreviewDialog survives
            ' for later previews.
            If PreviewDialog Is Nothing Then dlgPreview.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Same dialog handling as PrintPreview, but the document goes to
    ''' Reports.PrintBase.FastPreviewer with WinTitle, and the returned dialog is zoomed by
    ''' PrintPreviewZoom.
    ''' </summary>
    Public Sub PreviewCustom(ByVal dgv As DataGridView, Optional ByVal bPrintDialog As Boolean = False, Optional ByVal WinTitle As String = "Preview")
        Using pd As PrintDocument = MakeDocument(dgv)
            If bPrintDialog Then
                Using dlg As New PrintDialog With {.Document = pd, .UseEXDialog = True, .AllowSomePages = True}
                    If dlg.ShowDialog(Owner) <> DialogResult.OK Then Return
                End Using
            End If
            Using dlgPreview As CoolPrintPreviewDialog = Reports.PrintBase.FastPreviewer(WinTitle, pd, Nothing)
                dlgPreview._preview.Zoom = PrintPreviewZoom
                dlgPreview.ShowDialog(Owner)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Maps the zoom choice to a factor, for example z150 to 1.5; z100 and any unlisted value give
    ''' 1.0.
    ''' </summary>
    Private Shared Function ZoomOf(ByVal z As ePreviewZoom) As Double
        Select Case z
            Case ePreviewZoom.z500 : Return 5.0
            Case ePreviewZoom.z200 : Return 2.0
            Case ePreviewZoom.z150 : Return 1.5
            Case ePreviewZoom.z75 : Return 0.75
            Case ePreviewZoom.z50 : Return 0.5
            Case ePreviewZoom.z25 : Return 0.25
            Case ePreviewZoom.z10 : Return 0.1
            Case Else : Return 1.0
        End Select
    End Function

    ''' <summary>
    ''' Number of pages shown side by side; OnePage and any unlisted value give 1.
    ''' </summary>
    Private Shared Function PagesOf(ByVal p As ePreviewPages) As Integer
        Select Case p
            Case ePreviewPages.TwoPages : Return 2
            Case ePreviewPages.ThreePages : Return 3
            Case ePreviewPages.FourPages : Return 4
            Case ePreviewPages.SixPages : Return 6
            Case Else : Return 1
        End Select
    End Function

    ''' <summary>
    ''' Must run before printing because the handlers read grid, printColumns and printRows; each
    ''' call replaces these fields on this instance.
    ''' </summary>
    Private Function MakeDocument(ByVal dgv As DataGridView) As PrintDocument
        grid = dgv
        Dim skip As New List(Of String)
        ' A Nothing SkipColumns is treated as empty, and blank entries such as those from ",," are
        ' dropped.
        For Each s As String In If(SkipColumns, "").Split(","c)
            If s.Trim.Length > 0 Then skip.Add(s.Trim.ToUpperInvariant)
        Next
        printColumns = New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In dgv.Columns
            If col.Visible AndAlso Not skip.Contains(col.Name.ToUpperInvariant) Then printColumns.Add(col)
        Next
        ' Sorting by DisplayIndex prints columns in the order the user sees, not their order in
        ' the collection.
        printColumns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        printRows = New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In dgv.Rows
            ' The grid's blank new-row placeholder is never printed.
            If r.Visible AndAlso Not r.IsNewRow Then printRows.Add(r)
        Next

        Dim pd As New PrintDocument
        ' Falls back from DocName to Title to the grid's Name; only Nothing triggers a fallback,
        ' so an empty DocName is used as is.
        pd.DocumentName = If(DocName, If(Title, dgv.Name))
        ' An empty or Nothing PrinterName keeps the default printer.
        If Not String.IsNullOrEmpty(PrinterName) Then pd.PrinterSettings.PrinterName = PrinterName
        If PrintMargins IsNot Nothing Then pd.DefaultPageSettings.Margins = PrintMargins
        AddHandler pd.BeginPrint, AddressOf OnBeginPrint
        AddHandler pd.PrintPage, AddressOf OnPrintPage
        Return pd
    End Function

    Private Sub OnBeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        ' Resetting here makes each run, such as a preview followed by a print, start again at the
        ' first row and page 1.
        nextRow = 0
        pageNo = 0
        If ShowTotalPageNumber AndAlso Not countingPages Then
            ' Lays the pages out once on a scratch bitmap to learn their number.
            countingPages = True
            Dim pd As PrintDocument = DirectCast(sender, PrintDocument)
            Using bmp As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Dim bounds As Rectangle = pd.DefaultPageSettings.Bounds
                    ' Page bounds minus margins; for example an 850 x 1100 page with the default
                    ' margins gives a rectangle at (60, 40) sized 730 x 1020.
                    Dim margin As Rectangle = New Rectangle(pd.DefaultPageSettings.Margins.Left, pd.DefaultPageSettings.Margins.Top, _
                        bounds.Width - pd.DefaultPageSettings.Margins.Left - pd.DefaultPageSettings.Margins.Right, _
                        bounds.Height - pd.DefaultPageSettings.Margins.Top - pd.DefaultPageSettings.Margins.Bottom)
                    Dim more As Boolean = True
                    ' Lays out page after page until OnPrintPage reports no more rows.
                    While more
                        Dim pe As New PrintPageEventArgs(g, margin, bounds, pd.DefaultPageSettings)
                        OnPrintPage(sender, pe)
                        more = pe.HasMorePages
                    End While
                End Using
            End Using
            totalPages = pageNo
            ' The counting pass consumed all rows, so the cursor and page number are reset before
            ' the real pages.
            nextRow = 0
            pageNo = 0
            countingPages = False
        End If
    End Sub

    ''' <summary>
    ''' Given formats are returned unchanged; otherwise a new one centres text vertically and trims
    ''' overflow with an ellipsis.
    ''' </summary>
    Private Function MakeFormat(ByVal given As StringFormat, ByVal align As StringAlignment, ByVal flags As StringFormatFlags) As StringFormat
        If given IsNot Nothing Then Return given
        Return New StringFormat(flags) With {.Alignment = align, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
    End Function

    ''' <summary>
    ''' Measures the text at the area's width, draws it at y, and returns the next y; for example y
    ''' 40, height 29 and spacing 5 give 74. Empty text returns y unchanged with no spacing.
    ''' </summary>
    Private Function DrawText(ByVal g As Graphics, ByVal text As String, ByVal fnt As Font, ByVal colo As Color, ByVal fmt As StringFormat, ByVal area As RectangleF, ByVal y As Single, ByVal spacing As Single) As Single
        If String.IsNullOrEmpty(text) Then Return y
        Dim h As Single = g.MeasureString(text, fnt, CInt(area.Width), fmt).Height
        Using br As New SolidBrush(colo)
            g.DrawString(text, fnt, br, New RectangleF(area.Left, y, area.Width, h), fmt)
        End Using
        Return y + h + spacing
    End Function

    ''' <summary>
    ''' For example page 2 of 5 gives "Page 2 of 5", or "Page 2" while totals are off or uncounted.
    ''' </summary>
    Private Function PageNumberText() As String
        Dim s As String = PageText & pageNo.ToString
        If ShowTotalPageNumber AndAlso totalPages > 0 Then s &= PageSeparator & totalPages.ToString
        Return s
    End Function

    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim area As RectangleF = e.MarginBounds
        Dim y As Single = area.Top
        ' OnBeginPrint sets pageNo to 0, so the first page is numbered 1.
        pageNo += 1

        If PrintHeader Then
            If PageNumbers AndAlso PageNumberInHeader Then
                y = DrawText(g, PageNumberText(), PageNumberFont, PageNumberColor, MakeFormat(PageNumberFormat, PageNumberAlignment, PageNumberFormatFlags), area, y, 0)
            End If
            y = DrawText(g, Title, TitleFont, TitleColor, MakeFormat(TitleFormat, TitleAlignment, TitleFormatFlags), area, y, TitleSpacing)
            y = DrawText(g, SubTitle, SubTitleFont, SubTitleColor, MakeFormat(SubTitleFormat, SubTitleAlignment, SubTitleFormatFlags), area, y, SubTitleSpacing)
        End If

        Dim footerHeight As Single = 0
        ' Reserves room for the footer text and its spacing, plus one line of the page-number font
        ' when the number goes at the bottom; rows stop above this band.
        If PrintFooter AndAlso Not String.IsNullOrEmpty(Footer) Then footerHeight += g.MeasureString(Footer, FooterFont).Height + FooterSpacing
        If PageNumbers AndAlso Not PageNumberInHeader Then footerHeight += g.MeasureString(PageText, PageNumberFont).Height
        Dim bottom As Single = area.Bottom - footerHeight

        ' Column widths: the grid's own, scaled down to the page (or always, when proportional).
        Dim widths As New List(Of Single)
        Dim total As Single = 0
        For Each col As DataGridViewColumn In printColumns
            widths.Add(col.Width)
            total += col.Width
        Next
        Dim scale As Single = 1
        ' For example columns of 300 and 500 on a 730 wide area give scale 0.9125; proportional
        ' mode also stretches a narrow table, such as 500 wide to scale 1.46.
        If total > 0 AndAlso (PorportionalColumns OrElse ColumnWidth = ColumnWidthSetting.Porportional OrElse total > area.Width) Then scale = area.Width / total
        Dim tableWidth As Single = total * scale
        Dim left As Single = area.Left
        ' For example margin left 60, width 730 and a 500 wide table start the table at 175.
        If TableAlignment = Alignment.Center Then left = area.Left + (area.Width - tableWidth) / 2
        If TableAlignment = Alignment.Right Then left = area.Right - tableWidth

        Dim font As Font = If(grid.DefaultCellStyle.Font, grid.Font)
        Dim cellFmt As StringFormat = MakeFormat(Nothing, CellAlignment, CellFormatFlags)
        Using pen As New Pen(Color.Gray)
            If PrintColumnHeaders.GetValueOrDefault(True) AndAlso grid.ColumnHeadersVisible Then
                Dim hFont As Font = If(grid.ColumnHeadersDefaultCellStyle.Font, font)
                Dim hFmt As StringFormat = MakeFormat(Nothing, HeaderCellAlignment, HeaderCellFormatFlags)
                ' Header height is the larger of the grid's ColumnHeadersHeight and the header
                ' font's text height plus 4.
                Dim hh As Single = Math.Max(g.MeasureString("Xg", hFont).Height + 4, grid.ColumnHeadersHeight)
                Dim x As Single = left
                Using back As New SolidBrush(If(HeaderColorCustom, HeaderBackColor, grid.ColumnHeadersDefaultCellStyle.BackColor)), _
                      fore As New SolidBrush(If(HeaderColorCustom, HeaderForeColor, grid.ColumnHeadersDefaultCellStyle.ForeColor))
                    For i As Integer = 0 To printColumns.Count - 1
                        Dim r As New RectangleF(x, y, widths(i) * scale, hh)
                        g.FillRectangle(back, r)
                        g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                        g.DrawString(printColumns(i).HeaderText, hFont, fore, r, hFmt)
                        x += r.Width
                    Next
                End Using
                ' This block runs on each page, so the column headers repeat at the top of every
                ' page's table.
                y += hh
            End If

            While nextRow < printRows.Count
                Dim row As DataGridViewRow = printRows(nextRow)
                Dim rh As Single = If(RowHeight = RowHeightSetting.CellHeight, row.Height, g.MeasureString("Xg", font).Height + 4)
                ' A row that would cross the footer band ends the page, unless y is still at the
                ' top margin, in which case it is drawn even if it overruns.
                If y + rh > bottom AndAlso y > area.Top Then Exit While
                Dim x As Single = left
                For i As Integer = 0 To printColumns.Count - 1
                    ' Index is the column's position in the grid's collection, which can differ
                    ' from its printed position after the DisplayIndex sort.
                    Dim cell As DataGridViewCell = row.Cells(printColumns(i).Index)
                    Dim r As New RectangleF(x, y, widths(i) * scale, rh)
                    Dim style As DataGridViewCellStyle = cell.InheritedStyle
                    Dim ev As New DGVCellDrawingEventArgs(g, r, style, row.Index, printColumns(i).Index)
                    RaiseEvent OwnerDraw(Me, ev)
                    If Not ev.Handled Then
                        ' White or empty backgrounds are left unfilled so the paper stays white.
                        If style.BackColor <> Color.Empty AndAlso style.BackColor <> Color.White Then
                            Using bb As New SolidBrush(style.BackColor)
                                g.FillRectangle(bb, r)
                            End Using
                        End If
                        g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                        Using fb As New SolidBrush(If(style.ForeColor.IsEmpty, Color.Black, style.ForeColor))
                            ' FormattedValue carries the grid's own formatting; the cell style's
                            ' font wins over the grid default.
                            g.DrawString(Convert.ToString(cell.FormattedValue), If(style.Font, font), fb, r, cellFmt)
                        End Using
                    End If
                    x += r.Width
                Next
                y += rh
                ' The cursor advances only after a whole row is drawn, so a row is never split
                ' across pages.
                nextRow += 1
            End While
        End Using

        Dim fy As Single = bottom
        ' The footer sits at the fixed band start plus FooterSpacing, not directly under the last
        ' row.
        If PrintFooter Then fy = DrawText(g, Footer, FooterFont, FooterColor, MakeFormat(FooterFormat, FooterAlignment, FooterFormatFlags), area, fy + FooterSpacing, 0)
        If PageNumbers AndAlso Not PageNumberInHeader Then
            ' Drawn under the footer, or at the band start when there is no footer text.
            DrawText(g, PageNumberText(), PageNumberFont, PageNumberColor, MakeFormat(PageNumberFormat, PageNumberAlignment, PageNumberFormatFlags), area, fy, 0)
        End If

        ' More pages remain while any row is unprinted.
        e.HasMorePages = nextRow < printRows.Count
    End Sub

    ''' <summary>
    ''' Puts the default print settings back into the options form.
    ''' </summary>
    Public Shared Sub reset(ByVal frm As frmDGVPrintOptions)
        ' A fresh instance supplies the values of the property initializers, so the form shows the
        ' built-in defaults.
        Dim d As New DGVPrinter
        With frm
            .TxtBoxNum2.Text = d.PrintMargins.Left.ToString
            .TxtBoxNum3.Text = d.PrintMargins.Right.ToString
            .TxtBoxNum4.Text = d.PrintMargins.Top.ToString
            .TxtBoxNum5.Text = d.PrintMargins.Bottom.ToString
            .RadioButton1.Checked = True
            .chkPrintHeader.Checked = d.PrintHeader
            .ChkBox1.Checked = d.PrintFooter
            .ChkBox2.Checked = d.PrintSummary
            .ChkBox3.Checked = d.KeepRowsTogether
            .ChkBox4.Checked = d.HeaderColorCustom
            .ChkBox5.Checked = d.PageNumbers
            .ChkBox6.Checked = d.PageNumberInHeader
            .ChkBox7.Checked = d.PageNumberOnSeparateLine
            .ChkBox8.Checked = d.ShowTotalPageNumber
            .ChkBox12.Checked = d.PorportionalColumns
            ' Nothing maps to True for column headers and False for row headers.
            .ChkBox10.Checked = d.PrintColumnHeaders.GetValueOrDefault(True)
            .ChkBox11.Checked = d.PrintRowHeaders.GetValueOrDefault(False)
            .TextBox1.Text = d.SkipColumns
            .TextBox2.Text = d.Title
            .TextBox3.Text = d.SubTitle
            .TextBox7.Text = d.Footer
            .TextBox4.Text = d.PageText
            .TextBox5.Text = d.PageSeparator
            .TextBox6.Text = d.PartText
            .TxtBoxNum1.Text = d.TitleSpacing.ToString
            .TxtBoxNum6.Text = d.SubTitleSpacing.ToString
            .TxtBoxNum7.Text = d.FooterSpacing.ToString
            ShowFont(.LabelSp1, .LabelSp2, d.TitleFont)
            ShowFont(.LabelSp3, .LabelSp4, d.SubTitleFont)
            ShowFont(.LabelSp12, .LabelSp10, d.PageNumberFont)
            ShowFont(.LabelSp18, .LabelSp17, d.FooterFont)
            .LabelSp5.BackColor = d.TitleColor
            .LabelSp6.BackColor = d.SubTitleColor
            .LabelSp9.BackColor = d.PageNumberColor
            .LabelSp16.BackColor = d.FooterColor
            .LabelSp14.BackColor = d.HeaderForeColor
            .LabelSp13.BackColor = d.HeaderBackColor
            .ChkBox4.ForeColor = d.HeaderForeColor
            .ChkBox4.BackColor = d.HeaderBackColor
            .PreviewPageNumText()
            .previewPict()
        End With
    End Sub

    Private Shared Sub ShowFont(ByVal sample As Control, ByVal desc As Control, ByVal fnt As Font)
        sample.Font = fnt
        ' For example an 18 point bold Tahoma shows as "Tahoma, 18, Bold".
        desc.Text = fnt.Name & ", " & fnt.Size.ToString & ", " & fnt.Style.ToString
    End Sub

    Public Overrides Function ToString() As String
        ' Shown by the expandable property grid entry; falls back to a placeholder when Title is
        ' Nothing.
        Return If(Title, "(Print options)")
    End Function
End Class
End Namespace
