' Turns a scanned or typed barcode into a ready-to-edit sale line on the form: in add mode it
' finds the item, checks stock, picks a salable batch and fills rates, MRP, expiry and discounts
' from that batch's latest ledger row. The item is found by sapcode, or through the item picker
' when that fails. txtBarcode_Validating drives all of this, calling tagItems, the discount
' helpers, ShowDgvPreviousSales and the batch lookup in turn. It then works out the net purchase
' rate as Prate plus tax, so 100 at 12% gives 112. Last, it clears the per-line discount and ED
' values and puts the cursor on quantity.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.oCurrFormat
Imports HisabSys.oFormPrevious
Imports HisabSys.oLIB
Imports HisabSys.oPreviousSales
Imports DevExpress.Utils
Imports HisabSys.cCurrFormat
Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

#Region "prmForm Master Data"
#End Region

#Region "Form Variables"
#End Region

    ''' <summary>
    ''' Runs whenever the barcode box loses focus. Only the add-mode branch loads an item. The
    ''' cess-field switches, net purchase rate, resets and focus run in every mode.
    ''' </summary>
    Private Sub txtBarcode_Validating(sender As Object, e As CancelEventArgs) Handles txtBarcode.Validating
        ' These switches run before the Try, so an exception later in the handler does not stop
        ' them from being applied.
        If oOPTION1.SupportCST = True Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
            txtAddlCessRt.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
            txtAddlCessRt.Enabled = False
        End If
        If oOPTION1.SupportSufferedTax = True Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If
        Try
            ' The purchase panel is shown but disabled, so the batch's purchase figures can be
            ' seen but not edited.
            PanelPurchase.Visible = True
            PanelPurchase.Enabled = False
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            ' Keeps the running profit and net totals as they stood before this line is added.
            lnTotProfit = txtTotProfit.Value
            lnTotNetAmount = txtTotNet.Value
            If oAEM1.addmode Then
                Dim myBarcode As String = ""
                Dim lnTemp As Integer = 0
                Dim lnSignedQty As Decimal = 0

                myBarcode = txtBarcode.Text.ToString.Trim
                Dim obsItems As New BindingSource

                If Not myBarcode = "" Then
                    ' The barcode is compared with sapcode in upper case, with spaces trimmed on
                    ' both sides. When the barcode is blank, no lookup runs and tmpItemID keeps
                    ' its earlier value.
                    tmpItemID = oSQL.Run.GetValue(
                    "select hID from items where UPPER(LTRIM(RTRIM(sapcode))) = UPPER(" & myBarcode.ToSave & ")")
                    lnTemp = tmpItemID

                    ' Reads the item's name and signed sale quantity from ItemStock; with no row,
                    ' the product name stays unchanged.
                    obsItems.DataSource = oSQL.openQuery("SELECT nm, SignedSaleQty FROM ItemStock where hID = " & tmpItemID.ToString, -100)
                    If obsItems.Count > 0 Then
                        lnSignedQty = obsItems.Current("SignedSaleQty")
                        txtProductName.Text = obsItems.Current("nm")
                    End If

                End If
                ' The picker returns the item id at index 0 and the signed sale quantity at index
                ' 1. If it returns Nothing, lnTemp stays 0 and the add is cancelled below.
                If tmpItemID = 0 Then
                    Dim ar As ArrayList
                    ar = ShowItemListArray()
                    If Not ar Is Nothing Then
                        lnTemp = ar.Item(0)
                        lnSignedQty = CDec(ar.Item(1))
                    End If
                End If

                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0

                myReferance = ""
                dtExpDt.Value = Nothing

                ' A known item with zero signed quantity cancels the add before anything else is
                ' loaded.
                If lnTemp > 0 AndAlso lnSignedQty = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                ' obs1 holds the selected item row that tagItems works from. The else branch binds
                ' an empty result (WHERE 1 = 0) so no earlier item stays current.
                If lnTemp > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & CStr(lnTemp), -100)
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


                ' *** Tagging Item Discount of the Customer
                If IsCashCustomer = False Then
                    ' Cash customers skip both lookups, so the discount boxes keep whatever they
                    ' already held.
                    txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)

                    ' *** Tagging Trade Discount of the Customer
                    txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                Else
                End If

                ' ** Showing Previous Sales of the Selected Item for the User's View
                ShowDgvPreviousSales(tmpItemID)


                ' The cutoff is the journal date plus ExpiryWarningDays; a journal dated the 10th
                ' with 30 days gives the 40th day, passed to the batch lookup.
                Dim _dtJournal As Date
                _dtJournal = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)
                _dtJournal = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, _dtJournal)


                ' ** Fetching Entire Number of Batches and Qty of that particular Item in Stock
                Using dt As DataTable = oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0", -100)
                    ' Each row is one mrpall group with a positive summed stock. One row means
                    ' stock exists; more than one means several MRPs are in stock, which sets the
                    ' "A" marker.
                    If dt.Rows.Count > 0 Then
                        ' ** If there is Stock Available
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"),
                                                                       _dtJournal)
                        ' ** Moving the Cursor to Qty box
                        txtQty.Focus()

                        ' ** If Multiple Batches for the same Item are available in Stock then marking the Remarks Box
                        If dt.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If
                    Else
                        ' ** If there is no available Stock
                        MessageBox.Show("No Stock Available")
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using

                ' Takes the newest debit-side ledger row (dr_side = 1) for the chosen reference
                ' and item; it supplies batch, rates and discounts.
                obsItemLedger.DataSource =
                    oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " &
                                    myReferance.ToSave & " AND itemID =" & tmpItemID.ToString &
                                   " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)

                If obsItemLedger.Count > 0 Then
                    myBatch = obsItemLedger.Current("batch")
                    txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' The quantity defaults to the whole saleQty still held under this reference.
                    txtQty.Text = CStr(oSQL.Run.GetValue(
                                           "SELECT sum(saleQty) FROM BatchStock WHERE referance = " & myReferance.ToSave &
                                           " AND itemid =" & tmpItemID.ToString))

                    ' ** If Form is opened as a result of Sale Rate Greater Than MRP from TagItem Sub, the Bill_Rate/Trade_Rate from the GaldatecGrid is already assigned to "lnTempBillRate", so now it will updated to txtBillRate
                    If lnTempBillRate = 0 Then
                        ' ** If Form is not opened as a result of Sale Rate Greater Than MRP from TagItem Sub
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        ' ** If Form is opened as a result of Sale Rate Greater Than MRP from TagItem Sub
                        txtBillRate.Text = lnTempBillRate
                    End If

                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")
                    TxtPrate.Text = obsItemLedger.Current("Prate")
                    ' A missing expiry is shown as oLIB.Dates.DateNull rather than left as DBNull.
                    dtExpDt.Value =
                        IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' Lot and item discount percents are added together, so a lot of 2 and an item
                    ' discount of 3 show 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    ' The item's AddlCess is copied only when it is non-blank and positive.
                    ' Otherwise the rate box keeps its previous text.
                    Dim myAddlCess = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString)
                    If Not myAddlCess.ToString.Trim = "" Then
                        If myAddlCess > 0 Then
                            txtAddlCessRt.Text = myAddlCess
                        End If
                    End If

                    ' ** Tagging Max Percent when the Sale Rate is greater than the Purchase Rate
                    Dim lnDiff As Decimal
                    ' With TradeRate 100 and BillRate 90 the difference is 10, giving a max of
                    ' 10%. With no difference the trade discount percent is used. A TradeRate of 0
                    ' or less leaves 0.
                    lnDiff = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    Dim lnMaxPercent As Decimal
                    If lnDiff = 0 Then
                        lnMaxPercent = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            lnMaxPercent = (lnDiff / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                    txtMaxPercent.Text = lnMaxPercent
                Else
                    ' A single dot marks that no ledger row was found for this reference.
                    txtBatch.Text = "."
                End If

                ' Discounts from obsItemTran apply only where the customer lookup left 0 and the
                ' row holds a positive percent.
                If obsItemTran.Count > 0 Then
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then
                        txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    End If
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text =
                            obsItemTran.Current("TradeDiscPercent")
                    End If
                End If
            End If

            ' ** Calculating the Net Purchase Rate
            TxtNetPurchaseRate.Text =
                CStr(Convert.ToDouble(TxtPrate.Value) +
                      Convert.ToDouble(TxtPrate.Value)*CDbl(TxtTaxPercent.Text)*0.01)
            ' ** Assigning 0 to all Parameters
            myTradeDisc = 0
            ' These per-line amounts start from 0 for each barcode validation.
            myItemDisc = 0
            myED = 0

            ' ** Moving Cursor to the Qty Box
            Me.Focus()
            ' Focuses the form before selecting the quantity box, so the cursor lands on quantity
            ' whatever was focused earlier.
            txtQty.Select()
        Catch ex As Exception
            ' Errors are shown but e.Cancel is never set, so focus still leaves the barcode box.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting all text lets the next scan replace the old barcode instead of appending to it.
    ''' </summary>
    Private Sub txtBarcode_GotFocus(sender As Object, e As EventArgs) Handles txtBarcode.GotFocus
        txtBarcode.SelectAll()
    End Sub
End Class
End Namespace
