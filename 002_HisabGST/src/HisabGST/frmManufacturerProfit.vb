' Loads the InventoryProfit rows, sorted by item name, into a form-level BindingSource bound to
' GridControl1, and offers a ribbon print preview of the grid and closing with Escape.
' ShowGridPreview and PrintGrid work on whatever grid is passed in, stop with a message when
' printing is unavailable, and send exceptions to the shared error handler.
Namespace HisabGST
Public Class frmManufacturerProfit
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview
    End Sub
    Public Sub ShowGridPreview(grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Dim obs As New BindingSource
    Private Sub frmInventoryProfit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Lets the form see key presses before the focused control does, so the Escape handler
            ' below fires.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM InventoryProfit ORDER BY [Item Name]", 5000)
            ' An empty result leaves the grid without a data source.
            If obs.Count > 0 Then GridControl1.DataSource = obs

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmInventoryProfit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub
End Class
End Namespace
