' Drives the item-entry side of a wholesale GST sale form. Load scopes the navigator to the
' current journal, fills the item and totals grids, and lays out both grids. AfterModeChange
' clears discount state and locks entry fields. OnAddEdit then fills the fields: in edit mode from
' the latest ledger row for the current batch, and in add mode after the user picks an item and a
' salable batch. BeforeSave checks quantity, batch stock and credit limit before a line is saved.
' The handlers share form fields such as myReferance, tmpItemID and lnTempBillRate, so OnAddEdit
' must run before BeforeSave.
Imports HisabSys
Imports HisabSys.oLIB
Imports System.ComponentModel
Imports HisabSys.AEM
Imports HisabSys.EntryProcedures
Imports HisabSys.DataMaster
Imports DevExpress.XtraEditors
Imports HisabGST.HisabError


Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase


    Private Sub GaldatecGeneralWholeSaleGST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Customer ID 27 is the only case flagged as a cash customer; that flag later skips
            ' the customer-specific discount lookup in add mode.
            If _myCustomerID = 27 Then
                IsCashCustomer = True
            Else
                IsCashCustomer = False
            End If

            With Me.RecNavigator1
                .SetConnString()
                ' The parent table is filtered to this journal before SetPARENT binds obs, and
                ' obs.Count below decides which queries run.
                .TableParent.Filter = "journalID =" & _myJournalID.ToString
                .SetPARENT(obs, "ItemTran", "hID")


            End With

            ' With no rows, the WHERE 1 = 0 queries still return the column set, so the caption,
            ' width and Columns(1) settings below have columns to act on.
            If obs.Count > 0 Then
                ' The item grid is keyed by journal GUID and the totals by journal ID, so _myHguid
                ' and _myJournalID must identify the same journal.
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
                Me.obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)
            Else
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ")
                Me.obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")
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
                ' A width of 0 hides the Net Amount and hID columns while keeping them in the
                ' bound data.
                .WidthList = "175,80,0,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Column 1 is totQty, shown with two decimals.
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            Me.DataGridView1.GoRowBottom()

            ' This grid starts empty with its final column set; in add mode ShowDgvPreviousSales
            ' is later called with the chosen item.
            Me.dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt,totSaleQty FROM CurrentItemTran WHERE 1=0")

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

            Me.dgvPreviousSales.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.dgvPreviousSales.ColHeades.HeadersHeight = 20
            Me.dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            Me.dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"


        Catch ex As Exception
            ' Errors are shown rather than rethrown, so the form can still open with the later
            ' grid settings unapplied.
            clsCommon.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' This runs on every mode change and clears the per-line discount and ED values, so nothing
    ''' carries over from the previous line.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange

        Try


            myED = 0
            myItemDisc = 0
            myTradeDisc = 0

            Me.txtBatch.Enabled = False
            Me.txtTotQty.Enabled = False
            Me.TxtNetPurchaseRate.Enabled = False
            Me.txtProductName.Enabled = False
            Me.PanelPurchase.Visible = False


            Me.cboTaxPercent.Enabled = False

            ' The tax percent combo is editable only for business types 4 and 10.
            If ModuleMain1.oOPTION1.BusinessType = 4 Or ModuleMain1.oOPTION1.BusinessType = 10 Then
                Me.cboTaxPercent.Enabled = True
            End If

            Me.txtTdisP.Text = 0
            Me.txtIdisP.Text = 0
            Me.txtLotP.Text = ""
            ' Clearing lnTempBillRate makes OnAddEdit take the bill rate from the ledger TradeRate
            ' unless it is set again.
            lnTempBillRate = 0
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub


    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        ' These option checks sit outside the Try, so an exception here is not caught by this
        ' handler.
        If ModuleMain1.oOPTION1.SupportCST Then
            Me.txtNccdPercent.Enabled = True
            Me.txtCessPercent.Enabled = True
            Me.txtAddlCessRt.Enabled = True
        Else
            Me.txtNccdPercent.Enabled = False
            Me.txtCessPercent.Enabled = False
            Me.txtAddlCessRt.Enabled = False
        End If

        If ModuleMain1.oOPTION1.SupportSufferedTax Then
            Me.txtTaxSuff.Enabled = True
        Else
            Me.txtTaxSuff.Enabled = False
        End If


        Try
            Me.PanelPurchase.Visible = True
            ' The purchase panel is shown but disabled, so its values are read-only.
            Me.PanelPurchase.Enabled = False

            Me.txtTdisP.Text = 0
            Me.txtIdisP.Text = 0
            Me.txtLotP.Text = ""

            ' Captures the totals as they stand before this add or edit begins.
            lnTotProfit = Me.txtTotProfit.Value
            lnTotNetAmount = Me.txtTotNet.Value


            If Me.oAEM1.editmode And Not Me.oAEM1.addmode Then

            ' Needs a current row in obs, because its ItemID is read directly; the newest
            ' dr_side=1 ledger row for the stored reference is used.
            obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE " & " dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC")

                If obsItemLedger.Count > 0 Then

                    Me.txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount shown is the lot percent plus the item discount, e.g. a
                    ' lot of 5 and a discount of 2 display as 7.
                    Me.txtIdisP.Text = (obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent"))
                    Me.txtLotP.Text = obsItemLedger.Current("LotPercentTxt")


                    Dim lnPrakaser As Decimal = 0
                    Dim lnTradeDiscPercent As Decimal = 0

                    ' The gap between trade rate and bill rate gives the effective discount. With
                    ' no gap, the stored percent is used. Otherwise, for trade 100 and bill 90 the
                    ' gap is 10, giving 10%. A trade rate of 0 or less leaves 0 and avoids
                    ' dividing by zero.
                    lnPrakaser = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")

                    If lnPrakaser = 0 Then
                        lnTradeDiscPercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            lnTradeDiscPercent = (lnPrakaser / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    Me.txtMaxPercent.Text = lnTradeDiscPercent

                Else

                End If

            End If

            If Me.oAEM1.addmode Then

                ' A new line has no before-edit baseline.
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0

                myReferance = ""

                Me.dtExpDt.Value = Nothing

                Dim lnItemID As Integer = 0
                Dim lnTotalStock As Decimal = 0
                Dim oarrList As ArrayList = Nothing

                ' Index 0 holds the item ID and index 1 the total stock; a Nothing result leaves
                ' both at 0, which cancels below.
                oarrList = ShowItemListArray()
                If Not oarrList Is Nothing Then
                    lnItemID = oarrList(0)
                    lnTotalStock = oarrList(1)
                End If

                ' An item picked with zero stock cancels the add and returns focus to the Add
                ' button.
                If lnItemID > 0 AndAlso lnTotalStock = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                If lnItemID > 0 Then
                    ' tmpItemID is taken from obs1 and used by every later query in this handler
                    ' and in BeforeSave.
                    Me.obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & lnItemID)
                    tmpItemID = Me.obs1.Current("hID")
                    tagItems()
                    Me.Focus()
                Else
                    Me.obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If


                ' Cash customers keep the default discount fields.
                If Not Me.IsCashCustomer Then

                    Me.txtIDiscPer.Text = TagItemDiscount(_myCustomerID, Me.tmpItemID)
                    Me.txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, Me.tmpItemID)

                Else

                End If

                ShowDgvPreviousSales(tmpItemID)

                Dim lnReceipt_dt As Object = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                ' The journal date is moved forward by ExpiryWarningDays before being passed to
                ' the batch lookup.
                lnReceipt_dt = DateAdd(DateInterval.Day, ModuleMain1.oOPTION1.ExpiryWarningDays, lnReceipt_dt)

                ' Returns one row per distinct MRP that still has positive stock for the item.
                Using dt As DataTable = oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall" & vbCrLf & _
                                                    " FROM dbo.ItemTran WITH (NOLOCK)" & vbCrLf & _
                                                    " WHERE (isvalid = 1) AND ItemID = " & tmpItemID.ToString & vbCrLf & _
                                                    " GROUP BY ItemID,mrpall" & vbCrLf & _
                                                    " having SUM(SignedSaleQty)>0")

                    If dt.Rows.Count > 0 Then
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), lnReceipt_dt)
                        Me.txtQty.Focus()
                        ' Remarks is set to "A" when the item has stock at more than one MRP.
                        If dt.Rows.Count > 1 Then
                            Me.txtRemarks.Text = "A"
                        Else
                            Me.txtRemarks.Text = ""
                        End If
                    Else
                        ' No MRP group with positive stock means nothing is salable, so the add is
                        ' cancelled.
                        MessageBox.Show("No Stock Available")
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If

                End Using

                ' The newest dr_side=1 ledger row for the chosen batch reference supplies the
                ' rates and discounts filled in below.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE " & " dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString & " ORDER BY journal_dt DESC")

                If obsItemLedger.Count > 0 Then

                    myBatch = obsItemLedger.Current("batch")

                    Me.txtBatch.Text = myBatch
                    Me.txtMyBatch.Text = myBatch

                    ' Quantity defaults to the batch's whole remaining sale quantity.
                    Me.txtQty.Text = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString)


                    ' A nonzero lnTempBillRate overrides the ledger trade rate.
                    If lnTempBillRate = 0 Then
                        Me.txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        Me.txtBillRate.Text = lnTempBillRate
                    End If

                    Me.txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")

                    Me.TxtPrate.Text = obsItemLedger.Current("Prate")

                    ' A DBNull expiry becomes oLIB.Dates.DateNull so the date control gets a
                    ' value.
                    Me.dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))

                    Me.txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    Me.txtIdisP.Text = (obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent"))
                    Me.txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    Dim lnAddlCess = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)
                    ' A blank AddlCess leaves the field as it was; only a positive value is
                    ' copied.
                    If lnAddlCess.ToString.Trim = "" Then
                    Else
                        If lnAddlCess > 0 Then
                            Me.txtAddlCessRt.Text = lnAddlCess
                        End If
                    End If

                    Dim lnPrakaser As Decimal = 0
                    Dim lnTradeDiscPercent As Decimal = 0

                    lnPrakaser = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")

                    If lnPrakaser = 0 Then
                        lnTradeDiscPercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            lnTradeDiscPercent = (lnPrakaser / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If

                    Me.txtMaxPercent.Text = lnTradeDiscPercent

                Else

                        ' Without a ledger row the batch gets the same "." placeholder that
                        ' BeforeSave uses.
                        Me.txtBatch.Text = "."

                End If

                ' Discounts from obsItemTran fill only fields that are still zero, so
                ' customer-specific values take precedence.
                If obsItemTran.Count > 0 Then
                    If obsItemTran.Current("idiscPercent") > 0 And Me.txtIDiscPer.Value = 0 Then
                        Me.txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    End If
                    If obsItemTran.Current("TradeDiscPercent") > 0 And Me.txtTDiscPer.Value = 0 Then
                        Me.txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If

                End If

            End If
            ' Net purchase rate is Prate plus tax, e.g. 100 at 12% gives 100 + 100 × 12 × 0.01 =
            ' 112. A non-numeric tax text throws and is caught below.
            Me.TxtNetPurchaseRate.Text = Convert.ToDouble(Me.TxtPrate.Value) + Convert.ToDouble(Me.TxtPrate.Value) * CType(Me.TxtTaxPercent.Text, Double) * 0.01


            ' The per-line accumulators are cleared again after the fields are prefilled.
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

            Me.Focus()
            txtQty.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure decides the result; any failure sets e.Cancel so
    ''' the save stops.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ValidationOK As Boolean = False

            ' A blank batch is stored as ".".
            If Me.txtBatch.Text.Trim = "" Then
                Me.txtBatch.Text = "."
            End If

            If Not Me.txtTotQty.Value > 0 Then
                Msg.Show("Stock Blank or Negative", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                ValidationOK = False
                Me.txtQty.Focus()
                e.Cancel = True
                Exit Sub
            Else

            End If

            ' Stock is read fresh for the current item and batch reference; a SUM over no rows
            ' comes back empty, which the next check treats as no stock.
            Dim lnCurrentBatchStock As Object = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)

            If Not Len(lnCurrentBatchStock.ToString) > 0 Then
                Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                ValidationOK = False
                Me.txtQty.Focus()
            ElseIf Me.txtTotQty.Value > lnCurrentBatchStock And oAEM1.addmode Then

                Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                ValidationOK = False
                Me.txtQty.Focus()
            ElseIf (Me.txtTotQty.Value - Me.StockBeforeEdit) > lnCurrentBatchStock And oAEM1.editmode Then

                Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                ValidationOK = False
                Me.txtQty.Focus()

            ElseIf lnDueLimit > 0 And Me.txtTotNet.Value > lnAvailableLimit Then
                Msg.Show("Credit Limit Exceed", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                ValidationOK = False
                oAEM1.PerformCancel()
            Else
                ValidationOK = True
            End If


            e.Cancel = Not ValidationOK

        Catch ex As Exception
            clsCommon.ShowError(ex)
            ' Any exception during validation blocks the save.
            e.Cancel = True
        End Try


    End Sub



End Class
End Namespace
