' Rebuilds the bill-wise due figures for the whole data set from scratch. The submit handler
' disables the form and shows a wait window, then empties BillDueStatus and calls
' oAccounts.MakeBillWiseDue once for each account whose PrimaryLavelID is 35 or 36. Any failure
' comes back to the handler, which stops the wait window, re-enables the form and shows the error.
Imports HisabSys
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmBillWiseDue
    Dim oACC1 As New oAccounts
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Try
            Me.Enabled = False
            ZENVAREX.WaitWind.Start()
            ' The form is closed only after every account has been processed; on an exception it
            ' stays open so the user can retry.
            CalculateBillDueByAccounts()
            ZENVAREX.WaitWind.Stop(Nothing)
            Me.Enabled = True
            MessageBox.Show("Completed Successfully")
            Me.Close()
        Catch ex As Exception
            ZENVAREX.WaitWind.Stop(Nothing)
            Me.Enabled = True
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub CalculateBillDueByAccounts()
        Try
            ' The "1=1" condition matches every row, so rows from an earlier run are gone before
            ' any account is recomputed.
            DataMaster.oSQL.Run.DeleteCommand("BillDueStatus", "1=1", eConnString.BussinessOrData)
            Dim dtAccounts As New DataTable
            Dim currentAccountID As Integer = 0
            dtAccounts = DataMaster.oSQL.openQuery("SELECT accID FROM AccBal WHERE PrimaryLavelID=35 OR PrimaryLavelID=36", eConnString.BussinessOrData, -100)
            ' With no matching accounts the loop is skipped and BillDueStatus stays empty after
            ' the delete.
            If dtAccounts.Rows.Count > 0 Then
                For ia = 0 To dtAccounts.Rows.Count - 1
                    currentAccountID = CInt(dtAccounts.Rows(ia)("accID"))
                    oACC1.MakeBillWiseDue(currentAccountID)
                Next
            End If
            dtAccounts.Dispose()
        Catch ex As Exception
            ' Rethrows so that btnSubmit_Click's handler restores the form and reports the error.
            Throw
        End Try
    End Sub
End Class
End Namespace
