' Handles two actions on the sales GST form. A right-click on the print button builds a PDF
' invoice, mails it and the bill for the current journal entry, then flags that entry as mailed.
' Double-clicking the vendor label opens the customer editor for the selected account and then
' reloads the account list.
Imports System.Data.SqlClient
Imports System.IO
Imports HisabGST.HisabError
Imports HisabGST.MailToClient
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSAP

Namespace HisabGST
Partial Public Class SalesGST
    Inherits oFormBase


    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        ' Only a right-click mails; other mouse buttons fall through and do nothing here.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                Try
                    CreatePdfBill()
                    ' The PDF is mailed only if CreatePdfBill left the expected file in the
                    ' exports folder.
                    If File.Exists(oLIB.AddBs(SystemData.Master.ExportsPath) & "GSTinvoice.pdf") Then
                        clsMailToClient.MailPdfBillByHisabGmail(obs.Current("journalGUID").ToString, obs, obs1)
                    End If
                    RecNavigator1.DeRefresh()
                    ' The bill goes out through the Gmail route only when the configured mail
                    ' server equals this host name.
                    If ModuleMain1.oOPTION1.MailServer.Trim = "mailhost.example" Then
                        clsMailToClient.MailBillByHisabGmail(obs.Current("journalGUID").ToString, obs, obs1)
                    Else
                        clsMailToClient.MailBill(obs.Current("journalGUID").ToString, obs, obs1)
                    End If
                Catch ex As Exception
                    WaitWind.Stop(Nothing)
                    MessageBox.Show("Error in sending mail.")
                    Focus()
                    Exit Sub
                End Try
            Finally
            End Try
            WaitWind.Stop(Nothing)
            ' Sets YN1 to 1 on the current journal's detail rows to record that the bill was
            ' mailed.
            oSQL.Run.NonQuery("Update journalDetails SET YN1=1 where journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
            MessageBox.Show("Mail send successfully")
            Focus()
            Exit Sub
        End If
    End Sub
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        ' Keeps the account that was selected before the dialog opens, so it can be restored after
        ' the list is reloaded.
        Dim id As Integer = 0
        If cboCrAc.SelectedValue > 0 Then
            id = cboCrAc.SelectedValue
        Else
            id = 0
        End If
        Try

            Dim f As New frmCustomer


            If cboCrAc.SelectedValue > 0 Then
                f.myAccID = cboCrAc.SelectedValue

            End If
            f.ShowDialog()
            f.Dispose()
            f = Nothing
            ' Reloads active ledger accounts with primary level 35 or 27, so accounts added or
            ' changed in the dialog appear.
            cboCrAc.DataSource = oSQL.openQuery("Select nm, hID from accList WHERE is_ledger<2 And is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
            ' When no account was selected before, the selection is cleared rather than left on
            ' the first row.
            If id = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = id
            End If
            cboCrAc.SelectedValue = id
            Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
