' Double-clicking the transporter label opens the transport dialog, then reloads the transporter
' list and puts back the selection that was there before.
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

#Region "CONTROL EVENTS"

    Private Sub lblTranporter_DoubleClick(sender As Object, e As EventArgs) Handles lblTranporter.DoubleClick
        ' The old selection is saved first because replacing the combo's DataSource below resets
        ' whatever was selected.
        Dim intAcc_Old As Integer = 0
        If cboTransport.SelectedValue > 0 Then
            intAcc_Old = cboTransport.SelectedValue
        Else
            intAcc_Old = 0
        End If
        Try
            ' The form stays dimmed while the dialog is open; both the normal path and the Catch
            ' block set opacity back to 1.
            Me.Opacity = 0.1
            With New frmTransport
                If cboTransport.SelectedValue > 0 Then .myAccID = cboTransport.SelectedValue
                .ShowDialog()
                .Dispose()
            End With
            ' Reloading picks up accounts added or edited in the dialog, limited to active rows
            ' with PrimaryLavelID 67.
            cboTransport.DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID=67 ORDER BY nm", -100)
            If intAcc_Old = 0 Then
                ' With no earlier pick, the index is set to -1 so the rebound list does not
                ' quietly select its first row.
                cboTransport.SelectedIndex = -1
            Else
                cboTransport.SelectedValue = intAcc_Old
            End If
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            Me.Opacity = 1
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
