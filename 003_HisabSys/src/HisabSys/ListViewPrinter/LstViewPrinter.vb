' Prints a list view as a paged table through a PrintDocument. MakeDocument snapshots the visible
' columns and the list into instance fields and wires the BeginPrint and PrintPage handlers. Each
' OnPrintPage call draws the headers, then rows from nextItem on until the page is full, then the
' page number, and asks for another page while items remain. Preview and PreviewCustom wrap that
' document in a preview dialog, optionally showing the printer dialog first. Because the fields
' are shared, one instance serves one document at a time.
Imports System.Drawing.Printing

Namespace HisabSys.ListViewPrinter

''' <summary>
''' Prints a LstView as a table: its column headers and items page by page, with page numbers.
''' Zoom and grid lines come from the list's PreviewOptions. Preview shows the plain preview
''' window, PreviewCustom the fast previewer with a title.
''' </summary>
Public Class LstViewPrinter

    Private lv As HisabSys.Controls.LstView
    Private columns As List(Of ColumnHeader)
    ''' <summary>
    ''' The position in lv.Items where the next page starts. It carries over between PrintPage calls
    ''' and is reset by BeginPrint.
    ''' </summary>
    Private nextItem As Integer
    Private pageNo As Integer

    Public Sub Preview(ByVal lstView As HisabSys.Controls.LstView, Optional ByVal bPrintDialog As Boolean = False)
        Using pd As PrintDocument = MakeDocument(lstView)
            ' Cancelling the printer dialog ends the call with no preview shown.
            If bPrintDialog AndAlso Not AskPrinter(pd) Then Return
            Using dlg As New PrintPreviewDialog
                dlg.Document = pd
                dlg.WindowState = FormWindowState.Maximized
                ' Auto lets the preview control fit the page to the window. Every other setting
                ' uses a fixed factor from ZoomOf.
                If lstView.PreviewOptions.PreviewZoom = ePreviewZoom.Auto Then
                    dlg.PrintPreviewControl.AutoZoom = True
                Else
                    dlg.PrintPreviewControl.Zoom = ZoomOf(lstView.PreviewOptions.PreviewZoom)
                End If
                dlg.ShowDialog(lstView.FindForm)
            End Using
        End Using
    End Sub

    Public Sub PreviewCustom(ByVal lstView As HisabSys.Controls.LstView, Optional ByVal bPrintDialog As Boolean = False, Optional ByVal WinTitle As String = "Preview")
        Using pd As PrintDocument = MakeDocument(lstView)
            If bPrintDialog AndAlso Not AskPrinter(pd) Then Return
            Using dlg As CoolPrintPreviewDialog = Reports.PrintBase.FastPreviewer(WinTitle, pd, Nothing)
                ' Only a fixed zoom is applied. On Auto the previewer keeps its own zoom.
                If lstView.PreviewOptions.PreviewZoom <> ePreviewZoom.Auto Then dlg._preview.Zoom = ZoomOf(lstView.PreviewOptions.PreviewZoom)
                dlg.ShowDialog(lstView.FindForm)
            End Using
        End Using
    End Sub

    Private Shared Function AskPrinter(ByVal pd As PrintDocument) As Boolean
        Using dlg As New PrintDialog With {.Document = pd, .UseEXDialog = True, .AllowSomePages = True}
            Return dlg.ShowDialog() = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Any value not listed falls to 1.0, actual size.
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

    Private Function MakeDocument(ByVal lstView As HisabSys.Controls.LstView) As PrintDocument
        lv = lstView
        columns = New List(Of ColumnHeader)
        For Each col As ColumnHeader In lstView.Columns
            ' Zero-width columns are hidden ones and are left off the printout.
            If col.Width > 0 Then columns.Add(col)
        Next
        ' Columns are sorted by DisplayIndex so the print follows the on-screen order after the
        ' user drags columns. Cell text is still looked up by Index.
        columns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))

        Dim pd As New PrintDocument
        pd.DocumentName = If(String.IsNullOrEmpty(lstView.Name), "List", lstView.Name)
        ' BeginPrint fires at the start of every print run, so the same document can be rendered
        ' again from item 0, for example when printing from the preview.
        AddHandler pd.BeginPrint, Sub(s, e)
                                      nextItem = 0
                                      pageNo = 0
                                  End Sub
        AddHandler pd.PrintPage, AddressOf OnPrintPage
        Return pd
    End Function

    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim area As RectangleF = e.MarginBounds
        Dim y As Single = area.Top
        pageNo += 1

        Dim total As Single = 0
        For Each col As ColumnHeader In columns
            total += col.Width
        Next
        ' The scale only shrinks the columns, never stretches them. With columns totalling 1000
        ' and a margin width of 650, the scale is 0.65. With a total of 600 it stays 1.0.
        Dim scale As Single = If(total > area.Width AndAlso total > 0, area.Width / total, 1.0F)
        Dim grid As eGridDisplay = lv.PreviewOptions.GridDisplay
        ' The row height is one text line in the list font plus 4 units of padding.
        Dim rh As Single = g.MeasureString("Xg", lv.Font).Height + 4
        Dim pageFont As New Font(lv.Font.FontFamily, 8.0F)
        ' This reserves a strip at the foot of the margin area for the page number.
        Dim bottom As Single = area.Bottom - g.MeasureString("Xg", pageFont).Height

        Using pen As New Pen(Color.Gray), fore As New SolidBrush(Color.Black), _
              fmt As New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
            ' Column headers on every page.
            Dim x As Single = area.Left
            Using hFont As New Font(lv.Font, FontStyle.Bold)
                For Each col As ColumnHeader In columns
                    Dim r As New RectangleF(x, y, col.Width * scale, rh)
                    g.FillRectangle(Brushes.Gainsboro, r)
                    g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                    fmt.Alignment = AlignOf(col.TextAlign)
                    g.DrawString(col.Text, hFont, fore, r, fmt)
                    x += r.Width
                Next
            End Using
            y += rh

            While nextItem < lv.Items.Count
                ' The loop stops when the next row would reach the page-number strip. The first
                ' item of the list is drawn even if it doesn't fit.
                If y + rh > bottom AndAlso nextItem > 0 Then Exit While
                Dim item As ListViewItem = lv.Items(nextItem)
                x = area.Left
                For Each col As ColumnHeader In columns
                    Dim r As New RectangleF(x, y, col.Width * scale, rh)
                    ' col.Index matches the SubItems position. An item with fewer subitems prints
                    ' blanks in the missing columns.
                    Dim txt As String = If(col.Index < item.SubItems.Count, item.SubItems(col.Index).Text, "")
                    fmt.Alignment = AlignOf(col.TextAlign)
                    ' An item's own font takes priority over the list font.
                    g.DrawString(txt, If(item.Font, lv.Font), fore, r, fmt)
                    If grid = eGridDisplay.Both OrElse grid = eGridDisplay.Vertical Then
                        g.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom)
                        g.DrawLine(pen, r.Right, r.Top, r.Right, r.Bottom)
                    End If
                    x += r.Width
                Next
                If grid = eGridDisplay.Both OrElse grid = eGridDisplay.Horizontal Then
                    ' The row rule runs from the left margin to x, the right edge of the last
                    ' column.
                    g.DrawLine(pen, area.Left, y + rh, x, y + rh)
                End If
                y += rh
                nextItem += 1
            End While

            fmt.Alignment = StringAlignment.Far
            g.DrawString("Page " & pageNo.ToString, pageFont, fore, New RectangleF(area.Left, bottom, area.Width, area.Bottom - bottom), fmt)
        End Using
        pageFont.Dispose()

        ' While items remain, the print framework calls OnPrintPage again for the next page.
        e.HasMorePages = nextItem < lv.Items.Count
    End Sub

    Private Shared Function AlignOf(ByVal a As HorizontalAlignment) As StringAlignment
        Select Case a
            Case HorizontalAlignment.Right : Return StringAlignment.Far
            Case HorizontalAlignment.Center : Return StringAlignment.Center
            Case Else : Return StringAlignment.Near
        End Select
    End Function

End Class

End Namespace
