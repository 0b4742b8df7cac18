' Handles a retail medicine sales form's side actions: printing the bill, gating buttons and the
' journal date by the user's role, choosing a customer, browsing sales, and opening the ledger,
' cashbook and customer screens. Several handlers first need the binding source obs to have a
' current row with a positive CrAccID, then pass that account id to a dialog or report. The ledger
' button runs six aggregate queries on AccountsLedger for a user-chosen period and hands the
' totals, in a fixed order, to a Crystal report. RoundOff rebuilds the round-off and gross totals
' from the amount boxes. Handler errors go to HisabError.clsCommon.ShowError instead of
' propagating.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Class1
Imports HisabSys.Controls
Imports HisabSys.ZENVAREX
Imports System.Runtime.InteropServices

Namespace HisabGST
Partial Public Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Prints the bill for the current journal row through oReports.WIN, passing the journalGUID
    ''' together with the bound sources obs, obs1 and obsReportItemLedger; an empty obs only shows a
    ''' message.
    ''' </summary>
    Private Sub btnWinBill_Click(sender As Object, e As EventArgs)
        Try
            If obs.Count > 0 Then
                Dim al As New ArrayList
                Dim myVal As Decimal = 0
                ' Val turns the gross sales value into a number, giving 0 when it cannot be
                ' parsed.
                myVal = Val(txtGrossSales.Value)
                If myVal.ToString.Length > 0 Then
                    Dim obj As New HisabGST.oReports.WIN
                    obj.SaleBill1(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                Else
                    MessageBox.Show("No record")
                End If
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets which toolbar buttons are usable from the logged-in role's sales rights; Open Details
    ''' is governed by the add right, not the edit right.
    ''' </summary>
    Private Sub UserPrevilage()
        btnAdd.Enabled = LocalUsrRole.AddSales
        btnOpenDetails.Enabled = LocalUsrRole.AddSales
        btnEdit.Enabled = LocalUsrRole.EditSales
        btnDelete.Enabled = LocalUsrRole.DeleteSales
        btnFind.Enabled = LocalUsrRole.FindSales
    End Sub

    ''' <summary>
    ''' The date rule applies only when the role has EditSalesDtBound and the form is in add mode. A
    ''' date more than one day before now is rejected, for example three days back gives dd = 3.
    ''' Future dates give a negative dd and pass.
    ''' </summary>
    Private Sub dtJournalDt_Validated(sender As Object, e As EventArgs) Handles dtJournalDt.Validated
        If LocalUsrRole.EditSalesDtBound Then
            If oAEM1.addmode Then
                Dim dd As Integer = 0
                dd = DateDiff(DateInterval.Day, dtJournalDt.Value, Now)
                If dd > 1 Then
                    MessageBox.Show("You are not authorised to add sales other than system date")
                    ' Focus goes back to the date picker so the user must correct the date before
                    ' moving on.
                    dtJournalDt.Focus()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the customer picker modally, filtered by the doctor combo's selected value in Sales
    ''' mode, and returns its myChoice; on error it returns Nothing.
    ''' </summary>
    Private Function ShowCustomerList() As String
        Dim Str As String
        Try
            Dim Frm1 As CustomerListRoute
            Frm1 = New CustomerListRoute
            Frm1.myRouteID = cboDoctor.SelectedValue
            Frm1.myEntryMode = "Sales"
            Frm1.ShowDialog()
            Frm1.Close()
            ' myChoice is read after Close but before Dispose, while the form object still holds
            ' the selection.
            Str = Frm1.myChoice
            Frm1.Dispose()
            Return Str
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Requires the PrintAcLedger right and a current row whose CrAccID is positive; otherwise it
    ''' returns without a report.
    ''' </summary>
    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print ledger")
            Exit Sub
        End If

        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            'Show the dateDialog box
            Dim SD As Date
            Dim ED As Date
            SD = oOPTION1.MyFromDt
            ED = oOPTION1.MyToDt
            ' The period dialog starts from the stored option period and writes the user's choice
            ' back into SD and ED.
            ZENVAREX.DialogTo.Periodx(SD, ED, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, True, True)
            'Now set the period in master class: the period
            oOPTION1.SetMyPeriod(SD, ED)

            ' Opening figures use rows dated before SD, closing figures rows up to and including
            ' ED. lastYeartemp and secondtemp sum amount; firsttemp and thirdtemp sum dr_amt where
            ' dr_side=1; forthtemp and fifthtemp sum dr_amt where dr_side=0. Every query filters
            ' DrAccID by the row's CrAccID.
            Dim lastYeartemp As Decimal = 0
            Dim secondtemp As Decimal = 0
            Dim thirdtemp As Decimal = 0
            Dim forthtemp As Decimal = 0
            Dim firsttemp As Decimal = 0
            Dim fifthtemp As Decimal = 0

            Dim myresult As Object

            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "journal_dt < " & _
                                                    SD.ToSaveSql)
            ' SUM yields NULL when no rows match; its string form is empty, so the total stays 0
            ' rather than failing in CDec.
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    lastYeartemp = CDec(myresult)
                End If
            End If


            '******************************************
            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "dr_side=1" & " AND " & _
                                                    "journal_dt < " & _
                                                    SD.ToSaveSql)
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    firsttemp = CDec(myresult)
                End If
            End If

            '*****************************
            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "dr_side=0" & " AND " & _
                                                    "journal_dt < " & _
                                                    SD.ToSaveSql)
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    forthtemp = CDec(myresult)
                End If
            End If

            '******************************
            'today side
            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "journal_dt <= " & _
                                                    ED.ToSaveSql)
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    secondtemp = CDec(myresult)
                End If
            End If
            '******************************************
            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "dr_side=1 AND " & _
                                                    "journal_dt <= " & _
                                                    ED.ToSaveSql)
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    thirdtemp = CDec(myresult)
                End If
            End If
            '******************************

            myresult = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt)" & _
                                                    " FROM AccountsLedger WHERE DrAccID = " & _
                                                    CInt(obs.Current("CrAccID")).ToString & " AND " & _
                                                    "dr_side=0" & " AND " & _
                                                    "journal_dt <= " & _
                                                    ED.ToSaveSql)
            If myresult IsNot Nothing Then
                If myresult.ToString.Length > 0 Then
                    fifthtemp = CDec(myresult)
                End If
            End If
            '******************************
            Dim xResult As New ArrayList

            ' The book id and name come from the cboCrAc combo, while the sums and identifier come
            ' from the row's CrAccID.
            Dim iBookID As Integer = cboCrAc.SelectedValue
            Dim sCrAcName As String = cboCrAc.Text

            xResult.Add(SD)
            xResult.Add(ED)
            xResult.Add(sCrAcName)
            ' Looks up the account's identifier from acclist by the same CrAccID.
            Dim sAccId = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & CInt(obs.Current("CrAccID")).ToString)
            xResult.Add(sAccId)
            xResult.Add(lastYeartemp)
            xResult.Add(secondtemp)
            xResult.Add(thirdtemp)
            xResult.Add(fifthtemp)
            xResult.Add(firsttemp)
            xResult.Add(forthtemp)
            xResult.Add(iBookID)

            Dim s As New sCrystalAttribs
            s.SetDefault()
            s.WinTitle = "Accounts Books"
            s.DisplayGroupTree = False
            s.ShowGroupTreeButton = False
            HisabSAP.Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", s, "", xResult, Nothing)

            Me.Focus()
            Exit Sub
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cashbook for the current row's account; the form is dimmed to 0.1 opacity while
    ''' the modal dialog is open and restored to 1 after it closes.
    ''' </summary>
    Private Sub btnCashbook_Click(sender As Object, e As EventArgs) Handles btnCashbook.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            Me.Opacity = 0.1
            Dim myfrm As New CashbookReceiveNew
            myfrm.myCustomerID = obs.Current("CrAccID")
            myfrm.ShowDialog()
            myfrm.Dispose()
            Me.Opacity = 1
            Me.Focus()
            Exit Sub
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer master modally with this form dimmed, then restores opacity and repaints.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles btnCustomer.Click
        Try
            Me.Opacity = 0.1
            Dim f As New frmCustomer
            f.ShowDialog()
            f.Dispose()
            Me.Opacity = 1
            Me.Refresh()
            Exit Sub
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Only a right click opens the sales browser; a left click is left to any other handler on the
    ''' button.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(720, 500)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,Amount,ID"
                ' The zero width hides the hID column, which is still returned as the key.
                ZENVAREX.Dialogs.ListBrow.WidthList = "200,100,300,100,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True

                Dim SQL, SQLcolPK, SQLcolDesc, Description As String
                ' Lists sales entries with dr_side=0, oldest first, keyed by hID and described by
                ' voucher_id.
                SQL = "SELECT voucher_id,journal_dt,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE dr_side=0 AND EntryType='Sales' ORDER BY journal_dt"
                SQLcolPK = "hID"
                SQLcolDesc = "voucher_id"
                Description = "Sales List"
                Dim rID As Object
                rID = ZENVAREX.Dialogs.ListBrow.Show(SQL, SQLcolPK, SQLcolDesc, Description, Nothing, 3)
                If rID IsNot Nothing Then
                    ' A null or non-positive pick is ignored; otherwise the navigator moves to
                    ' that record.
                    If rID > 0 Then
                        With RecNavigator1
                            Call .GotoID(rID)
                        End With
                    End If
                End If
            End If
            Exit Sub
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Cancels entering add mode when the role lacks AddSales, so add mode is refused even if it is
    ''' reached some way other than the disabled button.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If Not LocalUsrRole.AddSales Then
            MessageBox.Show("You are not authorised to add sales")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Adds the amount boxes, rounds the sum to a whole number, and stores the difference as the
    ''' round-off. For example, 100 plus VAT 12.40 makes 112.40, which rounds to 112, so the
    ''' round-off is -0.40 and gross is 112.00. Less amount is added, not subtracted.
    ''' </summary>
    Private Sub RoundOff()
        Dim mytotal As Decimal = 0
        Dim myRoundOff As Decimal = 0

        mytotal = CDec(txtDrAmt.Value) + CDec(txtVAT.Value) + CDec(txtCess.Value) + CDec(txtAddAmt.Value) + CDec(txtLessAmt.Value)
        ' Math.Round rounds halves to the nearest even number, so 112.50 becomes 112 and 113.50
        ' becomes 114.
        myRoundOff = Math.Round(mytotal)
        txtRoundOffAmt.Text = myRoundOff - mytotal
        txtGrossSales.Text = CDec(txtDrAmt.Value) + CDec(txtVAT.Value) + CDec(txtCess.Value) + CDec(txtAddAmt.Value) + CDec(txtLessAmt.Value) + CDec(txtRoundOffAmt.Value)
    End Sub

End Class
End Namespace
