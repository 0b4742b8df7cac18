' Runs the load, mode-change, add/edit and pre-save steps of a medicine sale entry form, sharing
' item and batch state through form fields. On load the record navigator is bound to the current
' journal's ItemTran rows, the item grid and totals are filled, and an empty previous-sales grid
' is laid out. In add mode the user picks an item, its discounts are tagged, a salable batch
' within the expiry warning window is chosen, and batch, quantity, rates and discount fields are
' prefilled from that batch's latest debit ledger row. tmpItemID and myReferance set there are
' read again by BeforeSave, which checks quantity, batch stock and credit limit and cancels the
' save unless one branch passes.
Imports HisabSys
Imports HisabSys.Controls
Imports System.ComponentModel


Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits oFormBase

    Private Sub GaldatecMedicineRetailGST_Load(thisObject As Object, e As EventArgs) Handles MyBase.Load

        Try
            With RecNavigator1
                .SetConnString()
                ' The filter is set before SetPARENT so the navigator binds only this journal's
                ' rows, linked to ItemTran through hID.
                .TableParent.Filter = "journalID =" & _myJournalID.ToString
                .SetPARENT(obs, "ItemTran", "hID")

            End With

            ' With no rows the queries use WHERE 1 = 0, which returns empty tables that still have
            ' the columns, so the column setup below works in both cases.
            If obs.Count > 0 Then
                ' The grid is keyed by journal GUID while the totals view is keyed by journal ID.
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If

            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,Net Amount, hID"
                ' Widths of 0 hide the net amount and hID columns while keeping them bound.
                .WidthList = "175,80,0,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick

            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11.0F)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Column 1 is totQty from the select list.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            DataGridView1.GoRowBottom()

            ' Only the column layout is loaded here; in add mode the chosen item is passed to
            ' ShowDgvPreviousSales.
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)

            With Me.dgvPreviousSales
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With dgvPreviousSales.ColDisplay
                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,Qty,Lot%,Lot Ratio"
                .WidthList = "90,100,225,100,70,70,60,60,75,50,100"
            End With

            dgvPreviousSales.Font = New Font(DataGridView1.Font.FontFamily, 11.0F)
            dgvPreviousSales.ColHeades.HeadersHeight = 20

            ' Indexes follow the select list: 4 mrpall, 5 TradeRate, 6 idiscPercent, 7
            ' TradeDiscPercent, 8 totSaleQty at one decimal, 9 LotPercent.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            ' The error is shown and not rethrown, so the form stays open with whatever setup
            ' finished before the failure.
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange

        Try
            ' The per-line accumulators are cleared on every mode change; OnAddEdit clears them
            ' again once its prefill is done.
            myED = 0
            myItemDisc = 0
            myTradeDisc = 0

            Me.txtBatch.Enabled = False
            Me.txtTotQty.Enabled = False
            Me.txtBillRate.Enabled = False
            Me.txtProductName.Enabled = False


            ' Outside add/edit the purchase panel is hidden; OnAddEdit shows it again but keeps it
            ' disabled.
            PanelPurchase.Visible = False
            cboTaxPercent.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            lnTempBillRate = 0
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        ' These option toggles sit outside the Try, so an exception here is not shown through
        ' MyError.
        If ModuleMain1.oOPTION1.SupportCST = True Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If

        If ModuleMain1.oOPTION1.SupportSufferedTax = True Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If

        Try
            PanelPurchase.Visible = True
            PanelPurchase.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""

            ' Current totals are captured before any field is changed by the add/edit.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value

            ' Only add mode prefills from stock; edit mode goes straight to the resets at the end.
            If oAEM1.addmode = True Then
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0
                myReferance = ""
                dtExpDt.Value = Nothing

                Dim lnItemID As Integer = 0
                Dim newQty As Decimal = 0
                Dim myLI As ArrayList = Nothing
                ' Index 0 holds the item ID and index 1 the available quantity; a Nothing result
                ' leaves the ID at 0, which cancels below.
                myLI = ShowItemListArray()
                If myLI IsNot Nothing Then
                    lnItemID = CInt(myLI(0))
                    newQty = CDec(myLI(1))
                End If

                ' An item chosen with a quantity of 0, such as ID 57 with 0 on hand, cancels the
                ' add.
                If lnItemID > 0 AndAlso newQty = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                If lnItemID > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & lnItemID, -100)
                    tmpItemID = obs1.Current("hID")

                    myUnitID = oSQL.Run.GetValue("SELECT unitID FROM items WHERE hID = " & tmpItemID.ToString)
                    ' The item's unit is read first so its conversion ratio can be looked up.
                    lnConversionRatio1 = oSQL.Run.GetValue("SELECT ConversionRatio FROM Units WHERE hID = " & myUnitID.ToString)

                    tagItems()
                    Me.Focus()
                Else
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)

                ' A non-zero automatic discount is stored negated, so an option of 5 puts -5 in
                ' the trade discount; otherwise the customer's trade discount for the item is
                ' used.
                If ModuleMain1.oOPTION1.AutomaticDisc <> 0 Then
                    txtTDiscPer.Text = -1 * ModuleMain1.oOPTION1.AutomaticDisc
                Else
                    txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                End If

                ShowDgvPreviousSales(tmpItemID)

                Dim dtExpiryWarningDays As Object

                dtExpiryWarningDays = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                ' The cutoff is the journal date plus ExpiryWarningDays; with 30 days, only
                ' batches expiring more than 30 days after the bill date count as sellable.
                dtExpiryWarningDays = DateAdd(DateInterval.Day, ModuleMain1.oOPTION1.ExpiryWarningDays, dtExpiryWarningDays)

                ' Stock is grouped by MRP and a group is kept only while its signed quantity sum
                ' is positive; NOLOCK lets the read see uncommitted rows.
                Using dtNewSales As DataTable = oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND expdt>" & oLIB.Dates.ToSaveSql(dtExpiryWarningDays.ToLongDateString) & " AND ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0", -100)

                    If dtNewSales.Rows.Count > 0 Then
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), dtExpiryWarningDays)
                        'Check Expired Batch 
                        Dim Remarks As String = ""

                        ' GetValue takes the first column; a batch expiring on or before the
                        ' cutoff, or with a NULL expiry, falls to the ELSE and yields 'invalid'.
                        Remarks = oSQL.Run.GetValue("SELECT CASE WHEN ExpDt > " & oLIB.Dates.ToSaveSql(dtExpiryWarningDays.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & tmpItemID.ToString & " AND REFERANCE=" & oLIB.Strings.ToSave(myReferance))

                        If Remarks = "invalid" Then
                            ' The default button is No, so pressing Enter cancels the sale of an
                            ' expired batch.
                            If MessageBox.Show("This is a Expiry Item. Do You want to sale this", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                oAEM1.PerformCancel()
                                Me.Focus()
                                btnAdd.Select()
                                RecNavigator1.Refresh()
                                Exit Sub
                            End If
                        End If
                        txtQty.Focus()
                        ' More than one MRP group with stock marks the remarks with "A".
                        If dtNewSales.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If

                    Else
                        ' Unlike the other cancel paths, this one does not refocus the Add button.
                        MessageBox.Show("No Stock Available with in expiry " + dtExpiryWarningDays.ToShortDateString)
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using

                ' The newest purchase-side row (dr_side = 1) for the chosen batch supplies the
                ' defaults below.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)

                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' Quantity defaults to the whole remaining stock of the batch.
                    txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString)
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    CalculateTrade()
                    PurchaseED = CDec(obsItemLedger.Current("EDamt"))
                    TxtPrate.Text = obsItemLedger.Current("Prate")
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount field combines lot and item discount, so 2 and 3 give 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    Dim tmpAddlCess As Object = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)

                    ' A blank AddlCess is skipped, and only a positive value overwrites the field,
                    ' so zero leaves it unchanged.
                    If tmpAddlCess.ToString.Trim <> "" Then
                        If tmpAddlCess > 0 Then
                            txtAddlCessRt.Text = tmpAddlCess
                        End If
                    End If

                    Dim myDiscGap As Decimal = 0
                    Dim myTradeDiscPer As Decimal = 0
                    ' The allowed maximum comes from the trade-to-bill rate gap: trade 100 and
                    ' bill 90 gives 10 / 100 * 100 = 10 percent; with no gap the recorded trade
                    ' discount is used, and a zero trade rate leaves it at 0.
                    myDiscGap = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If myDiscGap = 0 Then
                        myTradeDiscPer = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            myTradeDiscPer = myDiscGap / obsItemLedger.Current("TradeRate") * 100
                        End If
                    End If

                    txtMaxPercent.Text = myTradeDiscPer
                    Me.Focus()
                Else
                    ' "." is the same placeholder batch BeforeSave uses for a blank batch.
                    txtBatch.Text = "."
                End If
                If obsItemTran.Count > 0 Then
                    ' Discounts from the current ItemTran row fill a field only while that field
                    ' is still 0.
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                End If
            End If

            ' These are zeroed for both add and edit after any prefill.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

            Me.Focus()
            txtQty.Select()

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave

        Try
            ' The quantity and net-total checks below read the fields after these two calls have
            ' run.
            CalculateTrade()
            koto()
            Dim blnValid As Boolean = False

            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."

            ' A non-positive quantity can never reach the final branch, so the save stays
            ' cancelled even when no later message is shown.
            If txtTotQty.Value <= 0 Then
                oLIB.Msg.Show("Stock Blank or Negative", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnValid = False
                txtQty.Focus()
            End If

            ' No matching batch rows gives an empty value, which the length check below treats as
            ' no stock.
            Dim strBatchStock As Object = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)

            If Len(strBatchStock.ToString) <= 0 Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnValid = False
                txtQty.Focus()
            ElseIf txtTotQty.Value > strBatchStock And oAEM1.addmode = True Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnValid = False
                txtQty.Focus()
            ElseIf (txtTotQty.Value - StockBeforeEdit) > strBatchStock And oAEM1.editmode = True Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnValid = False
                txtQty.Focus()
            ElseIf lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then
                oLIB.Msg.Show("Credit Limit Exceed", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnValid = False
                oAEM1.PerformCancel()
            ElseIf txtTotQty.Value > 0 Then
                blnValid = True
            End If

            ' Only the last branch sets blnValid, so any failed check cancels the save.
            e.Cancel = Not blnValid

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            ' Any exception during validation also cancels the save.
            e.Cancel = True
        End Try

    End Sub

End Class
End Namespace
