' Handles the sales order form's ledger and adjustment actions. These cover printing an account
' ledger for the selected party, opening the customer, cash receipt and sales-return screens,
' picking or undoing a pending credit-note adjustment, and recomputing TCS, round-off and gross
' totals. Several handlers return at once unless the current row has a positive CrAccID, and some
' also check a LocalUsrRole right first. SQL text is built by concatenation, with values quoted
' through oLIB.Strings.ToSave and dates through oLIB.Dates.ToSaveSql. Form fields such as
' lsCrNoteGUID, strJournalGUID and nLedgerBal carry state between handlers.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Web
Imports HisabSys

Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits oFormBase

    
    ''' <summary>
    ''' Computes opening and closing ledger figures for the current row's CrAccID over a period the
    ''' user chooses, then passes them by position to the ledger summary report.
    ''' </summary>
    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print ledger")
            Return
        End If
        ' Returns silently when there is no current row or its CrAccID is not positive, because
        ' every query below filters on that id.
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Return
            End If
        Else
            Return
        End If
        Try
            Dim MyFromDt As Date
            Dim MyToDt As Date
            MyFromDt = oOPTION1.MyFromDt : MyToDt = oOPTION1.MyToDt
            ' The dialog opens on the stored option dates, and whatever range the user leaves is
            ' handed back to oOPTION1.SetMyPeriod.
            ZENVAREX.DialogTo.Periodx(MyFromDt, MyToDt, ePeriodSpan.OpenToClose, eSpanRestrict.RestrictDate2, True, True) : oOPTION1.SetMyPeriod(MyFromDt, MyToDt)
            Dim lnStartingLedAmount As Decimal = 0
            ' Opening sums use journal_dt strictly before the start date, while the closing sums
            ' below use <= the end date. For a range of 1 to 30, an entry on the 30th counts only
            ' in the closing sums.
            Dim Obj = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(MyFromDt))
            ' A Nothing or empty result, which happens when no rows match, leaves the total at 0
            ' instead of failing the Decimal conversion.
            If Obj IsNot Nothing Then If Obj.ToString.Length > 0 Then lnStartingLedAmount = Obj
            Dim lnDrPast As Decimal = 0 : Dim lnCrPast As Decimal = 0
            ' The dr_amt totals are split by dr_side: dr_side=1 goes into the debit figure and
            ' dr_side=0 into the credit figure.
            Obj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt < " & oLIB.Dates.ToSaveSql(MyFromDt))
            If Obj IsNot Nothing Then If Obj.ToString.Length > 0 Then lnDrPast = Obj
            Obj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt < " & oLIB.Dates.ToSaveSql(MyFromDt))
            If Obj IsNot Nothing Then If Obj.ToString.Length > 0 Then lnCrPast = Obj
            Dim lnStartingLedAmountx As Decimal = 0
            Dim Objx = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(MyToDt))
            If Objx IsNot Nothing Then If Objx.ToString.Length > 0 Then lnStartingLedAmountx = Objx

            Dim lnDrPastx As Decimal = 0
            Objx = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt <= " & oLIB.Dates.ToSaveSql(MyToDt))
            If Objx IsNot Nothing Then If Objx.ToString.Length > 0 Then lnDrPastx = Objx
            Dim lnCrPastx As Decimal = 0
            Objx = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt <= " & oLIB.Dates.ToSaveSql(MyToDt))
            If Objx IsNot Nothing Then If Objx.ToString.Length > 0 Then lnCrPastx = Objx

            ' The report reads its parameters by position, so the Add order must stay as it is.
            ' The order is: from, to, party text, ledger identifier, opening amount, closing
            ' amount, closing debit and credit, opening debit and credit, and the combo's account
            ' id.
            Dim I As New ArrayList
            Dim lnSideID As Integer = cboCrAc.SelectedValue
            Dim lnSide As String = cboCrAc.Text
            I.Add(MyFromDt)
            I.Add(MyToDt)
            I.Add(lnSide)
            Dim LeagerName = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & obs.Current("CrAccID").ToString)
            I.Add(LeagerName)
            I.Add(lnStartingLedAmount)
            I.Add(lnStartingLedAmountx)
            I.Add(lnDrPastx)
            I.Add(lnCrPastx)
            I.Add(lnDrPast)
            I.Add(lnCrPast)
            I.Add(lnSideID)
            Dim Attr As New sCrystalAttribs
            Attr.SetDefault() : Attr.WinTitle = "Accounts Books"
            ' The preview opens without the group tree and without the button that would show it.
            Attr.DisplayGroupTree = False : Attr.ShowGroupTreeButton = False
            HisabSAP.Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", Attr, "", I, Nothing)
            Me.Focus()
        Catch ex As Exception
            ' Any failure in the dialog, the queries or the report goes to MyError.Show instead of
            ' leaving the click handler.
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer form modally while this form is dimmed to 10% opacity. It then disposes
    ''' that form, restores full opacity and repaints.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs)
        Try
            Me.Opacity = 0.1
            Dim A As New frmCustomer
            A.ShowDialog() : A.Dispose()
            Me.Opacity = 1
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cash receipt screen for the current row's CrAccID. After that screen closes,
    ''' getLedgerBal runs so the label reflects any entries made there.
    ''' </summary>
    Private Sub btnCashbook_Click(sender As Object, e As EventArgs)
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Return
            End If
        Else
            Return
        End If
        Try
            Me.Opacity = 0.1
            Dim A As New CashbookReceiveNew
            A.myCustomerID = obs.Current("CrAccID")
            A.ShowDialog() : A.Dispose()
            Me.Opacity = 1 : Me.Focus()
            getLedgerBal()
        Catch ex As Exception
            ' Opacity is reset here as well, so an error does not leave the form dimmed.
            Me.Opacity = 1
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the wholesale sales-return screen for the current party, passing CrAccID as a string
    ''' in myCustomerID.
    ''' </summary>
    Private Sub btnCrNote_Click(sender As Object, e As EventArgs)
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Return
            End If
        Else
            Return
        End If
        Try
            Dim Frm As frmSalesReturnMedicineWholeSale
            Frm = New frmSalesReturnMedicineWholeSale
            Frm.myCustomerID = obs.Current("CrAccID").ToString
            Frm.ShowDialog()
            Frm.Dispose()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a pending sales-return credit note for the party and keeps its
    ''' JournalGUID in lsCrNoteGUID.
    ''' </summary>
    Private Sub btnAdj_Click(sender As Object, e As EventArgs)
        If LocalUsrRole.AdjustSalesReturn = False Then
            MessageBox.Show("You are not authorised to adjust return")
            Return
        End If
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Return
            End If
        Else
            Return
        End If
        Try
            Dim AdjGUID As String = ""
            ' Pending means a SalesReturn row for this party with dr_side=1, a positive dr_amt and
            ' is_memo=1. The picker is shown only when at least one such row exists.
            Dim CrnoteCount = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM SalesOrder WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " & obs.Current("CrAccID").ToString)
            If CrnoteCount > 0 Then
                AdjGUID = oLookList1.lookList_PendingAdjustmentWithGST(obs.Current("CrAccID"))
                ' The source is reloaded with only the chosen journal's rows, and its current row
                ' then supplies the GUID kept in lsCrNoteGUID.
                obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT JournalGUID,journal_dt,voucher_id,dr_amt FROM SalesOrder WHERE EntryType='SalesReturn' AND SalesOrder.dr_side=1 AND JournalGUID= " & oLIB.Strings.ToSave(AdjGUID), -100)
                Dim AdjCrNoteAmt = DataMaster.oSQL.Run.GetValue("SELECT grossamt FROM journalDetails WHERE JournalGUID = " & oLIB.Strings.ToSave(AdjGUID).ToString)
                lsCrNoteGUID = obsPendingCrNote.Current("JournalGUID").ToString
            Else
                MessageBox.Show("No Pending Adjustment")
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
        ' Focus returns to the form whether the handler succeeded, found nothing or failed.
        Me.Select()
    End Sub
    ''' <summary>
    ''' Prints the credit note referenced by obs1's AdjReferance. It needs both the adjust and the
    ''' print sales-return rights, and lacking either one stops it with a message.
    ''' </summary>
    Private Sub btnPrintCrNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LocalUsrRole.AdjustSalesReturn = False Or LocalUsrRole.PrintSalesReturn = False Then
            MessageBox.Show("You are not authorised to adjust return")
            Return
        End If
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Return
            End If
        Else
            Return
        End If
        Try

            ' PrinterType is trimmed before the comparison, so stored trailing spaces still match.
            ' A value other than DMP80 or Laser prints nothing.
            If oOPTION1.PrinterType.Trim = "DMP80" Then
                If obs.Count > 0 Then
                    Dim sendcontents As New ArrayList
                    Dim CrnoteCount As Decimal = 0
                    If CrnoteCount.ToString.Length > 0 Then
                        Try
                            ' Three sources are loaded for the referenced journal and handed to
                            ' CrNote1 together: its SalesOrder rows, its journalDetails rows, and
                            ' its ItemLedgerForSaleReturnPrint rows ordered by hID.
                            obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM SalesOrder WHERE JournalGUID = " & oLIB.Strings.ToSave(obs1.Current("AdjReferance").ToString()), -100)
                            Dim obsJournalDtlsId As Object = Nothing
                            obsJournalDtlsId = DataMaster.oSQL.Run.GetValue("SELECT journalGUID FROM SalesOrder WHERE JournalGUID =" & oLIB.Strings.ToSave(obs1.Current("AdjReferance").ToString()), eConnString.BussinessOrData)
                            ' When the lookup gives an empty id, journalDetails is opened with
                            ' 1=0. That returns the table's columns but no rows, so the details
                            ' source still has a schema.
                            If Len(obsJournalDtlsId.ToString) > 0 Then
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("select * from journalDetails where JournalGUID=" & oLIB.Strings.ToSave(obsJournalDtlsId.ToString), -100)
                            Else
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("select * from journalDetails where 1=0", -100)
                            End If
                        Catch ex As Exception
                            ' The rethrow sends a load error to the outer catch and MyError.Show,
                            ' so CrNote1 is never reached.
                            Throw
                        End Try

                        Dim o As New oReports.DOS
                        obsSalesOrderItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current("AdjReferance").ToString()) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        Dim strDetails As String = ""

                        ' The header line is built from this order's voucher number and date, e.g.
                        ' "Bill No : 12  Bill Date : " followed by the short date.
                        strDetails = "Bill No : " & txtVouNum.Text & "  Bill Date : " & FormatDateTime(CDate(dtJournalDt.Value), DateFormat.ShortDate)

                        o.CrNote1(obs1.Current("AdjReferance").ToString(), obsPendingCrNote, oBsCrnoteDetails, obsSalesOrderItemLedger, strDetails)
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            ElseIf oOPTION1.PrinterType.Trim = "Laser" Then
                If obs.Count > 0 Then
                    Dim sendcontents As New ArrayList

                Else
                    MessageBox.Show("No record")
                End If
            End If
            Me.Focus()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Setting e.Cancel stops the add when the role lacks AddSales, after a message tells the user
    ''' why.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddSales = False Then
            MessageBox.Show("You are Not authorised To add sales") : e.Cancel = True : Return
        End If

    End Sub

    ''' <summary>
    ''' Toggles the navigator between the selected party's sales and all sales, using the button
    ''' caption as the state. Both filters keep dr_side=0, entryScreen='Sales' and
    ''' EntryType='Sales', and SetPARENT is called again after each change.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=0 And entryScreen='Sales'  AND EntryType='Sales' AND CrAccID = " & cboCrAc.SelectedValue.ToString()
                .SetPARENT(obs, "SalesOrder", "hID")
            End With
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=0 AND entryScreen='Sales'  AND EntryType='Sales'"
                .SetPARENT(obs, "SalesOrder", "hID")
            End With
        End If
    End Sub


    ''' <summary>
    ''' Cancelling the entry clears the journal and credit-note GUIDs, so no GUID from the abandoned
    ''' entry is kept.
    ''' </summary>
    Private Sub oAEM1_OnCancel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnCancel
        strJournalGUID = ""
        lsCrNoteGUID = ""
    End Sub

    ''' <summary>
    ''' Recomputes TCS, round-off and gross sales from the amount fields. TCS and round-off are
    ''' recalculated only when sal_round is on; otherwise the gross is just summed from the current
    ''' field values.
    ''' </summary>
    Private Sub RoundOff()
        ' The T6 column of the party's CustomerList row decides whether TCS applies.
        Dim tcs = DataMaster.oSQL.Run.GetValue("SELECT T6 FROM CustomerList WHERE hID = " & cboCrAc.SelectedValue.ToString())
        If oOPTION1.sal_round Then
            Dim amt As Decimal = 0
            Dim deff As Decimal = 0
            ' A missing or blank T6 value, or any value other than "Y", resets TCS to 0.
            If tcs IsNot Nothing Then
                If Len(tcs.ToString.Trim) > 0 Then
                    If tcs.ToString.Trim.ToUpper = "Y" Then
                        ' The TCS base includes the previous round-off. For example, amount 1000,
                        ' VAT 180, other fields 0 and TCSpercent 0.1 give 1180 * 0.1 * 0.01 =
                        ' 1.18.
                        txttcs.Text = (txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value) * oOPTION1.TCSpercent * 0.01
                    Else
                        txttcs.Text = 0
                    End If
                Else
                    txttcs.Text = 0
                End If
            Else
                txttcs.Text = 0
            End If
            amt = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txttcs.Value
            ' Continuing the example, 1181.18 rounds to 1181, so round-off is -0.18. Math.Round
            ' rounds halves to even, so 1180.5 becomes 1180.
            deff = Math.Round(amt)
            txtRoundOffAmt.Text = deff - amt
            ' The gross now equals the rounded whole, 1181 in the example.
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value
        Else
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value
        End If
    End Sub
    ''' <summary>
    ''' Sets button visibility and enabling from the role rights and oAEM1's add and edit modes.
    ''' Without AddSales, btnAdd shows only during add or edit; with it, btnAdd hides while editing.
    ''' Edit and Delete stay visible with their right, and otherwise appear only during add or edit.
    ''' </summary>
    Private Sub BtnsResetDynamical()
        Dim adding As Boolean = oAEM1.addmode
        Dim editing As Boolean = oAEM1.editmode
        btnAdd.Visible = IIf(LocalUsrRole.AddSales, Not editing, adding Or editing)
        btnEdit.Visible = IIf(LocalUsrRole.EditSales, True, adding Or editing)
        btnDelete.Visible = IIf(LocalUsrRole.DeleteSales, True, adding Or editing)
        ' Not editing Or False equals Not editing. btnOpenDetails needs both AddSales and
        ' EditSales.
        btnOpenDetails.Enabled = IIf(LocalUsrRole.AddSales And LocalUsrRole.EditSales, Not editing Or False, False)
        btnFind.Enabled = IIf(LocalUsrRole.FindSales, Not editing, False)
        btnPrint.Enabled = IIf(LocalUsrRole.PrintSales, Not editing, False)
        btnLedger.Enabled = IIf(LocalUsrRole.PrintAcLedger, Not editing, False)
    End Sub
    Private Sub MakeBillWiseDue()
        ' The work is posted to the UI thread when InvokeRequired is true. A call made on the
        ' UI thread runs it directly.
        If Me.RecNavigator1.InvokeRequired Then
            ' BeginInvoke returns at once. The closure reads cboCrAc.SelectedValue and lsCrAccGuid
            ' when it runs on the UI thread, not when it is queued.
            Me.RecNavigator1.BeginInvoke(New Action(Sub()
                                                        oACC1.MakeBillWiseDue(cboCrAc.SelectedValue)

                                                        ' A second account held in lsCrAccGuid gets its
                                                        ' bill-wise dues rebuilt too, but only when it
                                                        ' differs from the selected one.
                                                        If lsCrAccGuid <> cboCrAc.SelectedValue Then
                                                            oACC1.MakeBillWiseDue(lsCrAccGuid)
                                                        End If
                                                    End Sub))
        Else
            oACC1.MakeBillWiseDue(cboCrAc.SelectedValue)
            If lsCrAccGuid <> cboCrAc.SelectedValue Then
                oACC1.MakeBillWiseDue(lsCrAccGuid)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the day difference between the current sales journal's createTime and now, or 0 when
    ''' there is no current row.
    ''' </summary>
    Private Function getDateDifferance() As Integer
        Dim DateDiff = 0
        If obs.Current IsNot Nothing Then
            Dim creationDate = DataMaster.oSQL.Run.GetValue("SELECT createTime FROM SalesOrder WHERE EntryType='Sales' and journalGUID=" & ToSave(obs.Current("journalGUID").ToString()))
            DateDiff = DateAndTime.DateDiff(DateInterval.Day, CDate(creationDate), Date.Now())
        End If

        Return DateDiff
    End Function
    ''' <summary>
    ''' Shows the party's summed NetBalance from AccBal as a due when it is zero or positive, and as
    ''' an advance with the sign removed when negative. For example, -250 shows "Advance Ledger
    ''' Balance : 250 /-".
    ''' </summary>
    Private Sub getLedgerBal()
        Dim nAccId As Integer = 0
        Dim ob As Object
        If obs.Current IsNot Nothing Then
            ' A current row is required, but the account id is taken from cboCrAc, not from the
            ' row.
            nAccId = cboCrAc.SelectedValue : ob = DataMaster.oSQL.Run.GetValue("SELECT SUM(NetBalance) FROM AccBal WHERE accID = " & nAccId.ToString)
            ' A Nothing or blank sum sets nLedgerBal to 0, which then shows as a due of 0.
            If ob IsNot Nothing Then If Len(ob.ToString.Trim) > 0 Then nLedgerBal = Val(ob) Else nLedgerBal = 0 Else nLedgerBal = 0
            If nLedgerBal >= 0 Then
                lblLedger.Text = "Due Ledger Balance : " & CDec(nLedgerBal).ToString & " /-"
            Else
                lblLedger.Text = "Advance Ledger Balance : " & (-1 * CDec(nLedgerBal)).ToString & " /-"
            End If
        Else
            ' With no current row the label shows NA and nLedgerBal is reset to 0.
            lblLedger.Text = "Due Ledger Balance : NA" : nLedgerBal = 0
        End If
    End Sub

    ''' <summary>
    ''' After a Yes answer, undoes the credit-note adjustment on the current bill. The referenced
    ''' SalesOrder journal gets is_memo=1 again, the flag btnAdj_Click counts as pending, and the
    ''' bill's AdjReferance is blanked.
    ''' </summary>
    Private Sub btnDeAdjust_Click(sender As Object, e As EventArgs)
        Try
            Dim strSide As String = "Want to delete this adjustment from this bill"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            Select Case oLIB.Msg.Show(strSide & "?", 2, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question)
                Case eYesNoANS.Yes
                    ' The form is disabled during the updates and re-enabled after the Try block,
                    ' on success, a No answer or an error.
                    Me.Enabled = False
                    Dim Obj = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID= " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                    ' An empty AdjReferance means nothing is adjusted, so no update runs; the
                    ' navigator is still refreshed below.
                    If Len(Trim(Obj).ToString) = 0 Then
                    Else
                        Dim obsjournalGUID = DataMaster.oSQL.Run.GetValue("SELECT journalGUID FROM SalesOrder WHERE journalGUID= " & oLIB.Strings.ToSave(Obj))


                        Dim objSqlUpdate As New sUpdateSQL
                        With objSqlUpdate
                            .TABLEc = "SalesOrder"
                            .SETc = oLIB.GetExpr("is_memo", 1, eDataType.Numeric)
                            .WHEREc = "journalGUID = " & oLIB.Strings.ToSave(obsjournalGUID.ToString)
                        End With
                        ' The credit note is released before the bill's reference is cleared,
                        ' because that reference is what locates it.
                        DataMaster.oSQL.Run.UpdateCommand(objSqlUpdate.GetSql)
                        Dim objSqlUpdateDetails As New sUpdateSQL
                        With objSqlUpdateDetails
                            .TABLEc = "journalDetails"
                            .SETc = oLIB.GetExpr("AdjReferance", "", eDataType.Strings)
                            .WHEREc = "journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString)
                        End With
                        DataMaster.oSQL.Run.UpdateCommand(objSqlUpdateDetails.GetSql)
                        ' Afterwards the totals are recomputed and the credit-note GUID is
                        ' dropped. The voucher number and journal GUID are stored for
                        ' EditSalesOrder, and the ledger label is refreshed.
                        RoundOff()
                        lsCrNoteGUID = ""
                        lnVoucherNo = obs.Current("voucher_no")
                        strhGUID = obs.Current("journalGUID").ToString
                        EditSalesOrder()
                        getLedgerBal()
                    End If
                    RecNavigator1.DeRefresh()
            End Select
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Double-clicking the ledger label re-enables the party, date and route controls.
    ''' </summary>
    Private Sub lblLedger_DoubleClick(sender As Object, e As EventArgs) Handles lblLedger.DoubleClick
        cboCrAc.Enabled = True
        dtJournalDt.Enabled = True
        cboRoute.Enabled = True
    End Sub

End Class

End Namespace
