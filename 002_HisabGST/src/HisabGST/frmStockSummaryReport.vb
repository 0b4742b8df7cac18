' Shows stock summary rows in a grid and lets the user preview or print them. On load, the form
' queries the StockSummary table and binds the rows to the grid through a binding source. The
' print button opens a ribbon print preview of that grid, and two helper methods preview or print
' any grid they are given.
Namespace HisabGST
Public Class frmStockSummaryReport
    ''' <summary>
    ''' Holds the query result from Load and serves as the grid's data source.
    ''' </summary>
    Private obs As New BindingSource

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Sub ShowGridPreview(grid As DevExpress.XtraGrid.GridControl)
        Try

            ' If printing support is missing, the user sees a message and the method stops before
            ' any preview is attempted.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")

                Return
            End If

            grid.ShowPrintPreview()

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Sub PrintGrid(grid As DevExpress.XtraGrid.GridControl)

        Try

            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")

                Return
            End If

            grid.Print()

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmStockSummaryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The quoted aliases become the grid's column captions, and rates and amounts are
            ' rounded to two decimals in SQL.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT ItemName AS 'Item Name',SaleQty AS 'Quantity in Sale Unit',Convert(decimal(10, 2), AvgPurchaseRt) AS 'Average Purchase Rate',Convert(decimal(10, 2), Amount) AS Amount FROM StockSummary", -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
