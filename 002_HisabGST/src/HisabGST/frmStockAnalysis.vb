' A form that shows a stock summary in a grid and lets the user preview or print it. On load, the
' query result goes into a binding source that feeds GridControl1, and the print button previews
' that grid. The two public helpers work on any grid passed in and report failures through the
' shared error handler.
Imports HisabSys
Imports DevExpress.XtraGrid
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmStockAnalysis
    ''' <summary>
    ''' Sits between the query result and GridControl1; filled in the Load handler.
    ''' </summary>
    Dim obs As New BindingSource

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Opens the ribbon preview directly, without the availability check the helpers do.
        GridControl1.ShowRibbonPrintPreview()
    End Sub
    Public Sub ShowGridPreview(ByVal grid As GridControl)


        Try
            ' A missing printing library gets a message box here rather than an exception.
            If (Not grid.IsPrintingAvailable) Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            ' Opens the Preview window.
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Public Sub PrintGrid(ByVal grid As GridControl)
        Try
            If (Not grid.IsPrintingAvailable) Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub frmStockAnalysis_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' The column aliases become the field names the grid binds to.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT itemname AS 'Item Name',Qty AS Quantity, SaleQty AS 'Sale Quantity', Amount FROM StockSummary", -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
