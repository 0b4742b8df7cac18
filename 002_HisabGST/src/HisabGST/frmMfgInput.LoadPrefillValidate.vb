' Drives a per-item line entry form for one journal: on load it binds the journal's item lines and
' totals, and on each add or edit it prefills a line from stock and ledger data before validating
' it at save. The load handler fills DataGridView1 and obsTotal from queries filtered on _myHguid
' and _myJournalID, and lays out an empty previous-sales grid that is filled later for the chosen
' item. AfterModeChange clears the discount accumulators and disables the entry fields. OnAddEdit
' loads the existing line's discounts in edit mode, or runs item pick, stock check, batch pick,
' expiry check and prefill in add mode. BeforeSave checks quantity against batch stock and the
' credit limit.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase

    Private Sub frmMfgInput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' Only rows with dr_side = 0 for this journal's GUID are navigated, and the grid
                ' query below uses the same filter so both list the same lines.
                .TableParent.Filter = "dr_side = 0 and journalGUID =" & oLIB.Strings.ToSave(_myHguid)
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            If obs.Count > 0 Then
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE dr_side = 0 and JournalID = " & _myJournalID.ToString(), -100)
            Else
                ' A WHERE 1 = 0 query returns no rows but keeps the column set, so the caption,
                ' width and Columns(1) formatting below still find their columns on a new journal.
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With


            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,Net Amount, hID"
                ' A width of 0 hides the Net Amount and hID columns, leaving only Item and
                ' Quantity visible.
                .WidthList = "175,80,0,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Column 1 is totQty, shown with two decimals.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            DataGridView1.GoRowBottom()
            ' Bound empty here only to set up columns; ShowDgvPreviousSales fills it once an item
            ' has been picked in add mode.
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
            With dgvPreviousSales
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

            dgvPreviousSales.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Columns 4 to 9 are mrpall, TradeRate, idiscPercent, TradeDiscPercent, totSaleQty and
            ' LotPercent; quantity gets one decimal and LotPercentTxt keeps its raw text.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"

            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every mode change and puts the form back to its idle state, so values from a
    ''' finished or cancelled line do not carry into the next one.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            myED = 0
            myItemDisc = 0
            myTradeDisc = 0
            myHiddenDisc = 0
            cboTaxPercent.Enabled = False
            txtBatch.Enabled = False
            txtTotQty.Enabled = False
            txtBillRate.Enabled = False
            txtRemarks.Enabled = False
            TxtNetPurchaseRate.Enabled = False
            txtProductName.Enabled = False
            PanelPurchase.Visible = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            ' A nonzero lnTempBillRate replaces the ledger TradeRate as the bill rate during
            ' add-mode prefill, so clearing it here restores the default.
            lnTempBillRate = 0
            If ModuleMain1.oOPTION1.UseHiddenDiscount = True Then
                lblHiddenDiscount.Visible = True
                TxtHiddenDiscount.Visible = True
            Else
                lblHiddenDiscount.Visible = False
                TxtHiddenDiscount.Visible = False
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prefills the entry fields when a line is added or edited and may cancel the add when no
    ''' item, stock or valid batch is chosen.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try


            PanelPurchase.Visible = True
            PanelPurchase.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            ' Snapshot of the totals before the line changes.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                ' In edit mode the latest dr_side = 0 ledger row for the current reference and the
                ' current line's ItemID supplies the discounts last saved.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then

                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' Both percentages appear in one box; for example, LotPercent 2 plus
                    ' IdiscPercent 3 shows 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    ' When TradeRate equals BillRate the stored trade discount percent is used.
                    ' Otherwise the percent is rebuilt from the rate gap: TradeRate 100 and
                    ' BillRate 90 give 10 / 100 * 100 = 10. A TradeRate of 0 or less leaves it at
                    ' 0.
                    Dim lnDiff As Decimal = (obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate"))
                    Dim lnTempTradeDiscPercent As Decimal
                    If lnDiff = 0 Then
                        lnTempTradeDiscPercent = obsItemLedger.Current("TradeDiscPercent")

                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then lnTempTradeDiscPercent = (lnDiff / obsItemLedger.Current("TradeRate")) * 100

                    End If
                    txtMaxPercent.Text = lnTempTradeDiscPercent
                End If

            End If
            If oAEM1.addmode = True Then
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0
                myReferance = ""
                dtExpDt.Value = Nothing
                Dim lnItemID As Integer = 0
                Dim lnStock As Decimal = 0
                Dim alArrEditMode As ArrayList = Nothing
                ' If the picker returns Nothing, lnItemID stays 0 and the add is cancelled by the
                ' else branch below.
                alArrEditMode = ShowItemListArray()
                If Not alArrEditMode Is Nothing Then
                    lnItemID = alArrEditMode(0)
                    lnStock = alArrEditMode(1)
                End If

                ' Element 1 of the picker result is the stock; an item chosen with zero stock
                ' cancels the add before any batch lookup.
                If lnItemID > 0 AndAlso lnStock = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Focus()
                    btnAdd.Select()
                    Return
                Else
                    If lnItemID > 0 Then
                        obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & lnItemID, -100)
                        tmpItemID = obs1.Current("hID")
                        Call tagItems()
                        Focus()
                    Else
                        obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                        tmpItemID = 0
                        oAEM1.PerformCancel()
                        Focus()
                        btnAdd.Select()
                        Return
                    End If
                End If

                ShowDgvPreviousSales(tmpItemID)
                Dim lnExpiryPeriod As Object
                lnExpiryPeriod = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString())
                ' The cut-off date is the journal date plus ExpiryWarningDays; with 30 days, any
                ' batch expiring on or before that date counts as an expiry item.
                lnExpiryPeriod = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, lnExpiryPeriod)
                ' One row per MRP that still has positive sale quantity; no rows means nothing is
                ' salable and the add is cancelled.
                Using ds As DataTable = oSQL.openQuery("SELECT SUM(SaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.BatchStockDetails WITH (NOLOCK)
                                                                    WHERE ItemID = " & tmpItemID.ToString() & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SaleQty)>0", -100)
                    If ds.Rows.Count > 0 Then

                        oLIB.Systems.ShowWaitInFormReset = False
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), lnExpiryPeriod)

                        Dim str_Remarks As String = ""
                        ' The CASE column gives 'valid' only when the chosen batch's ExpDt is
                        ' later than the cut-off, so a batch expiring near the journal date needs
                        ' the user's consent.
                        str_Remarks = oSQL.Run.GetValue("SELECT CASE WHEN ExpDt > " & oLIB.Dates.ToSaveSql(lnExpiryPeriod.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & tmpItemID.ToString() & " AND REFERANCE=" & oLIB.Strings.ToSave(myReferance))
                        If str_Remarks = "invalid" Then
                            Dim iResult As DialogResult = MessageBox.Show("This is a Expiry Item. Do You want to sale this", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                            If iResult = DialogResult.No Then
                                oAEM1.PerformCancel()
                                Focus()
                                btnAdd.Select()
                                RecNavigator1.Refresh()
                                Exit Sub
                            End If
                        End If
                        txtQty.Focus()

                        ' More than one row means the item is in stock at more than one MRP, and
                        ' the remarks box is marked "A".
                        If ds.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If

                    Else
                        MessageBox.Show("No Stock Available with in expiry " & lnExpiryPeriod.ToShortDateString)
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using

                ' Unlike edit mode, the prefill row is the latest dr_side = 1 ledger row for the
                ' chosen batch reference.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' The quantity starts at the full remaining sale quantity of that batch
                    ' reference.
                    txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString())
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")
                    TxtPrate.Text = obsItemLedger.Current("Prate")
                    ' A DBNull expiry is replaced by oLIB.Dates.DateNull before it reaches the
                    ' date picker.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")) = True, oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    Dim lnAddlCessRate = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString())
                    ' A blank AddlCess is skipped before the numeric test, and only a positive
                    ' rate is written, so a zero leaves the box as it was.
                    If lnAddlCessRate.ToString.Trim <> "" Then
                        If lnAddlCessRate > 0 Then txtAddlCessRt.Text = lnAddlCessRate
                    End If
                    Dim lnDiff As Decimal = (obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate"))
                    Dim lnTempTradeDiscPercent As Decimal
                    If lnDiff = 0 Then
                        lnTempTradeDiscPercent = obsItemLedger.Current("TradeDiscPercent")

                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then lnTempTradeDiscPercent = (lnDiff / obsItemLedger.Current("TradeRate")) * 100

                    End If
                    txtMaxPercent.Text = lnTempTradeDiscPercent
                Else
                    ' With no ledger row the batch becomes ".", the same placeholder BeforeSave
                    ' uses for a blank batch.
                    txtBatch.Text = "."
                End If
                ' Discounts from obsItemTran fill a box only while it is still 0, so a value
                ' already entered is kept; Excise goes into the hidden discount box.
                If obsItemTran.Count > 0 Then
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then
                        txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    End If
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If
                    If obsItemTran.Current("Excise") > 0 And TxtHiddenDiscount.Value = 0 Then
                        TxtHiddenDiscount.Text = obsItemTran.Current("Excise")
                    End If
                End If
            End If

            ' Net purchase rate is Prate plus tax: Prate 100 at 12 percent gives 100 + 100 * 12 *
            ' 0.01 = 112.
            TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value) + CDbl(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01
            ' The accumulators are zeroed again after prefill in both modes.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0
            myHiddenDisc = 0
            Focus()
            txtQty.Select()



        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the form in add or edit mode so the user can correct the quantity.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim flgValidation As Boolean = False
            ' A blank batch is stored as "." rather than empty.
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."

            ' Zero or negative quantity is rejected at once, before any stock query.
            If txtTotQty.Value <= 0 Then
                oLIB.Msg.Show("Stock Blank or Negative", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                flgValidation = False
                txtQty.Focus()
                e.Cancel = True
                Exit Sub
            End If
            ' Remaining sale quantity for this item and batch reference; a DBNull result gives an
            ' empty string and takes the first branch.
            Dim lnStock = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString() & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString())


            If Len(lnStock.ToString) <= 0 Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                flgValidation = False
                txtQty.Focus()

            ElseIf txtTotQty.Value > lnStock And oAEM1.addmode = True Then

                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                flgValidation = False
                txtQty.Focus()

            ElseIf txtTotQty.Value - StockBeforeEdit > lnStock And oAEM1.editmode = True Then

                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                flgValidation = False
                txtQty.Focus()

            ElseIf lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then

                HisabSys.oLIB.Msg.Show("Credit Limit Exceed", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                flgValidation = False
                oAEM1.PerformCancel()
            Else
                flgValidation = True
            End If

            ' Every failed branch leaves flgValidation False, so the save goes ahead only through
            ' the final Else.
            e.Cancel = Not flgValidation

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
End Class
End Namespace
