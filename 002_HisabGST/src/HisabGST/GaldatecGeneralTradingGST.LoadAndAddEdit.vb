' Runs the item-entry side of a sales voucher form for one journal. Load points the record
' navigator at that journal's ItemTran rows, fills the item grid and totals, and sets up the
' previous-sales grid. Each change of add/edit mode clears the discount accumulators and locks the
' computed fields. OnAddEdit then fills the entry fields: in edit mode from the latest ledger row
' of the current batch, and in add mode through item choice, stock check and batch lookup.
' BeforeSave checks quantity, batch stock and credit limit before the save. The methods share
' myReferance (the chosen batch reference), tmpItemID and obsItemLedger.
Imports HisabSys

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST : Inherits oFormBase
    'variables

    Private Sub GaldatecGeneralTradingGST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Customer ID 27 sets the cash-customer flag. For a cash customer, add mode skips the
            ' customer-specific item and trade discount lookup.
            If _myCustomerID = 27 Then IsCashCustomer = True Else IsCashCustomer = False
            'SETUP NAVIGATOR
            With RecNavigator1
                Call .SetConnString()
                ' The parent table filter limits the navigator to this journal's rows before
                ' SetPARENT binds obs to ItemTran on hID.
                .TableParent.Filter = "journalID =" & _myJournalID.ToString()
                Call .SetPARENT(obs, "ItemTran", "hID")
            End With
            'getItems
            If obs.Count > 0 Then
                ' Rows are ordered by hID, so GoRowBottom later lands on the highest hID. The item
                ' grid filters by journal GUID, while the totals filter by journal ID.
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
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
            With Me.DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,Net Amount, hID"
                ' A width of 0 hides Net Amount and hID, but both stay in the bound data.
                .WidthList = "175,80,0,0"
            End With
            With Me.DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Column 1 is totQty from the query above, shown with two decimals.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.GoRowBottom()
            'Load Item Tran Grid
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt,totSaleQty FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
            With Me.dgvPreviousSales
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With Me.dgvPreviousSales.ColDisplay
                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,Qty,Lot%,Lot Ratio"
                .WidthList = "90,100,225,100,70,70,60,60,75,50,100"
            End With
            dgvPreviousSales.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            Me.dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Indexes follow the SELECT order, so columns 4 to 9 run from mrpall through
            ' LotPercent. Index 8 gets one decimal and the rest get two.
            Me.dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            Me.dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on every mode change, so each new add or edit starts with zeroed discount accumulators,
    ''' locked computed fields and a hidden purchase panel.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            myED = 0
            myItemDisc = 0
            myTradeDisc = 0

            txtBatch.Enabled = False
            txtTotQty.Enabled = False
            TxtNetPurchaseRate.Enabled = False
            txtProductName.Enabled = False

            PanelPurchase.Visible = False
            cboTaxPercent.Enabled = False

            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            ' With lnTempBillRate at zero, add mode takes the bill rate from the ledger TradeRate.
            lnTempBillRate = 0
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' These option checks sit outside the Try, so an error here is not passed to ShowError.
        If oOPTION1.SupportCST Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If
        If oOPTION1.SupportSufferedTax Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If
        Try
            PanelPurchase.Visible = True
            ' The purchase panel is shown but disabled, so the purchase figures can be seen but
            ' not edited.
            PanelPurchase.Enabled = False

            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""

            ' Totals are captured before the entry changes them.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value
            ' Edit only: reloads the newest debit-side ledger row for the current item and the
            ' batch held in myReferance.
            If oAEM1.editmode And oAEM1.addmode = False Then

                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount box shows lot and item discount combined. For example,
                    ' LotPercent 2 plus IdiscPercent 3 gives 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    'START MaxPercent
                    Dim TdiscPercent As Decimal, lTRate As Decimal
                    ' Max percent is the gap between trade rate and bill rate as a share of trade
                    ' rate. For example, TradeRate 100 and BillRate 90 give 10, which is 10%.
                    ' Equal rates fall back to the stored TradeDiscPercent. Unequal rates with
                    ' TradeRate 0 or below leave it at 0.
                    lTRate = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If lTRate = 0 Then
                        TdiscPercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            TdiscPercent = (lTRate / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    'START MaxPercent
                    txtMaxPercent.Text = TdiscPercent
                End If

            End If
            If oAEM1.addmode Then

                ' A new line has no pre-edit profit or amount to offset.
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0

                'make ref empty
                myReferance = ""

                'Show ITems List
                dtExpDt.Value = Nothing
                Dim myResult As Integer = 0
                Dim myAvlStock As Decimal = 0
                Dim lArrayList As ArrayList = Nothing
                ' ShowItemListArray returns the chosen item hID and its available stock. Nothing
                ' leaves both at 0, which leads to the cancel branch below.
                lArrayList = ShowItemListArray()
                If lArrayList IsNot Nothing Then
                    myResult = lArrayList(0)
                    myAvlStock = lArrayList(1)
                End If
                ' An item was chosen but has no stock, so the add is cancelled and focus goes back
                ' to the Add button.
                If myResult > 0 AndAlso myAvlStock = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If
                If myResult > 0 Then
                    ' Loads the chosen item, and tagItems copies its values into the entry fields.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & myResult, -100)
                    tmpItemID = obs1.Current("hID")
                    tagItems() 'Display itemsList values

                    Me.Focus()
                Else
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    tmpItemID = 0

                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                'IID-TID
                If IsCashCustomer = False Then
                    ' Only credit customers get the customer and item-specific discounts.
                    txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)
                    txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                Else
                End If
                ShowDgvPreviousSales(tmpItemID)
                Dim journalDt As Object = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString())
                ' Batch lookup cutoff is the journal date plus ExpiryWarningDays. For example, a
                ' journal on the 1st with 30 days gives the 31st.
                journalDt = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, journalDt)
                ' Groups the item's valid stock by MRP and keeps groups with positive quantity.
                ' Any row means stock exists, and more than one row means stock at several MRPs.
                Using dt = oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND ItemID = " & tmpItemID.ToString + "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0", -100)
                    If dt.Rows.Count > 0 Then
                        ' The chosen batch reference is kept in myReferance. The ledger query, the
                        ' quantity fill and BeforeSave's stock check all use it.
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), journalDt)
                        txtQty.Focus()
                        If dt.Rows.Count > 1 Then txtRemarks.Text = "A" Else txtRemarks.Text = ""
                    Else
                        MessageBox.Show("No Stock Available")
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using


                'start remove dirty data
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' Quantity is prefilled with the whole remaining stock of the batch.
                    txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString())
                    ' A nonzero lnTempBillRate overrides the ledger trade rate.
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")
                    TxtPrate.Text = obsItemLedger.Current("Prate")
                    ' A DBNull expiry becomes oLIB.Dates.DateNull.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))

                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    'Start Addl Cess
                    Dim dblAddlCess = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)
                    ' An empty result is skipped, and only a positive cess is written. Otherwise
                    ' the box keeps its current text.
                    If dblAddlCess.ToString.Trim <> "" Then
                        If dblAddlCess > 0 Then
                            txtAddlCessRt.Text = dblAddlCess
                        End If
                    End If
                    'End Addl Cess
                    'START MaxPercent
                    Dim TdiscPercent As Decimal, lTRate As Decimal
                    lTRate = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If lTRate = 0 Then
                        TdiscPercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            TdiscPercent = (lTRate / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    'START MaxPercent
                    txtMaxPercent.Text = TdiscPercent
                Else
                    ' Batch is mandatory, so "." stands in when no ledger row exists. BeforeSave
                    ' applies the same rule.
                    txtBatch.Text = "." 'Mandatory 
                End If
                If obsItemTran.Count > 0 Then
                    ' Discounts from obsItemTran fill a box only when it is still 0 after the
                    ' customer lookup.
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                End If
            End If
            ' Net purchase rate is purchase rate plus tax. For example, Prate 100 at 12% gives 100
            ' + 100 × 12 × 0.01 = 112.
            TxtNetPurchaseRate.Text = TxtPrate.Value + TxtPrate.Value * Me.TxtTaxPercent.Text * 0.01
            ' Zeroed again after all fields are filled, as in AfterModeChange.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0
            Me.Focus()
            txtQty.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The checks form one ElseIf chain, so only the first stock or credit failure shows a message.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Dim IsPass As Boolean = False
        Try
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "." 'Mandatory
            ' This check does not end the chain. The final Else sets IsPass from the quantity
            ' again, so a non-positive quantity still blocks the save.
            If txtTotQty.Value <= 0 Then
                oLIB.Msg.Show("Stock Blank or Negative", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsPass = False
                txtQty.Focus()
            End If
            ' Sums sale quantity for this item and batch. With no matching rows the value is empty
            ' and Len is 0, which the first branch catches.
            Dim myStock = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)
            If Len(myStock.ToString) <= 0 Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsPass = False
                txtQty.Focus()
            ElseIf txtTotQty.Value > myStock And oAEM1.addmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsPass = False
                txtQty.Focus()
            ElseIf txtTotQty.Value - StockBeforeEdit > myStock And oAEM1.editmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsPass = False
                txtQty.Focus()
            ElseIf lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then
                oLIB.Msg.Show("Credit Limit Exceed", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsPass = False
                oAEM1.PerformCancel()
            Else
                ' Every check passed, so saving depends only on the quantity being positive.
                IsPass = (txtTotQty.Value > 0)
            End If

            ' Cancelling the event stops the save, as an exception does too.
            e.Cancel = Not IsPass
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' Any error also blocks the save.
            e.Cancel = True
        End Try
    End Sub

End Class
End Namespace
