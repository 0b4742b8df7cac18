' Maintenance form: one handler sets every item transaction's expiry date in one update, another
' opens a print preview of the grid.
Imports HisabSys

Namespace HisabGST
Public Class frmMaintenance
    Private Sub btnSetExpDt_Click(sender As Object, e As EventArgs) Handles btnSetExpDt.Click
        ' With no WHERE clause, every ItemTran row gets the same date; the message shows only
        ' after the call returns.
        DataMaster.oSQL.Run.NonQuery("update ItemTran set expdt='2099-01-01'", HisabSys.eConnString.BussinessOrData, -100)
        MessageBox.Show("Completed Successfully")
    End Sub

    Private Sub lblPrintGrid_DoubleClick(sender As Object, e As EventArgs) Handles lblPrintGrid.DoubleClick

        ' Opened by double-clicking a label rather than a button.
        Me.GridControl1.ShowRibbonPrintPreview()
    End Sub
End Class
End Namespace
