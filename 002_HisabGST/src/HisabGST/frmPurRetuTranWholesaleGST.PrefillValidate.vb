' Prefills and validates one purchase-return line of a wholesale GST journal. Navigation reloads
' the current row's item, its detail rows and the journal totals. Entering add mode prompts for an
' item and a stock reference, then fills batch, rates, discounts, tax percents and invoice from
' the newest ledger row for that reference and a matching vendor purchase, looked up in current
' data first and then on the previous-year connection. Before saving, the bill rate and the
' quantity are checked against the stock left for the chosen reference. The handlers share
' tmpItemID, myReferance and myBatch.
Imports HisabSys

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' obs1 is loaded by the current row's itemID and obsItranDetails by its hID, but the totals
    ''' query filters only on _myJournalID, so it returns the same totals for every row of the
    ''' journal.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE ItranID = " & obs.Current("hID").ToString)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)
                Call fillvalueOnNavigation()
                ' The grid follows the navigator only outside edit mode, so the selected grid row
                ' is not moved while a row is being edited.
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
            Else
                ' The "1 = 0" queries return the same columns with no rows, so the bound controls
                ' get an empty source instead of keeping the previous item's values.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE 1=0")
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After every mode change these controls are locked and the purchase panel is hidden;
    ''' OnAddEdit shows the panel again, visible but disabled.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtTotQty.Enabled = False
        cboRemarks.Enabled = False
        txtProductName.Enabled = False
        PanelPurchase.Visible = False
        Panel1.Enabled = False
        Panel3.Enabled = False
    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        If oOPTION1.SupportCST Then 'Vat15-Jun-208
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If

        If oOPTION1.SupportSufferedTax Then
            txtTaxSuff.Enabled = True
        Else 'Vat1-Aug-2015
            txtTaxSuff.Enabled = False
        End If
        ' The option-driven enabling above runs before this early return, so it applies even when
        ' IfPageOpen is False.
        If IfPageOpen = False Then Exit Sub

        PanelPurchase.Visible = True
        PanelPurchase.Enabled = False

        ' Discounts and lot percent are reset first, so a line with no ledger or purchase match
        ' keeps zeros and a blank lot value.
        txtTdisP.Text = CStr(0)
        txtIdisP.Text = CStr(0)
        txtLotP.Text = ""
        '******** ATTACH TRADE ITEM ROW ON ATTACHING ITEMS
        Try
            ' The whole prefill runs only in add mode, so editing an existing line keeps its saved
            ' values.
            If oAEM1.addmode Then
                dtExpDt.Value = Nothing
                cboRemarks.SelectedIndex = 2
                cboPreGST.SelectedIndex = 1
                dtJournalDt.Value = Nothing

                Dim i As Integer = 0
                ' ShowItemList returns the chosen item's hID; zero or less means nothing was
                ' picked, so obs1 is emptied, tmpItemID becomes 0 and the add is cancelled.
                i = ShowItemList()
                If i > 0 Then
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & i)
                    tmpItemID = obs1.Current("hID")
                    tagItems()

                Else
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                    tmpItemID = 0
                    Call oAEM1.PerformCancel()
                    Exit Sub
                End If
                Dim journal_dt As Object = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                journal_dt = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, journal_dt)
                ' This counts the batches of the item that still have positive SaleQty. If there
                ' are none, the add is cancelled. Otherwise the lookup list returns the reference
                ' the user picks, and myReferance keys the ledger query, the quantity prefill and
                ' the stock check in BeforeSave.
                Dim rowcount As Object = DataMaster.oSQL.Run.GetValue("SELECT count(batch) FROM BatchStockAll WHERE SaleQty>0 AND ItemID = " & tmpItemID.ToString)
                If rowcount > 0 Then
                    myReferance = oLookList1.lookList_BatchStockAllDetails(obs1.Current("hID"))
                Else
                    MessageBox.Show("No Stock Available")
                    Call oAEM1.PerformCancel()
                    Exit Sub
                End If
                ' ORDER BY journal_dt DESC with TOP(1) takes the newest ledger row for this item
                ' and reference as the source of batch, rates, expiry and discounts.
                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedger WHERE ItemID=" & tmpItemID.ToString & " and  referance = " & oLIB.Strings.ToSave(myReferance) & " ORDER BY journal_dt DESC", eConnString.BussinessOrData)
                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' The quantity is prefilled with the total remaining saleQty for the
                    ' reference, which is the most the add-mode check in BeforeSave accepts.
                    txtQty.Text = CStr(DataMaster.oSQL.Run.GetValue("SELECT SUM(saleQty) FROM BatchStockAll WHERE itemID=" & tmpItemID.ToString & " and referance = " & oLIB.Strings.ToSave(myReferance) & " GROUP BY referance"))

                    txtBillRate.Text = obsItemLedger.Current("Prate")
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    ' A DBNull expiry is shown as oLIB.Dates.DateNull rather than left unset.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")) = True, oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    txtIdisP.Text = obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    ' Only the remarks Damage and Expiry are carried over; any other ledger remark
                    ' becomes Other.
                    If obsItemLedger.Current("remarks").ToString.Trim = "Damage" Or obsItemLedger.Current("remarks").ToString.Trim = "Expiry" Then
                        cboRemarks.SelectedItem = obsItemLedger.Current("remarks")
                    Else
                        cboRemarks.SelectedItem = "Other"
                    End If
                    boolIsValid = obsItemLedger.Current("isvalid")

                    txtPrate.Text = obsItemLedger.Current("Prate")
                    If obsItemLedger.Current("TradeRate") = 0 And obsItemLedger.Current("Prate") > 0 Then txtBillRate.Text = obsItemLedger.Current("Prate")
                Else
                    ' "." is the same placeholder batch that BeforeSave writes when the batch is
                    ' blank.
                    txtBatch.Text = "."
                End If
                ' The current-year lookup must match vendor, item, MRP and batch, and only
                ' Purchase entries qualify.
                obsItemTran.DataSource = DataMaster.oSQL.openQuery("select TOP(1) * from CurrentItemTran where CrAccID = " & _myVendorID.ToString & _
                                                                   "  and ItemID = " & tmpItemID.ToString & " AND mrpall = " & obsItemLedger.Current("mrpall").ToString & _
                                                                   " AND batch = " & oLIB.Strings.ToSave(obsItemLedger.Current("batch").ToString) & " AND EntryType='Purchase'", eConnString.BussinessOrData)
                ' For stock that came from Opening Stock, the opening-items row with the same item
                ' and MRP is only shown as a hint naming the vendor, plus the first 8 characters
                ' of bill_date and the bill number when a date exists.
                If obsItemLedger.Current("DrParty") = "Opening Stock" Then
                    Dim sqlstr As String = "select TOP(1) * from OpeningItems where hID = " & tmpItemID.ToString & " and mrpall = " & obsItemLedger.Current("mrpall").ToString
                    dtPurchaseDetails.DataSource = DataMaster.oSQL.openQuery(sqlstr, eConnString.BussinessOrData)
                    If dtPurchaseDetails.Count > 0 Then
                        If dtPurchaseDetails.Current("bill_date").ToString = "" Then
                            MessageBox.Show("The product may purchased from : " + dtPurchaseDetails.Current("vendor"))
                        Else
                            MessageBox.Show("The product may purchased from : " + dtPurchaseDetails.Current("vendor") + " ; Date : " + dtPurchaseDetails.Current("bill_date").ToString.Substring(0, 8) + " ; Bill No : " + dtPurchaseDetails.Current("billno").ToString)
                        End If
                    End If
                End If

                ' The previous-year connection is tried only when the current year found nothing
                ' and that connection string is set. There the filter is vendor, item and MRP
                ' only, with no batch or entry-type condition.
                If obsItemTran.Count = 0 And Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    obsItemTran.DataSource = DataMaster.oSQL.openQuery("select TOP(1) * from CurrentItemTran where CrAccID = " & _myVendorID.ToString & _
                                                                    "  and ItemID = " & tmpItemID.ToString & " AND mrpall = " & obsItemLedger.Current("mrpall").ToString, oOPTION1.ConnPreviousYear)
                    If obsItemTran.Count > 0 Then
                        txtTdisP.Text = obsItemTran.Current("TradeDiscPercent")
                        txtIdisP.Text = obsItemTran.Current("idiscPercent")
                        txtLotP.Text = obsItemTran.Current("LotPercent")
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                        ' When the item discount is zero but the lot percent is positive, the lot
                        ' percent is shown as the item discount; for example idisc 0 and lot 2
                        ' give txtIDiscPer 2.
                        If obsItemTran.Current("idiscPercent") = 0 And obsItemTran.Current("LotPercent") > 0 Then
                            txtIDiscPer.Text = obsItemTran.Current("LotPercent")
                        Else
                            txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                        End If

                        ' A DBNull NCCD or cess percent is shown as 0 so the numeric box never
                        ' gets a null.
                        If IsDBNull(obsItemTran.Current("NCCDPercent")) Then
                            txtNccdPercent.Text = CStr(0)
                        Else
                            txtNccdPercent.Text = obsItemTran.Current("NCCDPercent")
                        End If

                        If IsDBNull(obsItemTran.Current("CessPercent")) Then
                            txtCessPercent.Text = CStr(0)
                        Else
                            txtCessPercent.Text = obsItemTran.Current("CessPercent")
                        End If
                        txtBillRate.Text = obsItemTran.Current("billRate")
                        txtInvoiceNo.Text = obsItemTran.Current("voucher_id")
                        dtJournalDt.Value = IIf(IsDBNull(obsItemTran.Current("Journal_dt")) = True, Nothing, obsItemTran.Current("Journal_dt"))
                        ' A missing journal date selects index 1; otherwise the date is compared
                        ' with a fixed cut-off date, with earlier dates selecting index 1 and
                        ' later ones index 0.
                        If dtJournalDt.IsEmpty Then
                            cboPreGST.SelectedIndex = 1
                        Else
                            cboPreGST.SelectedIndex = 0
                            If dtJournalDt.Value < "2017-07-01" Then
                                cboPreGST.SelectedIndex = 1
                            Else
                                cboPreGST.SelectedIndex = 0
                            End If
                        End If
                    End If
                Else
                    ' The same fields are filled from a current-year match, but the bill rate is
                    ' scaled and the pre-GST choice is always index 0 without any date test.
                    If obsItemTran.Count > 0 Then
                        txtTdisP.Text = obsItemTran.Current("TradeDiscPercent")
                        txtIdisP.Text = obsItemTran.Current("idiscPercent")
                        txtLotP.Text = obsItemTran.Current("LotPercent")
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                        If obsItemTran.Current("idiscPercent") = 0 And obsItemTran.Current("LotPercent") > 0 Then
                            txtIDiscPer.Text = obsItemTran.Current("LotPercent")
                        Else
                            txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                        End If

                        If IsDBNull(obsItemTran.Current("NCCDPercent")) Then
                            txtNccdPercent.Text = CStr(0)
                        Else
                            txtNccdPercent.Text = obsItemTran.Current("NCCDPercent")
                        End If

                        If IsDBNull(obsItemTran.Current("CessPercent")) Then
                            txtCessPercent.Text = CStr(0)
                        Else
                            txtCessPercent.Text = obsItemTran.Current("CessPercent")
                        End If

                        ' The stored bill rate is divided by lnConversionRatio when that ratio
                        ' exceeds 1; for example a billRate of 120 with a ratio of 12 shows 10.
                        If obsItemTran.Current("billRate") > 0 And lnConversionRatio > 1 Then
                            txtBillRate.Text = obsItemTran.Current("billRate") / lnConversionRatio
                        Else
                            txtBillRate.Text = obsItemTran.Current("billRate")
                        End If

                        txtInvoiceNo.Text = obsItemTran.Current("voucher_id")
                        dtJournalDt.Value = IIf(IsDBNull(obsItemTran.Current("Journal_dt")) = True, Nothing, obsItemTran.Current("Journal_dt"))
                        cboPreGST.SelectedIndex = 0
                    End If
                End If
                ' This also catches an empty previous-year lookup: with no match from either
                ' source, the invoice and date are cleared and pre-GST index 1 is chosen.
                If obsItemTran.Count = 0 Then
                    txtInvoiceNo.Text = ""
                    dtJournalDt.Value = Nothing
                    cboPreGST.SelectedIndex = 1
                End If

                ' koto runs only after every field above has been prefilled.
                Call koto()

            End If
        Catch ex As Exception
            ' After an error the handler exits before focusing the quantity box.
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try

        Me.txtQty.Focus()
    End Sub
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Dim lvalid As Boolean = False

        ' rowcount is the total remaining saleQty for the item and the reference chosen in
        ' OnAddEdit, and it is the limit used by both stock checks below.
        Dim rowcount As Object = DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStockAll WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)

        If txtBatch.Text.Trim = "" Then
            txtBatch.Text = "."
        End If
        ' A non-positive bill rate cancels the save at once and returns, skipping
        ' fillvalueOnNavigation below.
        If txtBillRate.Value <= 0 Then
            oLIB.Msg.Show("Bill Rate Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            lvalid = False
            Me.txtBillRate.Focus()
            e.Cancel = True
            Exit Sub

        ElseIf txtTotQty.Value > rowcount And oAEM1.addmode = True Then
            ' In add mode the whole quantity must fit in the remaining stock; for example a stock
            ' of 10 rejects a quantity of 12.
            oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            lvalid = False
            Me.txtQty.Focus()

        ElseIf txtTotQty.Value - StockBeforeEdit > rowcount And oAEM1.editmode = True And oAEM1.addmode = False Then
            ' In edit mode only the increase over StockBeforeEdit is tested; for example
            ' StockBeforeEdit 5, a new total of 8 and a stock of 2 give 3 > 2, which fails.
            oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            lvalid = False
            Me.txtQty.Focus()
        Else
            lvalid = True
        End If

        ' The stock failures fall through to here, so fillvalueOnNavigation runs whether or not
        ' the save goes ahead, and only then is the cancel flag set from lvalid.
        fillvalueOnNavigation()
        e.Cancel = Not lvalid


    End Sub

End Class
End Namespace
