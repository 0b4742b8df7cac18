' This partial form loads, prepares and checks the item lines of one journal, chosen by
' _myJournalID and _myHguid. On load it binds the navigator to that journal's ItemTran rows and
' fills the item grid and the totals, or binds empty result sets when there are no lines. Entering
' add mode lets the user pick an item and a salable batch, then copies that batch's rates, MRP,
' expiry and discounts into the entry fields. Edit mode reloads only the discount fields.
' BeforeSave checks quantity, batch stock and credit limit, and cancels the save when a check
' fails. The handlers share form state such as myReferance, tmpItemID, obsItemLedger and
' lnTempBillRate.
Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    Private Sub GaldatecPositiveDiscount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' IsCashCustomer is True only for customer ID 27. OnAddEdit runs the customer-specific
            ' discount lookup only when it is False.
            If _myCustomerID = 27 Then
                IsCashCustomer = True
            Else
                IsCashCustomer = False
            End If

            ' The parent table is filtered to this journal before SetPARENT, so obs holds only
            ' this journal's ItemTran rows. obs.Count then decides below which grid queries run.
            With Me.RecNavigator1
                .SetConnString()
                .TableParent.Filter = "journalID =" & _myJournalID.ToString
                .SetPARENT(obs, "ItemTran", "hID")
            End With


            ' With no lines, the "WHERE 1 = 0" queries return no rows but still supply the column
            ' schema, so the captions, widths and Columns(index) formats set below still find
            ' their columns.
            If obs.Count > 0 Then
                ' The grid is filtered by the journal GUID and the totals by the journal ID, so
                ' both values must identify the same journal.
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", HisabSys.eConnString.Bussiness, -100)
                obsTotal.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ", HisabSys.eConnString.Bussiness, -100)
                obsTotal.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If

            With DataGridView1
                .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            With DataGridView1.ColDisplay
                ' Captions and widths follow the SELECT column order, and the last two columns get
                ' zero width.
                .CaptionList = "Item, Quantity,Net Amount, hID"
                .WidthList = "175,80,0,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = System.Drawing.Color.Pink
                .FillColor.FillColorA = System.Drawing.Color.DarkGreen
                .FillColor.FillColorB = System.Drawing.Color.Yellow
                .FillColor.FillColorC = System.Drawing.Color.Firebrick
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Index 1 is totQty in the SELECT order. Reordering the query changes which column
            ' gets the "n2" format.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            DataGridView1.GoRowBottom()
            '=======================================================PreviousSales
            dgvPreviousSales.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1=0", HisabSys.eConnString.Bussiness, -100)
            With dgvPreviousSales
                .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With

            With dgvPreviousSales.ColDisplay
                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,Qty,Lot%,Lot Ratio"
                .WidthList = "90,100,225,100,70,70,60,60,75,50,100"
            End With

            dgvPreviousSales.Font = New Font(DataGridView1.Font.FontFamily, 11)
            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Indexes 4 to 9 map to mrpall, TradeRate, idiscPercent, TradeDiscPercent, totSaleQty
            ' (one decimal) and LotPercent. Date, bill, party, batch and lot ratio keep the
            ' default format.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After each mode change this clears the running discount and ED values, locks the batch,
    ''' quantity and product fields, and hides the purchase panel. Resetting lnTempBillRate to 0
    ''' makes the next add take its bill rate from the ledger row.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            myED = 0
            myItemDisc = 0
            myTradeDisc = 0

            txtBatch.Enabled = False
            txtTotQty.Enabled = False
            txtProductName.Enabled = False
            PanelPurchase.Visible = False

            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            lnTempBillRate = 0
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' The NCCD, cess and suffered-tax fields are enabled only when the matching options are
        ' on. This runs outside the Try block.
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

        Dim TradePercent As Decimal
        Dim myTradeDiscperc As Decimal

        Try
            PanelPurchase.Visible = True
            PanelPurchase.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""

            ' Profit and net totals are captured before the line is changed.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value

            ' Edit mode only: discounts are reloaded from the newest debit-side ledger row for the
            ' stored batch reference and the current line's item.
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                obsItemLedger.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC", HisabSys.eConnString.Bussiness, -100)

                If obsItemLedger.Count > 0 Then
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount field shows the lot percent plus the item discount
                    ' percent; for example, 2 + 3 shows 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    ' Despite its name, this holds the rate difference. If TradeRate equals
                    ' BillRate, the stored TradeDiscPercent is used. Otherwise the percent is
                    ' derived: TradeRate 100 and BillRate 92 give 8 / 100 * 100 = 8. If TradeRate
                    ' is 0 or less, the result stays 0.
                    myTradeDiscperc = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If myTradeDiscperc = 0 Then
                        TradePercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            TradePercent = (myTradeDiscperc / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    txtMaxPercent.Text = TradePercent
                End If

            End If

            If oAEM1.addmode = True Then
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0
                myReferance = ""
                dtExpDt.Value = Nothing

                'select current item
                Dim ItemID As Integer = 0
                Dim Stock As Decimal = 0
                Dim arrItemList As ArrayList = Nothing
                ' ShowItemListArray returns the item ID at index 0 and the stock at index 1.
                ' Nothing leaves ItemID at 0, which cancels the add below.
                arrItemList = ShowItemListArray()
                If arrItemList IsNot Nothing Then
                    ItemID = arrItemList(0)
                    Stock = arrItemList(1)
                End If

                ' A selected item with zero stock cancels add mode and returns focus to the Add
                ' button.
                If ItemID > 0 AndAlso Stock = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                If ItemID > 0 Then
                    ' tmpItemID comes from the loaded row. Every later query here and the stock
                    ' check in BeforeSave use it.
                    obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & ItemID, -100)
                    tmpItemID = obs1.Current("hID")
                    Me.tagItems()
                    Me.Focus()
                Else
                    obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If


                ' Cash customers keep whatever discount percents the fields already hold.
                If IsCashCustomer = False Then
                    '===============================assign customer's item based trade discount percent
                    txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)
                    txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                    '====================================================================================================
                Else

                End If


                ShowDgvPreviousSales(tmpItemID)

                Dim MySaleDate As Object
                ' The cutoff passed to the batch lookup is the journal date plus
                ' ExpiryWarningDays; for example, 30 days moves it a month past the sale date.
                MySaleDate = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                MySaleDate = DateAdd(DateInterval.Day, ModuleMain1.oOPTION1.ExpiryWarningDays, CDate(MySaleDate))

                ' Net stock is grouped by MRP and only positive groups are kept. No rows means no
                ' stock. More than one MRP group sets the remarks to "A". Using disposes the table
                ' at the end of the block.
                Using stocktbl As DataTable = HisabSys.DataMaster.oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0", -100)
                    If stocktbl.Rows.Count > 0 Then
                        ' The chosen batch reference keys the ledger and BatchStock queries below
                        ' and the stock check in BeforeSave.
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), MySaleDate)

                        txtQty.Focus()
                        If stocktbl.Rows.Count > 1 Then
                            Me.txtRemarks.Text = "A"
                        Else
                            Me.txtRemarks.Text = ""
                        End If
                    Else
                        MessageBox.Show("No Stock Available")
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using

                ' The newest debit-side ledger row for the chosen batch supplies the line's
                ' fields. Without such a row the batch becomes "." and the other fields are left
                ' as they were.
                obsItemLedger.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString & " ORDER BY journal_dt DESC", HisabSys.eConnString.Bussiness, -100)
                If obsItemLedger.Count > 0 Then
                    myBatch = CStr(obsItemLedger.Current("batch"))
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch

                    ' The quantity is preset to the full remaining stock of this batch.
                    txtQty.Text = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString)

                    ' A zero lnTempBillRate, as reset in AfterModeChange, takes the bill rate from
                    ' the ledger's TradeRate. Otherwise the held rate is reused.
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If

                    txtMrpAll.Text = obsItemLedger.Current("mrpall")

                    PurchaseED = obsItemLedger.Current("EDamt")
                    TxtPrate.Text = obsItemLedger.Current("Prate")

                    ' A DBNull expiry is mapped to DateNull, because the picker cannot take
                    ' DBNull.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), HisabSys.oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")

                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    '====================== Add Addl Cess
                    Dim myAddlCess As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)
                    ' AddlCess is copied only when it is non-blank and positive; otherwise
                    ' txtAddlCessRt keeps its value.
                    If myAddlCess.ToString.Trim <> "" Then
                        If myAddlCess > 0 Then
                            txtAddlCessRt.Text = myAddlCess
                        End If
                    End If


                    Dim myTradeDiscPer As Decimal
                    Dim lnTradeRate As Decimal = 0

                    ' This is the same derivation as in the edit path: TradeRate 50 and BillRate
                    ' 45 give 5 / 50 * 100 = 10.
                    myTradeDiscPer = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If myTradeDiscPer = 0 Then
                        lnTradeRate = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            lnTradeRate = (myTradeDiscPer / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    Me.txtMaxPercent.Text = lnTradeRate
                Else
                    txtBatch.Text = "."
                End If

                ' obsItemTran's percents fill a discount field only when they are positive and
                ' that field is still 0, so customer-specific discounts win.
                If obsItemTran.Count > 0 Then
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then
                        txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    End If

                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If
                End If
            End If


            ' The discount and ED values are cleared again after all fields are filled, so both
            ' modes begin the line from zero.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

            Me.Focus()

            txtQty.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim myresult As Boolean = False
            Dim myavailable As Object
            ' A blank batch is saved as ".", the same placeholder used when no ledger row is
            ' found.
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."
            ' A total quantity of zero or less cancels the save at once and skips the stock query.
            If txtTotQty.Value <= 0 Then

                HisabSys.oLIB.Msg.Show("Stock Blank or Negative", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                myresult = False
                txtQty.Focus()
                e.Cancel = True
                Exit Sub
            End If

            ' Available stock is the BatchStock sum for this item and batch reference. When no
            ' rows match, the sum is NULL and its string is empty, which triggers the first branch
            ' below.
            myavailable = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & HisabSys.oLIB.Strings.ToSave(myReferance).ToString)

            ' Checks run in order and the first failure wins. In edit mode only the increase is
            ' tested: StockBeforeEdit 10, a new total of 15 and 3 available give 5 > 3, which is
            ' rejected. A credit-limit breach, checked only when lnDueLimit > 0, also cancels the
            ' whole add or edit.
            If Len(myavailable.ToString) <= 0 Then
                HisabSys.oLIB.Msg.Show("Adequete stock not available", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                myresult = False
                txtQty.Focus()
            ElseIf txtTotQty.Value > myavailable And oAEM1.addmode = True Then

                HisabSys.oLIB.Msg.Show("Adequete stock not available", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                myresult = False
                txtQty.Focus()
            ElseIf txtTotQty.Value - StockBeforeEdit > myavailable And oAEM1.editmode = True Then
                HisabSys.oLIB.Msg.Show("Adequete stock not available", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                myresult = False
                txtQty.Focus()
            ElseIf lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then
                HisabSys.oLIB.Msg.Show("Credit Limit Exceed", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Exclamation)
                myresult = False
                oAEM1.PerformCancel()
            Else
                myresult = True
            End If

            ' The save goes ahead only when every check passed. Any exception also cancels it.
            e.Cancel = Not myresult
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub
End Class
End Namespace
