' Clicking Replace writes the matched invoice number and date into every ItranDetails row of this
' form's journal and sets brforegst to false. It then moves the navigator back to the current
' record and repaints the form. Errors are shown to the user.
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

    Private Sub BtnReplace_Click(sender As Object, e As EventArgs) Handles BtnReplace.Click
        Try
            ' With no rows in obs, the click does nothing.
            If obs.Count > 0 Then
                Dim r As New HisabSys.sUpdateSQL
                r.TABLEc = "ItranDetails"
                r.SETc = HisabSys.oLIB.GetExpr("PurchaseInvoice", txtInvoiceMatched.Text.ToString.Trim, HisabSys.eDataType.Strings) & "," & HisabSys.oLIB.GetExpr("PurchaseDate", HisabSys.oLIB.Dates.ToSave(dtInvoiceDtMatched.Value.ToLongDateString), HisabSys.eDataType.DateSQL) & "," & HisabSys.oLIB.GetExpr("brforegst", 0, HisabSys.eDataType.TrueFalse)
                ' Matching on journalGUID changes all detail rows of the journal at once.
                r.WHEREc = "journalGUID=" & HisabSys.oLIB.Strings.ToSave(_myHguid)
                HisabSys.DataMaster.oSQL.Run.UpdateCommand(r.GetSql, HisabSys.eConnString.BussinessOrData)
                With RecNavigator1
                    .GotoID(obs.Current("hID"))
                End With
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
