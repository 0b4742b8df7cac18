' Loads all ItemLedger rows into GridControl1 through a binding source when the form opens,
' renaming columns for display, and offers preview and printing of a grid. Load and print failures
' are passed to the shared error display instead of escaping the handler.
Namespace HisabGST
Public Class frmInventoryAnalysis
    ''' <summary>
    ''' Holds the query result; GridControl1 binds to this source rather than to the raw result.
    ''' </summary>
    Dim obs As New BindingSource
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Opens the ribbon preview directly, without the availability check that ShowGridPreview
        ' makes.
        Me.GridControl1.ShowRibbonPrintPreview()
    End Sub

    ''' <summary>
    ''' IsPrintingAvailable is checked first so a missing printing library shows a message instead
    ''' of an exception; PrintGrid does the same.
    ''' </summary>
    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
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

    Public Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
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

    Private Sub frmInventoryAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Set before the query, so Escape still closes the form if loading fails.
            Me.KeyPreview = True
            ' No filter is applied, so every ledger row is read; the aliases become grid captions.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT journal_dt AS 'Date',nm AS 'Item Name',Batch,expdt AS 'Warranty',totSaleqty AS 'Quantity',taxrate As 'Rate', TaxableAmt AS 'Amount', drParty AS 'To', crParty AS 'By',entryScreen As 'Mode',SignedSaleQty AS 'Signed Qty',SignedTaxableAmt as 'Signed Amount' FROM ItemLedger", -100)
            ' Reached only when the query succeeds; otherwise the grid stays unbound.
            Me.GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview routes Escape here even while the grid holds focus.
    ''' </summary>
    Private Sub frmInventoryAnalysis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Close()
    End Sub
End Class
End Namespace
