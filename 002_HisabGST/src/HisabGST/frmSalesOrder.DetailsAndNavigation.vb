' Drives the detail and navigation side of the sales order form. The details button checks rights,
' overdue bills and credit limit, then opens the item dialog and reloads totals. Moving the
' navigator reloads the items, pending returns, journal details and totals for the current order.
' Other handlers recompute totals after adjustment edits and refresh the customer list, name and
' address. Every query is keyed by the current row of obs, through its CrAccID and journalGUID;
' obsTotal is shared by the details and navigation paths.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.Controls
Imports HisabSys.oLIB
Imports HisabSys.AEM

Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits HisabSys.oFormBase



    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        ' The user is blocked only when both rights are missing; either the add right or the edit
        ' right is enough.
        If LocalUsrRole.AddSales = False And LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to alter sales")
        Else
            ' A current row with a positive CrAccID is required; no rows, a null account or an
            ' account of zero or less all return without a message.
            If (obs.Count > 0) Then
                If IsDBNull(obs.Current("CrAccID")) OrElse (obs.Current("CrAccID") <= 0) Then
                    Return
                End If
            Else
                Return
            End If
            Try
                Dim lnPrimaryLevelID As Integer = 0
                ' Accounts whose PrimaryLavelID is 27 skip both the overdue check and the
                ' credit-limit check below.
                lnPrimaryLevelID = CType(DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & obs.Current("CrAccID").ToString()), Integer)
                If lnPrimaryLevelID <> 27 Then
                    Dim lnGraceDays = DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE AccID = " & obs.Current("CrAccID").ToString())
                    ' N1 is read as a string and passed through Val, so a null or empty value
                    ' becomes 0 and the overdue check is skipped; for example "15" gives 15, which
                    ' enables the count.
                    If Int(Val(Convert.ToString(lnGraceDays))) > 0 Then
                        ' Counts this customer's BillWiseDue rows whose DueDate falls before the
                        ' order date, taken through ToLongDateString so any time part is dropped;
                        ' a single such row blocks opening.
                        Dim lnOverDueDays As Integer = DataMaster.oSQL.Run.GetCount("BillWiseDue", "DueDate", eConnString.BussinessOrData, "DrAccID = " & obs.Current("CrAccID").ToString() & " AND DueDate < " & CDate(obs.Current("journal_dt").ToLongDateString).ToSaveSql)
                        If lnOverDueDays > 0 Then
                            MessageBox.Show("Overdue Days Exceed ")
                            Return
                        End If
                    End If
                    Dim lnCrLimit = DataMaster.oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE AccID = " & obs.Current("CrAccID").ToString())
                    If Int(lnCrLimit.ToString()) > 0 Then
                        ' Only a positive NetBalance minus CreditLimit blocks: net 12000 with
                        ' limit 10000 gives 2000 and stops here, while net 8000 gives -2000 and
                        ' passes.
                        Dim lnBalCrLimit = DataMaster.oSQL.Run.GetValue("SELECT NetBalance-CreditLimit AS balance FROM AccBal WHERE accID=" & obs.Current("CrAccID").ToString())
                        If lnBalCrLimit > 0 Then
                            MessageBox.Show("Overdue Amount Exceed ")
                            Return
                        End If
                    End If
                End If

                ' The navigator is refreshed before the current row's keys are read.
                Me.RecNavigator1.Refresh()
                Try
                    ' These keys are kept so the navigator can return to this order once the edit
                    ' ends; if reading them fails, the values are shown and the flow continues.
                    lnJournal_hID = obs.Current("hID")
                    lnVoucherNo = obs.Current("voucher_no")
                    strhGUID = obs.Current("journalGUID").ToString()
                Catch ex As Exception
                    MessageBox.Show("hID = " & obs.Current("hID").ToString() & " Voucher No : " & obs.Current("voucher_no").ToString())
                End Try

                If obs.Count > 0 Then

                    ' The form stays dimmed while the modal dialog is open. The dialog result is
                    ' ignored, so totals are reloaded whether it was accepted or not.
                    Me.Opacity = 0.1
                    Using frm As New SalesOrderTranGST
                        frm.Text = "Sales Order Details :: " & txtName.Text & " :: Order No :: " & txtVouNum.Text
                        frm.myHguid = obs.Current("journalGUID").ToString()
                        frm.myJournalID = obs.Current("hID").ToString()
                        frm.myCustomerID = obs.Current("CrAccID")
                        frm.myJournal_Dt = obs.Current("journal_dt")

                        If frm.ShowDialog() = DialogResult.OK Then
                        End If
                    End Using
                    Me.Opacity = 1

                    ' Totals come from the grouped view for this journalGUID, and a null column is
                    ' shown as 0.
                    obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM SalesOrderGroupByJournalGUID WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave, -100)
                    If obsTotal.Count > 0 Then
                        txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                        txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                        txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))

                        RoundOff()
                    Else
                        ' With no totals row, the amounts are zeroed and gross is rebuilt from the
                        ' parts. txtAddAmt and txtLessAmt keep their values, and txtLessAmt is
                        ' already negative, so the sum subtracts it.
                        Me.txtDrAmt.Text = 0
                        Me.txtVAT.Text = 0
                        Me.txtCess.Text = 0
                        Me.txtRoundOffAmt.Text = 0.0
                        Me.txttcs.Text = 0
                        Me.txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value
                    End If

                    ' A failure in EditSalesOrder is reported, but navigation and printing still
                    ' go ahead.
                    Try
                        EditSalesOrder()
                    Catch ex As Exception
                        MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                    End Try
                    With Me.RecNavigator1
                        ' Returns the navigator to the hID saved before the dialog opened, because
                        ' reloading may have changed the current position.
                        .GotoID(lnJournal_hID)
                    End With

                    Try
                        ' The bill prints automatically only when the gross is positive and the
                        ' PrintBillOnSale option is set.
                        If txtDrAmt.Value > 0 Then
                            If oOPTION1.PrintBillOnSale Then btnPrint.PerformClick()
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error in bill printing")
                    End Try
                    Me.Focus()
                End If
                ZENVAREX.Memory.Clear()
            Catch ex As Exception
                Call HisabSys.MyError.Show(ex, True)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebinds every source that depends on the order just reached, so grids and totals follow the
    ''' navigator.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If (obs.Count > 0) Then
                ' Pending credit notes are this customer's SalesReturn memo rows on the debit side
                ' with a nonzero dr_amt.
                obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT hID,journal_dt,voucher_id,dr_amt FROM SalesOrder WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt<>0 AND is_memo=1 AND CrAccID = " & obs.Current("CrAccID").ToString(), -100)
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave, -100)
                ' The item grid uses display aliases and is ordered by hid.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select ItemNm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from SalesOrderItemTran WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave & " order by hid", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM SalesOrderGroupByJournalGUID WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave, -100)

                getLedgerBal()
                ' These two lookups are held only in local variables and are not shown anywhere.
                Dim lnPendingReturn = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM SalesOrder WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " & obs.Current("CrAccID").ToString())
                Dim OrderAdjReferance = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave)
            Else
                ' WHERE 1 = 0 returns the same columns with no rows, so the bound controls empty
                ' out but keep their schema.
                obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM SalesOrder WHERE 1 = 0", -100)
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select ItemNm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from SalesOrderItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM SalesOrderGroupByJournalGUID WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            Call HisabSys.MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' After a cancel, only the item grid and the two local lookups are refreshed; the other
    ''' sources keep their last binding.
    ''' </summary>
    Private Sub RecNavigator1_AfterCallCancel() Handles RecNavigator1.AfterCallCancel
        Try
            If (obs.Count > 0) Then
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select ItemNm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from SalesOrderItemTran WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave & " order by hid", eConnString.BussinessOrData, -100)
                Dim lnPendingReturn = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM SalesOrder WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " & obs.Current("CrAccID").ToString())
                Dim OrderAdjReferance = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID = " & obs.Current("journalGUID").ToString().ToSave)
            End If
        Catch ex As Exception
            Call HisabSys.MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three adjustment fields, so a change to any of them recomputes the
    ''' total.
    ''' </summary>
    Private Sub txtAddAmt_Validated(sender As Object, e As EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            ' A positive less amount is turned negative, so 50 becomes -50 and adding all the
            ' adjustments subtracts it; a value that is already negative stays as it is.
            If txtLessAmt.Value > 0 Then txtLessAmt.Text = -1 * txtLessAmt.Value
            RoundOff()
        Catch ex As Exception
            Call HisabSys.MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown
        Try
            ' F4 opens the customer form for the selected account, or for a new one when nothing
            ' is selected.
            If e.KeyCode = Keys.F4 Then
                ' The selected id is captured before the dialog because rebinding the list
                ' afterwards resets the selection.
                Dim id As Integer = 0
                If cboCrAc.SelectedItem IsNot Nothing Then
                    id = Me.cboCrAc.SelectedValue
                Else
                    id = 0
                End If

                Me.Opacity = 0.1
                Dim frm As New frmCustomer
                If Me.cboCrAc.SelectedValue > 0 Then
                    frm.myAccID = Me.cboCrAc.SelectedValue
                End If
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
                Me.Opacity = 1
                ' The list is reloaded so customers added or edited in the dialog appear. It shows
                ' active ledger accounts at level 35 or 27, sorted by name.
                cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
                ' An id of 0 clears the selection; any other id reselects the same account.
                If id = 0 Then
                    Me.cboCrAc.SelectedIndex = -1
                Else
                    Me.cboCrAc.SelectedValue = id
                End If
                Me.cboCrAc.SelectedValue = id
                Me.Refresh()
            End If
        Catch ex As Exception
            Call HisabSys.MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try
            ' Runs only when an account is selected; name and address are fetched from
            ' AccountsList by its hID.
            If cboCrAc.SelectedIndex > -1 Then
                Me.txtName.Text = DataMaster.oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                Dim obj = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                ' The identifier column fills the address box, and an empty identifier clears it.
                If obj.ToString.Length > 0 Then
                    Me.txtAddress.Text = obj.ToString
                Else
                    Me.txtAddress.Text = ""
                End If
            End If
        Catch ex As Exception
            Call HisabSys.MyError.Show(ex, True)
        End Try
    End Sub
End Class
End Namespace
