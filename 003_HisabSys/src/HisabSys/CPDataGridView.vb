' A DataGridView that lets a row expand to show a copy of a template control (NodeControl) below
' the row's own cells. Each row's Tag string ("" or "collapsed" versus "expanded") is the state
' shared by painting, header clicks and node-control handling. OnPaint draws a "+" box in the
' header of collapsed rows and a "-" box with connector lines for expanded rows, and it also
' positions each expanded row's control. A header click calls ExpandRow or CollapseRow. These
' change the Tag, then add a cloned control and enlarge the row, or remove that control and reset
' the row height. ClearNodeControls resets all of this after creation, sorting and data-source
' changes, because those events change the row indexes the clones depend on.
Imports System.ComponentModel

Namespace HisabSys
Public Class CPDataGridView
    Inherits DataGridView

    ''' <summary>
    ''' Shared between the two draw methods: x is the button's left edge inside the row header, and
    ''' y is the top of the row being drawn.
    ''' </summary>
    Private x As Double
    Private y As Double

    Private plusString As String = "+"
    Private plusSize As SizeF
    Private plusWidth As Double
    Private plusHeight As Double
    Private plusFont As Font = New Font("Segoe UI", 10, FontStyle.Regular)
    Private plusBrush As Brush = New SolidBrush(Color.FromArgb(34, 34, 34))

    Private minString As String = "-"
    Private minSize As SizeF
    Private minWidth As Double
    Private minHeight As Double
    Private minFont As Font = New Font("Segoe UI", 10, FontStyle.Regular)
    Private minBrush As Brush = Brushes.Transparent

    ''' <summary>
    ''' minRect is rebuilt by calculateMinusButtonPosition before every hit test, and it is also
    ''' overwritten while painting.
    ''' </summary>
    Private plusRect As Rectangle
    Private plusRectWidth As Integer = 10
    Private plusRectHeight As Integer = 10
    Private plusRectYPoint As Integer

    Private minRect As Rectangle
    Private minRectWidth As Integer = 10
    Private minRectHeight As Integer = 10
    Private minRectXPoint As Integer
    Private minRectYPoint As Integer

    Private pt1 As Point
    Private pt2 As Point
    Private pt3 As Point

    Private linePen1 As Pen = New Pen(Color.Transparent)
    Private linePen2 As Pen = New Pen(Color.Transparent)
    Private linePen3 As Pen = New Pen(Color.Transparent)

    Public Event RowExpanded()
    Public Event RowCollapsed()
    Public Event RowExpanding()
    Public Event RowCollapsing()

    ''' <summary>
    ''' Set only in OnPaint, so the draw methods work only when called from there.
    ''' </summary>
    Private g As Graphics
    Private rowRectangle As Rectangle
    Private ctl As Control

    ''' <summary>
    ''' These defaults are stock Brushes and Pens, so Dispose only releases the references and does
    ''' not dispose them.
    ''' </summary>
    Private _ButtonExpandDefaultColor As Brush = Brushes.Gainsboro
    Private _ButtonExpandCollapsedColor As Brush = Brushes.Gainsboro
    Private _ButtonExpandBorderDefaultColor As Pen = Pens.DimGray
    Private _ButtonExpandBorderCollapsedColor As Pen = Pens.DimGray
    Private _Expandable As Boolean = False
    Private _nodeControl As Control

    ''' <summary>
    ''' Disposes the fonts, brush and pens this instance created. minBrush and the button colors
    ''' point to stock objects and are only set to Nothing. ctl is the most recently cloned node
    ''' control.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If plusFont IsNot Nothing Then plusFont.Dispose()
            If plusBrush IsNot Nothing Then plusBrush.Dispose()
            If minFont IsNot Nothing Then minFont.Dispose()
            If linePen1 IsNot Nothing Then linePen1.Dispose()
            If linePen2 IsNot Nothing Then linePen2.Dispose()
            If linePen3 IsNot Nothing Then linePen3.Dispose()

            If ctl IsNot Nothing Then ctl.Dispose()
        End If
        plusFont = Nothing
        plusBrush = Nothing
        minFont = Nothing
        minBrush = Nothing
        linePen1 = Nothing
        linePen2 = Nothing
        linePen3 = Nothing

        ctl = Nothing
        _ButtonExpandDefaultColor = Nothing
        _ButtonExpandCollapsedColor = Nothing
        _ButtonExpandBorderDefaultColor = Nothing
        _ButtonExpandBorderCollapsedColor = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Centers the measured "+" text in the header: a 41-pixel header and a 15-pixel glyph give x =
    ''' 13. The loop starts at the first displayed row, so rows scrolled above the view are skipped.
    ''' </summary>
    Private Sub drawExpandButton()
        plusSize = g.MeasureString(plusString, plusFont)
        plusWidth = plusSize.Width
        plusHeight = plusSize.Height
        x = (RowHeadersWidth - plusWidth) / 2
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        For rowIndex As Integer = FirstDisplayedScrollingRowIndex To RowCount - 1
            ' The Tag is compared as an Object, and a Tag that was never set compares equal to "".
            ' New rows therefore get the "+" button.
            If (Rows(rowIndex).Tag = "" Or Rows(rowIndex).Tag = "collapsed") Then
                rowRectangle = GetRowDisplayRectangle(rowIndex, True)
                y = rowRectangle.Y
                plusRect = New Rectangle(x, y + 5, plusRectWidth, plusRectHeight)
                g.DrawRectangle(Pens.DimGray, plusRect)
                g.FillRectangle(ButtonExpandDefaultColor, plusRect)
                g.DrawString(plusString, plusFont, plusBrush, x - 1, y + 1)
                ' Repaints the top-left header cell on every drawn row, covering any box whose row
                ' rectangle was empty and so landed at y = 0.
                g.FillRectangle(Brushes.GhostWhite, 2, 2, RowHeadersWidth - 2, ColumnHeadersHeight - 2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' x reuses plusWidth, which drawExpandButton measured, so drawExpandButton must run first in
    ''' the same paint.
    ''' </summary>
    Private Sub drawCollapseButton(ByVal e As System.Windows.Forms.PaintEventArgs)
        minSize = g.MeasureString(minString, plusFont)
        minWidth = minSize.Width
        minHeight = minSize.Height
        x = (RowHeadersWidth - plusWidth) / 2
        For i As Integer = 0 To (RowCount - 1)
            If (Rows(i).Tag = "expanded") Then
                rowRectangle = GetRowDisplayRectangle(i, True)
                y = rowRectangle.Y
                minRect = New Rectangle(x, y + 5, minRectWidth, minRectHeight)
                g.DrawRectangle(Pens.DimGray, minRect)
                g.FillRectangle(ButtonExpandCollapsedColor, minRect)
                minBrush = Brushes.Black
                g.DrawString(minString, minFont, minBrush, x + 1, y)

                linePen1.Color = Color.Gray
                linePen2.Color = Color.Gray

                ' Draws an elbow from under the box (y + 15) down to y + 22 and across to the
                ' header's right edge. The 22 matches the collapsed row height that
                ' HideNodeControl restores. Example: a row at y = 100 in a 41-pixel header gives
                ' points (20,115), (20,122) and (39,122).
                pt1 = New Point(RowHeadersWidth / 2, y + plusRectHeight + 5)
                pt2 = New Point(RowHeadersWidth / 2, y + 22)
                pt3 = New Point(RowHeadersWidth - 2, y + 22)
                g.DrawLine(linePen1, pt1, pt2)
                g.DrawLine(linePen2, pt2, pt3)

                g.FillRectangle(Brushes.GhostWhite, 2, 2, RowHeadersWidth - 2, ColumnHeadersHeight - 2)

                ' Cells(0).Tag holds the clone stored by AddNodeControl. The clone is placed right
                ' of the header, below the row's first 22 pixels, and fills the rest of the row. A
                ' row that is 22 + 150 pixels tall gives a control 150 pixels tall.
                Dim ctlr As Control = Rows(i).Cells(0).Tag
                rowRectangle = GetRowDisplayRectangle(i, True)
                ctlr.Location = New Point(rowRectangle.X + RowHeadersWidth, y + 22)
                ctlr.Size = New Size(rowRectangle.Width - RowHeadersWidth, rowRectangle.Height - 22)
                ctlr.Visible = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each of these color setters calls Refresh so the buttons are redrawn with the new value.
    ''' </summary>
    Private Property ButtonExpandDefaultColor() As Brush
        Get
            Return _ButtonExpandDefaultColor
        End Get
        Set(ByVal value As Brush)
            _ButtonExpandDefaultColor = value
            Refresh()
        End Set
    End Property

    Private Property ButtonExpandCollapsedColor() As Brush
        Get
            Return _ButtonExpandCollapsedColor
        End Get
        Set(ByVal value As Brush)
            _ButtonExpandCollapsedColor = value
            Refresh()
        End Set
    End Property

    Private Property ButtonExpandBorderDefaultColor() As Pen
        Get
            Return _ButtonExpandBorderDefaultColor
        End Get
        Set(ByVal value As Pen)
            _ButtonExpandBorderDefaultColor = value
            Refresh()
        End Set
    End Property

    Private Property ButtonExpandBorderCollapsedColor() As Pen
        Get
            Return _ButtonExpandBorderCollapsedColor
        End Get
        Set(ByVal value As Pen)
            _ButtonExpandBorderCollapsedColor = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Turning this on aligns cell content to the top-left so it stays in the row's top strip above
    ''' the node control, shows row headers to hold the buttons, and selects rows from the header.
    ''' Turning it off leaves those settings as they are.
    ''' </summary>
    Public Property Expandable() As Boolean
        Get
            Return _Expandable
        End Get
        Set(ByVal value As Boolean)
            _Expandable = value
            If value Then
                DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                RowHeadersVisible = True
                SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            End If
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The template control. Its Name and Height are read when a row expands, and cloneControl
    ''' needs it to sit on a form that can be created again.
    ''' </summary>
    Public Property NodeControl() As Control
        Get
            Return _nodeControl
        End Get
        Set(ByVal value As Control)
            _nodeControl = value
        End Set
    End Property

    ''' <summary>
    ''' Draws buttons only when Expandable is True and rows exist. Any exception from drawing or
    ''' from positioning node controls is caught and ignored.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            If Not Expandable Then Exit Sub
            If RowCount > 0 Then
                g = e.Graphics
                drawExpandButton()
                drawCollapseButton(e)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The hit test uses CurrentRow rather than e.RowIndex, so it relies on the base handler having
    ''' already made the clicked row current. The mouse position is converted to client coordinates
    ''' to match minRect.
    ''' </summary>
    Protected Overrides Sub OnRowHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnRowHeaderMouseClick(e)
        calculateMinusButtonPosition()
        If minRect.Contains(PointToClient(Control.MousePosition)) Then
            If CurrentRow.Tag = "" Or CurrentRow.Tag = "collapsed" Then
                ExpandRow()
            ElseIf CurrentRow.Tag = "expanded" Then
                CollapseRow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same toggle on a header double-click.
    ''' </summary>
    Protected Overrides Sub OnRowHeaderMouseDoubleClick(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnRowHeaderMouseDoubleClick(e)
        calculateMinusButtonPosition()
        If minRect.Contains(PointToClient(Control.MousePosition)) Then
            If CurrentRow.Tag = "" Or CurrentRow.Tag = "collapsed" Then
                ExpandRow()
            ElseIf CurrentRow.Tag = "expanded" Then
                CollapseRow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors where the box is painted. In a 41-pixel header, (41 - 10) / 2 = 15.5 converts to 16,
    ''' and the -1 gives X = 15. Y is the row top plus 5.
    ''' </summary>
    Private Sub calculateMinusButtonPosition()
        minRectXPoint = (RowHeadersWidth - minRectWidth) / 2
        Dim rowrect As Rectangle = GetRowDisplayRectangle(CurrentRow.Index, True)
        minRect = New Rectangle(minRectXPoint - 1, rowrect.Y + 5, minRectWidth, minRectHeight)
    End Sub

    ''' <summary>
    ''' The clone's name is the template name plus the row index (for example "pnl" and row 3 give
    ''' "pnl3"), and HideNodeControl finds it by that name. The clone starts hidden until the next
    ''' paint positions it, and the row grows by the template's height.
    ''' </summary>
    Public Overridable Sub AddNodeControl()
        ctl = New Control
        ctl = cloneControl(NodeControl)
        ctl.Name = NodeControl.Name & CurrentRow.Index
        ctl.Visible = False
        Rows(CurrentRow.Index).Cells(0).Tag = ctl
        Me.Controls.Add(ctl)
        Rows(CurrentRow.Index).Height = Rows(CurrentRow.Index).Height + NodeControl.Height

        RaiseEvent RowExpanded()
    End Sub

    ''' <summary>
    ''' Sets the height to a fixed 22 instead of subtracting the node height. Exit For stops the
    ''' loop right after the collection is changed. RowCollapsed is raised only when a matching
    ''' control is found.
    ''' </summary>
    Public Overridable Sub HideNodeControl()
        Rows(CurrentRow.Index).Height = 22
        For Each ctrl As Control In Me.Controls
            If ctrl.Name = NodeControl.Name & CurrentRow.Index Then
                Me.Controls.Remove(ctrl)
                RaiseEvent RowCollapsed()
                ctrl.Dispose()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Flattens every descendant of the container, depth-first, into controlList. A Nothing
    ''' container shows a critical message and returns the list unchanged.
    ''' </summary>
    Private Function CollectControls(ByVal controlContainer As Control, controlList As List(Of Control)) As List(Of Control)
        If controlContainer Is Nothing Then
            MsgBox("Control not found." & vbCrLf & "Tempatkan node control dan parent control pada container yang sama.", MsgBoxStyle.Critical)
            Return controlList
        End If
        For Each ctlr As Control In controlContainer.Controls
            controlList.Add(ctlr)
            If (ctlr.HasChildren) Then
                'Recursive call for composite controls
                CollectControls(ctlr, controlList)
            End If
        Next
        Return controlList
    End Function

    ''' <summary>
    ''' Builds a fresh instance of the form that holds the template, finds the control with the same
    ''' name in it, detaches it and returns it. Grids also take the template's DataSource. If
    ''' nothing matches, the new form itself is returned.
    ''' </summary>
    Private Function cloneControl(ByVal ctrl As Control) As Control
        Dim x As Control
        Dim ctlX As Control

        ' A parent that is a SplitterPanel is replaced by its SplitContainer. Any parent type that
        ' is not a Form falls back to the type of the form hosting this grid.
        Dim typeParent As Type = ctrl.Parent.GetType()
        If typeParent IsNot GetType(SplitterPanel) Then
            ctlX = DirectCast(Activator.CreateInstance(typeParent), Control)
        Else
            typeParent = ctrl.Parent.Parent.GetType()
            ctlX = DirectCast(Activator.CreateInstance(typeParent), Control)
        End If

        If TypeOf ctlX Is Form Then
            x = ctlX
        Else
            Dim type As Type = Me.Parent.FindForm.GetType
            x = DirectCast(Activator.CreateInstance(type), Control)
            ctlX.Dispose()
        End If

        Dim lstCtr As List(Of Control) = New List(Of Control)
        CollectControls(x, lstCtr)

        For i As Integer = 0 To (lstCtr.Count - 1)
            If (lstCtr(i).Name = ctrl.Name) Then
                ' The found control is detached before x.Dispose, because disposing the form
                ' disposes all its child controls.
                lstCtr(i).Parent.Controls.Remove(lstCtr(i))
                x.Dispose()
                If lstCtr(i).GetType Is GetType(DataGridView) Then
                    Dim dgvSource As DataGridView = DirectCast(ctrl, DataGridView)
                    Dim dgvDest As DataGridView = DirectCast(lstCtr(i), DataGridView)
                    dgvDest.DataSource = dgvSource.DataSource
                    Return dgvDest
                ElseIf lstCtr(i).GetType Is GetType(CPDataGridView) Then
                    Dim dgvSource As CPDataGridView = DirectCast(ctrl, CPDataGridView)
                    Dim dgvDest As CPDataGridView = DirectCast(lstCtr(i), CPDataGridView)
                    dgvDest.DataSource = dgvSource.DataSource
                    Return dgvDest
                Else
                    Return lstCtr(i)
                End If
            End If
        Next

        Return x
    End Function

    ''' <summary>
    ''' Only an untagged or collapsed row is expanded. The Tag is set before RowExpanding and
    ''' AddNodeControl, and the final Refresh triggers the paint that places the new control.
    ''' </summary>
    Public Overridable Sub ExpandRow()
        If Not Expandable Then Exit Sub

        If NodeControl Is Nothing Then
            MsgBox("Node control is nothing.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CurrentRow.Tag = "" Or CurrentRow.Tag = "collapsed" Then
            CurrentRow.Tag = "expanded"
            RaiseEvent RowExpanding()
            AddNodeControl()
        End If
        ClearSelection()
        Refresh()
    End Sub

    ''' <summary>
    ''' The reverse of ExpandRow: only an "expanded" row changes, its Tag is set before
    ''' RowCollapsing, and Refresh runs whether or not anything changed.
    ''' </summary>
    Public Overridable Sub CollapseRow()
        If Not Expandable Then Exit Sub

        If NodeControl Is Nothing Then
            MsgBox("Node control is nothing.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CurrentRow.Tag = "expanded" Then
            CurrentRow.Tag = "collapsed"
            RaiseEvent RowCollapsing()
            HideNodeControl()
        End If
        ClearSelection()
        Refresh()
    End Sub

    ''' <summary>
    ''' Loops backwards because each Remove shifts the later indexes. A child that is still in the
    ''' collection after Remove is not disposed.
    ''' </summary>
    Public Overridable Sub ClearNodeControls()
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            Dim ctrl As Control = Me.Controls(i)
            Me.Controls.Remove(ctrl)
            If Not Me.Controls.Contains(ctrl) Then ctrl.Dispose()
        Next
        ' Puts every expanded row back to the collapsed Tag and the fixed 22-pixel height,
        ' matching the removed controls.
        For Each row As DataGridViewRow In Rows
            If row.Tag = "expanded" Then
                row.Tag = "collapsed"
                row.Height = 22
            End If
        Next
        Refresh()
    End Sub

    ''' <summary>
    ''' Clears node controls when the handle is created, after sorting and after a data-source
    ''' change, since row indexes and Tags no longer match the clones' names.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ClearNodeControls()
    End Sub

    Protected Overrides Sub OnSorted(e As EventArgs)
        MyBase.OnSorted(e)
        ClearNodeControls()
    End Sub

    ''' <summary>
    ''' Painting is the only place node controls are positioned, so any change to size, header width
    ''' or row height repaints.
    ''' </summary>
    Protected Overrides Sub OnResize(e As System.EventArgs)
        MyBase.OnResize(e)
        Refresh()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        Refresh()
    End Sub

    Protected Overrides Sub OnRowHeadersWidthChanged(e As EventArgs)
        MyBase.OnRowHeadersWidthChanged(e)
        Refresh()
    End Sub

    Protected Overrides Sub OnRowHeightChanged(e As DataGridViewRowEventArgs)
        MyBase.OnRowHeightChanged(e)
        Refresh()
    End Sub

    ''' <summary>
    ''' These overrides only call the base handlers, so adding or removing rows does not clear node
    ''' controls.
    ''' </summary>
    Protected Overrides Sub OnRowsAdded(e As DataGridViewRowsAddedEventArgs)
        MyBase.OnRowsAdded(e)
    End Sub

    Protected Overrides Sub OnRowsRemoved(e As DataGridViewRowsRemovedEventArgs)
        MyBase.OnRowsRemoved(e)
    End Sub

    Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
        MyBase.OnDataSourceChanged(e)
        ClearNodeControls()
    End Sub

End Class
End Namespace
