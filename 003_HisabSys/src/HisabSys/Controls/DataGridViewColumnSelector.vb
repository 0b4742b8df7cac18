Namespace HisabSys.Controls

''' <summary>
''' Lets the user show or hide the columns of a grid: a right click on a column header drops down
''' a checked list of the columns. The grid's event keeps the selector alive.
''' </summary>
Public Class DataGridViewColumnSelector

    Private WithEvents grid As System.Windows.Forms.DataGridView
    Private WithEvents lstColumns As New CheckedListBox
    Private popup As New ToolStripDropDown

    Public Sub New(ByVal dgv As System.Windows.Forms.DataGridView)
        grid = dgv
        lstColumns.CheckOnClick = True
        lstColumns.BorderStyle = BorderStyle.None
        Dim host As New ToolStripControlHost(lstColumns)
        host.Padding = Padding.Empty
        host.Margin = Padding.Empty
        host.AutoSize = False
        popup.Padding = Padding.Empty
        popup.Items.Add(host)
    End Sub

    Private Sub grid_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles grid.CellMouseClick
        If e.Button <> MouseButtons.Right OrElse e.RowIndex <> -1 OrElse e.ColumnIndex < 0 Then Return
        lstColumns.Items.Clear()
        For Each col As DataGridViewColumn In grid.Columns
            lstColumns.Items.Add(col.HeaderText, col.Visible)
        Next
        Dim h As Integer = Math.Min(lstColumns.ItemHeight * (lstColumns.Items.Count + 1), 300)
        lstColumns.Size = New Size(200, Math.Max(h, lstColumns.ItemHeight * 2))
        popup.Items(0).Size = lstColumns.Size
        Dim r As Rectangle = grid.GetCellDisplayRectangle(e.ColumnIndex, -1, False)
        popup.Show(grid, New Point(r.Left + e.X, r.Top + e.Y))
    End Sub

    Private Sub lstColumns_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstColumns.ItemCheck
        If e.Index < grid.Columns.Count Then grid.Columns(e.Index).Visible = (e.NewValue = CheckState.Checked)
    End Sub

End Class

End Namespace
