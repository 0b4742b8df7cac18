' Lists accounts ledger entries, each with the name of its account group, in GridControl1, with a
' ribbon print preview and closing with Escape. On load the query result goes into the obs
' BindingSource bound to the grid; ShowGridPreview and PrintGrid check printing availability on a
' supplied grid and send exceptions to the shared error handler.
Namespace HisabGST
Public Class frmPaymentAnalysis
    Dim obs As New BindingSource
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
    Dim obsJournal As New BindingSource
    Dim obsSundry As New BindingSource
    Dim obsAnalysis As New BindingSource
    Private Sub frmPaymentAnalysis_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Needed for the form-level KeyPress handler to see Escape while a child control has
            ' focus.
            Me.KeyPreview = True
            Dim sqlString As String = ""

            ' The inner join keeps only ledger rows whose underGroupID matches an acclist hID.
            ' There is no ORDER BY, so rows arrive in whatever order the server returns them.
            sqlString = "SELECT dbo.AccountsLedger.journal_dt, dbo.AccountsLedger.entryScreen, dbo.AccountsLedger.voucher_id,
                    dbo.AccountsLedger.PrimaryLavelID, dbo.AccountsLedger.DrAccNm, dbo.AccountsLedger.CrAccNm, dbo.AccountsLedger.dr_amt,
                    dbo.AccountsLedger.amount, dbo.acclist.nm FROM dbo.AccountsLedger INNER JOIN dbo.acclist ON dbo.AccountsLedger.underGroupID = dbo.acclist.hID"

            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery(sqlString, -100)
            ' The grid is bound even when the query returns no rows.
            GridControl1.DataSource = obs

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmPaymentAnalysis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub

End Class
End Namespace
