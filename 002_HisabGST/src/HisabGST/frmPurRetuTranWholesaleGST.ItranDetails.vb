' Keeps the ItranDetails row for a purchase-return transaction in step with the form's invoice
' number, journal date and pre-GST choice. The row is keyed by transaction ID: a missing row is
' inserted, and an existing row is either updated or, if the journal date has been cleared,
' deleted.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports HisabGstES
Imports HisabSAP
Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    Private Sub InsertUpdateItemtranDetails(ByVal hID As Int32)
        ' A zero count sends control to the insert; any other count goes to the delete or update
        ' branch.
        Dim exist As Int32 = oSQL.Run.GetCount("ItranDetails", "ItranID", eConnString.BussinessOrData, "ItranID = " & hID.ToString)

        If exist = 0 Then
            Dim tblNameh As String = "ItranDetails"
            Dim cloumnh As String = "ItranID,JournalID,journalGUID,PurchaseInvoice,PurchaseDate,brforegst,create_user"
            ' An empty date is written as the literal Null rather than as quoted text, and
            ' brforegst stores the combo's position, so the first item saves 0.
            Dim value As String = hID.ToString & "," & _myJournalID.ToString & "," & _myHguid.ToSave & "," & txtInvoiceNo.Text.ToString.ToSave & "," & If(dtJournalDt.IsEmpty, "Null", CStr(dtJournalDt.Value.ToLongDateString).ToSave) & "," & cboPreGST.SelectedIndex.ToString & "," & update_by.ToString

            Try
                oSQL.Run.InsertCommand(tblNameh, cloumnh, value, eConnString.BussinessOrData)
            Catch ex As Exception
                ' Failures are only shown to the user, not rethrown, so the caller carries on.
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
            Finally
            End Try

        Else

            ' Clearing the date removes the whole row, including the invoice number.
            If dtJournalDt.IsEmpty Then
                oSQL.Run.DeleteCommand("ItranDetails", GetExpr("ItranID", hID, eDataType.Numeric),
                eConnString.BussinessOrData)
            Else
                Dim u As New sUpdateSQL
                u.TABLEc = "ItranDetails"
                u.SETc = GetExpr("PurchaseInvoice", txtInvoiceNo.Text.ToString, eDataType.Strings) & "," & If(dtJournalDt.IsEmpty, "PurchaseDate = NULL", GetExpr("PurchaseDate", dtJournalDt.Value.ToLongDateString, eDataType.DateSQL)) & "," & GetExpr("brforegst", cboPreGST.SelectedIndex.ToString, eDataType.Numeric)
                u.WHEREc = "ItranID = " & hID.ToString

                Try
                    oSQL.Run.UpdateCommand(u.GetSql)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                Finally
                End Try
            End If
        End If

    End Sub

    Private Sub dtExpDt_Validated(sender As Object, e As EventArgs) Handles dtExpDt.Validated

    End Sub
End Class
End Namespace
