' Drives one sales journal's item lines: on load it ties the record navigator to this journal and
' fills the item grid, the totals source and an empty previous-sales grid. Each mode change clears
' the discount accumulators and locks the entry fields. On add or edit it re-reads the latest
' debit-side ledger entry for a batch reference to fill batch, rates, expiry and discount fields.
' In add mode it first has the user pick an item and a salable batch, checking stock and expiry
' against the journal date. State shared across these steps includes myReferance, lnTempBillRate,
' the my* discount fields and the obs, obs1, obsItemLedger and obsItemTran sources.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports System.Math
Imports HisabGSTES

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

#Region "Global Declaration"

#End Region

    ''' <summary>
    ''' When the navigator has no rows, the same queries run with WHERE 1 = 0, so the grids still
    ''' get their column schema and the caption, width and format settings below have columns to
    ''' index.
    ''' </summary>
    Private Sub GaldatecGST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                .TableParent.Filter = "journalID =" & _myJournalID.ToString
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            If obs.Count > 0 Then
                ' Grid rows are matched on the journal GUID, quoted through ToSave, while the
                ' totals use the numeric journal ID; both values must refer to the same journal.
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
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,Net Amount, hID"
                ' The two zero widths keep Net Amount and hID in the data source while taking no
                ' visible space.
                .WidthList = "175,80,0,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Column indexes are zero-based in SELECT order, so column 1 is totQty.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            ' Rows are ordered by hID, so this shows the most recently added line.
            DataGridView1.GoRowBottom()
            ' Starts with schema only; ShowDgvPreviousSales fills it once an item is picked in add
            ' mode.
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt,totSaleQty FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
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
            dgvPreviousSales.Font = New Font(DataGridView1.Font.FontFamily, 11)
            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' The numeric formats follow the SELECT order: columns 4 to 9 run from mrpall to
            ' LotPercent.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            ' Errors are shown, not rethrown, so a failure part-way leaves the grids only partly
            ' configured.
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' The discount accumulators are zeroed on every mode change so a previous line's
            ' values do not carry into the next one.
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
            ' Clearing lnTempBillRate makes add mode take the bill rate from the ledger's trade
            ' rate, unless something sets it again first.
            lnTempBillRate = 0
            ' The hidden discount label and box follow the option on every mode change.
            If oOPTION1.UseHiddenDiscount Then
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
    ''' The option checks run before the Try, so an exception there is not routed to
    ''' MyError.ViewSingle.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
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
            ' The panel is shown but disabled, so purchase figures can be read but not edited.
            PanelPurchase.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            ' The totals are captured before the line changes.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value

            Dim myDisc As Decimal
            ' Editing only: the ledger lookup uses myReferance as left by the earlier add and the
            ' ItemID of the navigator's current row.
            If oAEM1.editmode And Not oAEM1.addmode Then
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount box shows lot percent and item discount percent added
                    ' together.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    ' The gap between trade rate and bill rate gives the maximum discount: with
                    ' TradeRate 50 and BillRate 45, the gap is 5 and myDisc is 5 / 50 * 100 = 10.
                    ' With no gap the stored trade discount is used; a non-positive trade rate
                    ' with a gap leaves myDisc at 0.
                    Dim myTempRate1 As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If myTempRate1 = 0 Then
                        myDisc = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            myDisc = myTempRate1 / obsItemLedger.Current("TradeRate") * 100
                        End If
                    End If
                    txtMaxPercent.Text = myDisc

                End If
            End If

            ' The before-edit figures and the reference are reset so nothing from an earlier line
            ' leaks into the new one.
            If oAEM1.addmode Then
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0
                myReferance = ""
                dtExpDt.Value = Nothing
                Dim ItemID1 As Integer = 0
                Dim Qty1 As Decimal = 0
                Dim oAL1 As ArrayList = Nothing
                ' The first element is taken as the item ID and the second as its quantity;
                ' Nothing leaves both at 0, which cancels the add below.
                oAL1 = ShowItemListArray()
                If Not oAL1 Is Nothing Then
                    ItemID1 = oAL1(0)
                    Qty1 = oAL1(1)
                End If

                ' An item with zero quantity cancels the add and returns focus to the Add button.
                If ItemID1 > 0 AndAlso Qty1 = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                If ItemID1 > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & ItemID1, -100)
                    tmpItemID = obs1.Current("hID")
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
                ' Discount defaults come from the customer and item; zeros may be filled from
                ' obsItemTran further down.
                txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)
                txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                TxtHiddenDiscount.Text = TagHiddenDiscount(_myCustomerID, tmpItemID)
                ShowDgvPreviousSales(tmpItemID)
                ' The expiry cutoff is the journal date plus ExpiryWarningDays: a journal dated D
                ' with 30 warning days gives D + 30.
                Dim dt As Object = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                dt = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, dt)

                'checking for saleable stock
                Using dt1 As DataTable = oSQL.openQuery("SELECT SUM(SaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.BatchStockDetails WITH (NOLOCK)
                                                                    WHERE ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SaleQty)>0", -100)
                    ' Only item and MRP groups whose summed sale quantity is positive count as
                    ' salable; with none, the add is cancelled after a message.
                    If dt1.Rows.Count > 0 Then
                        oLIB.Systems.ShowWaitInFormReset = False
                        ' The user picks a batch reference from the salable batches, with the
                        ' cutoff date passed in.
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), dt)
                        'check expiry of goods stock
                        Dim myRemarks As String = ""
                        ' GetValue returns the CASE column, so an expiry on or before the cutoff
                        ' yields 'invalid' and asks for confirmation, with No as the default
                        ' button.
                        myRemarks = oSQL.Run.GetValue("SELECT CASE WHEN ExpDt > " & Dates.ToSaveSql(dt.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & tmpItemID.ToString & " AND REFERANCE=" & ToSave(myReferance))
                        If myRemarks = "invalid" Then
                            Dim r = MessageBox.Show("This is a Expiry Item. Do You want to sale this", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                            If r = Windows.Forms.DialogResult.No Then
                                oAEM1.PerformCancel()
                                Me.Focus()
                                btnAdd.Select()
                                RecNavigator1.Refresh()
                                Exit Sub
                            End If
                        End If
                        txtQty.Focus()

                        'if goods stock available more then one referance then allow to changing referance
                        If dt1.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If
                    Else
                        ' This path cancels without resetting focus, unlike the other cancel
                        ' paths.
                        MessageBox.Show("No Stock Available with in expiry " + dt.ToShortDateString)
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If

                End Using

                ' The latest debit-side ledger row for the chosen reference supplies batch, rates,
                ' expiry and discounts.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' The quantity defaults to all remaining sale quantity under that reference.
                    txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString)
                    ' A nonzero lnTempBillRate overrides the ledger trade rate as the bill rate.
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")
                    TxtPrate.Text = obsItemLedger.Current("Prate")
                    ' A null expiry becomes oLIB.Dates.DateNull instead of reaching the date
                    ' control as DBNull.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
                    Dim AddlCess As Object = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)
                    ' The additional cess rate is set only when the item's value is non-blank and
                    ' positive; otherwise the box keeps its earlier value.
                    If AddlCess.ToString.Trim <> "" Then
                        If AddlCess > 0 Then
                            txtAddlCessRt.Text = AddlCess
                        End If
                    End If
                    ' Same maximum-discount rule as in edit mode.
                    Dim myTempRate1 As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    If myTempRate1 = 0 Then
                        myDisc = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If (obsItemLedger.Current("TradeRate") > 0) Then
                            myDisc = myTempRate1 / obsItemLedger.Current("TradeRate") * 100
                        End If
                    End If
                    txtMaxPercent.Text = myDisc
                Else
                    ' With no ledger row, the batch is set to "." and the rate and expiry fields
                    ' are left as they were.
                    txtBatch.Text = "."
                End If
                ' The obsItemTran values fill only the discounts the customer lookups left at
                ' zero; its Excise column feeds the hidden discount.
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

            ' Net purchase rate is Prate plus tax: with Prate 100 and tax 12, it is 100 + 100 * 12
            ' * 0.01 = 112. This runs in both add and edit.
            TxtNetPurchaseRate.Text = TxtPrate.Value + (TxtPrate.Value * TxtTaxPercent.Text * 0.01)

            ' The accumulators are cleared again after loading so calculations for this line start
            ' from zero.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0
            myHiddenDisc = 0

            Me.Focus()
            txtQty.Select()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

End Class
End Namespace
