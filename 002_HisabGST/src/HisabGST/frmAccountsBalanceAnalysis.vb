' Loads account balance rows into a grid when the form opens and lets the user preview or print
' that grid. Data flows from the query into a binding source, which the grid is bound to.
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmAccountsBalanceAnalysis
    Dim obs As New BindingSource
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub
    Public Sub ShowGridPreview(grid As DevExpress.XtraGrid.GridControl)
        Try
            ' Availability is checked first; if printing is unavailable, the user sees a message
            ' and no preview opens.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            ' Opens the Preview window.
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(grid As DevExpress.XtraGrid.GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmAccountsBalanceAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The nm column is aliased so the grid shows it as Name; any error here goes to
            ' ShowError and leaves the grid unbound.
            obs.DataSource = oSQL.openQuery("SELECT nm AS 'Name',NetBalance,UnderGroup FROM AccBal", -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
