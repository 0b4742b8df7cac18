' Handles entering and saving one item line of a sales order on a form that is split across
' partial class files. When the add/edit control starts an entry, oAEM1_OnAddEdit sets which tax
' fields can be edited. In edit mode it checks stock and fills batch, quantity, rate, MRP and
' expiry from the latest ledger row. In add mode it has the user pick an item and fills discounts
' and the price-list rate. oAEM1_OnAddSave then turns the form fields into SQL parameters, runs
' the insert stored procedure and reloads the grid of lines for the current journal GUID.
' Form-level fields such as tmpItemID and myReferance carry state from the add/edit step to the
' save step.
Imports System.ComponentModel
Imports HisabSys.MyFunctions.StringFunctions
Imports HisabSys
Imports System.Data.SqlClient

Namespace HisabGST
Partial Public Class SalesOrderTranGST
    Inherits oFormBase

    ''' <summary>
    ''' Reset to zero at the end of every completed OnAddEdit pass, so no discount percent carries
    ''' over from one line entry to the next.
    ''' </summary>
    Private lnTempDiscPercent As Decimal = 0


    ''' <summary>
    ''' Runs when oAEM1 enters add or edit mode. Any exception is shown through MyError.ViewSingle
    ''' and swallowed, so the mode is not cancelled when a query fails partway.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        ' The NCCD and Cess percent boxes can be edited only when the SupportCST option is on.
        ' Otherwise they keep whatever value they already hold.
        If ModuleMain1.oOPTION1.SupportCST Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If
        ' The suffered-tax box follows the SupportSufferedTax option in the same way.
        If ModuleMain1.oOPTION1.SupportSufferedTax Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If
        Try
            ' Edit-only branch: it needs editmode true and addmode false, so it never runs
            ' together with the add branch below.
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                ' Loads the newest debit-side SalesOrderItemTran row for the item. obsItemLedger
                ' is reassigned by the ledger query further down before any of its fields are read
                ' in this handler.
                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM SalesOrderItemTran WHERE  dr_side=1 AND itemID =" & obs.Current("ItemID").ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData)
                ' Produces one row for each distinct MRP of the item whose net SignedSaleQty over
                ' valid transactions is above zero. No rows means no stock, and more than one row
                ' means stock exists at several MRPs.
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND ItemID = " & tmpItemID.ToString() & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0")
                    ' With no stock the edit is cancelled and the handler exits at once, so the
                    ' ledger lookup and the resets at the end of the handler do not run.
                    If dt.Rows.Count > 0 Then
                        ' The order's journal date and the selected item's hID go to the batch
                        ' stock lookup list. The reference it returns picks the batch that the
                        ' ledger query below loads, and it is saved later as @referance.
                        Dim myDat As Object = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM SalesOrder WHERE hID = " & _myJournalID.ToString())
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), myDat)
                        txtQty.Focus()
                        ' The tax combo is set from the item master's TaxID rather than from the
                        ' ledger row.
                        Dim TaxID As Object = DataMaster.oSQL.Run.GetValue("SELECT TaxID FROM items WHERE hID = " & tmpItemID.ToString())
                        Me.cboTaxPercent.SelectedValue = TaxID

                        ' Remarks become "A" when stock exists at more than one MRP, and are
                        ' cleared otherwise. The value is saved as @remarks.
                        If dt.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If
                    Else
                        MessageBox.Show("No Stock Available")
                        oAEM1.PerformCancel()
                        Exit Sub
                    End If
                End Using

                ' Loads the newest debit-side ledger row for the chosen reference and item. All
                ' the batch, rate and expiry fields below come from this single row.
                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & tmpItemID.ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData)
                If obsItemLedger.Count > 0 Then
                    ' The same batch goes into both txtBatch and txtMyBatch, which are saved
                    ' separately as @batch and @mybatch.
                    myBatch = obsItemLedger.Current("batch")
                    Me.txtBatch.Text = myBatch
                    txtMyBatch.Text = myBatch
                    ' Quantity is the total saleQty in BatchStock for this reference and item, so
                    ' the whole batch balance is offered by default.
                    Me.txtQty.Text = DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemid =" & tmpItemID.ToString())
                    ' A zero lnTempBillRate means no rate is being held, so the ledger's TradeRate
                    ' is used. Any other value takes priority over the ledger.
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If
                    txtMrpAll.Text = obsItemLedger.Current("mrpall")
                    PurchaseED = obsItemLedger.Current("EDamt")
                    ' A DBNull expiry is replaced with oLIB.Dates.DateNull so the date picker
                    ' always gets a value.
                    dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))

                    Dim AddlCess As Object = DataMaster.oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & tmpItemID.ToString())
                    ' A blank AddlCess on the item leaves the additional cess box unchanged. Only
                    ' a positive value is copied into it.
                    If AddlCess.ToString().Trim() = "" Then

                    Else
                        If AddlCess > 0 Then
                            Me.txtAddlCessRt.Text = AddlCess
                        End If
                    End If
                    'BEGIN DISCount part
                    Dim Diff As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    Dim MyDis As Decimal
                    ' Equal trade and bill rates take the ledger's TradeDiscPercent. Otherwise the
                    ' percent is worked out from the gap: TradeRate 200 and BillRate 180 give Diff
                    ' 20 and 20/200*100 = 10. When TradeRate is zero or below, MyDis stays 0,
                    ' which also avoids dividing by zero.
                    If Diff = 0 Then
                        MyDis = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            MyDis = (Diff / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                Else
                    ' With no ledger row only the batch gets the placeholder ".". Quantity, rates
                    ' and expiry keep their earlier values.
                    Me.txtBatch.Text = "."
                End If
                ' Repeats the same discount derivation on the same ledger row.
                If obsItemLedger.Count > 0 Then
                    Dim Diff As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                    Dim MyDis As Decimal
                    If Diff = 0 Then
                        MyDis = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            MyDis = (Diff / obsItemLedger.Current("TradeRate")) * 100
                        End If
                    End If
                End If
            End If

            'ADD MODE PART
            If oAEM1.addmode = True Then
                ' The add branch clears the before-edit totals, the batch reference and the
                ' expiry, so a new line starts with nothing from the previous one.
                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0
                myReferance = ""
                dtExpDt.Value = Nothing
                Dim addNewID As Integer = 0
                Dim myMRP As Decimal = 0

                ' ShowItemList returns the chosen item's hID. A value of 0 or less is treated as
                ' "nothing chosen".
                addNewID = ShowItemList()

                If addNewID > 0 Then
                    ' Loads the chosen item into obs1. tmpItemID taken from it is the item used by
                    ' the later queries and by @ItemID on save.
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & addNewID)
                    tmpItemID = obs1.Current("hID")
                    tagItems()
                    Me.Focus()
                Else
                    ' The WHERE 1 = 0 query keeps the ItemsList columns bound with no rows. The
                    ' add is then cancelled and focus goes back to the Add button.
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()
                    Exit Sub
                End If

                ' Item and trade discounts are looked up for this customer and item pair first.
                ' Rows from obsItemTran below can only fill them in where these lookups return 0.
                txtIDiscPer.Text = TagItemDiscount(_myCustomerID, tmpItemID)
                txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, tmpItemID)
                Dim myDat As Object = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString())
                ' Moves the journal date forward by ExpiryWarningDays. For example, a journal
                ' dated the 1st with 30 warning days gives the 31st.
                myDat = DateAdd(DateInterval.Day, ModuleMain1.oOPTION1.ExpiryWarningDays, myDat)

                txtQty.Focus()

                ' The bill rate starts from rate1 in PriceList for the item.
                Dim myBillRate As Object = DataMaster.oSQL.Run.GetValue("SELECT rate1 FROM PriceList WHERE itemID = " & obs1.Current("hID").ToString(), eConnString.BussinessOrData)
                txtBillRate.Text = myBillRate

                If obsItemTran.Count > 0 Then

                    ' A discount from the current obsItemTran row replaces a field only when that
                    ' row's percent is above zero and the field is still 0. A nonzero customer
                    ' lookup value is never overwritten.
                    If obsItemTran.Current("idiscPercent") > 0 And txtIDiscPer.Value = 0 Then
                        txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                    End If

                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If

                End If
            End If

            ' These running discount and duty values are cleared for both modes. Neither cancel
            ' path reaches this point, because both exit earlier.
            lnTempDiscPercent = 0
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

            Me.Focus()
            Me.txtQty.Select()

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when oAEM1 saves a new line. Setting e.Cancel to True, on a failed procedure result or
    ''' on an exception, signals oAEM1 that the save did not succeed.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
#Disable Warning BC42016 ' Conversion from 'DateTime?' to 'Object'.
            ' After the procedure runs, element 0 of this list is read as a success flag and
            ' element 2 as the message text, so the order of items in the list matters.
            Dim myParams As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim pJournalID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim pjournalGUID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim pItemID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim pbarcodeID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim pbatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, Me.txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim pmybatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, Me.txtMyBatch.Text.ToString(), ParameterDirection.Input)
            Dim pexpdt As SqlParameter
            ' An empty date picker sends SQL NULL. Otherwise the expiry is sent as a long date
            ' string for the Date parameter to convert.
            If dtExpDt.IsEmpty = True Then
                pexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                pexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim pqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim pfreeqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' The total quantity is sent as @totqty, @totSaleQty and @billqty alike, and the sale
            ' unit fills both @SaleUnitID and @billUnitID.
            Dim ptotqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim ptotSaleQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim pSaleUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim pbillqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim pbillUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim pbillRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate and @PrevRate both take the net trade rate. @TradeRate, below, takes the
            ' bill rate.
            Dim pTaxRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pprate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim pmrpall As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Strips tax back out of the MRP. An MRP of 118 with 18 percent tax gives 118 * 100 /
            ' 118 = 100.
            Dim pmrpbeforetax As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim pidiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim pTradeDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim pSplDiscAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim pTaxID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' These two flags come from the global options at save time, not from anything on the
            ' form.
            Dim pTaxAfterDisc As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim pTaxonFree As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim pTaxPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim pTaxAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim pcst_rt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim pgross_amt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim pNCCDPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim pNCCDAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim pCessPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)

            Dim pTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim pNetTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pNetRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim pPrevRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pTaxableAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)

            Dim pNetAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' Bin, dr_side, is_memo, isvalid, itemtype, Excise and EDamt are fixed values, the
            ' same for every line saved here.
            Dim pbinID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim pdr_side As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim pcreate_user As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim pis_memo As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim pCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim premarks As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, Me.txtRemarks.Text, ParameterDirection.Input)
            Dim preferance As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim pisvalid As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim pitemtype As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim pExcise As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim pEDamt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            ' @MultiMRP is the value of CountDifferentMREP at the moment of saving.
            Dim pMultiMRP As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, CountDifferentMREP, ParameterDirection.Input)
            Dim pAddlCessRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim pAddlCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)
#Enable Warning BC42016 ' Conversion from 'DateTime?' to 'Object'.

            ' The parameters are added in the order they were built. The name of each parameter is
            ' set when it is made.
            myParams.Add(pJournalID)
            myParams.Add(pjournalGUID)
            myParams.Add(pItemID)
            myParams.Add(pbarcodeID)
            myParams.Add(pbatch)
            myParams.Add(pmybatch)
            myParams.Add(pexpdt)
            myParams.Add(pqty)
            myParams.Add(pfreeqty)
            myParams.Add(ptotqty)
            myParams.Add(ptotSaleQty)
            myParams.Add(pSaleUnitID)
            myParams.Add(pbillqty)
            myParams.Add(pbillUnitID)
            myParams.Add(pbillRate)
            myParams.Add(pTaxRate)
            myParams.Add(pprate)
            myParams.Add(pmrpall)
            myParams.Add(pmrpbeforetax)
            myParams.Add(pidiscPercent)
            myParams.Add(pTradeDiscPercent)
            myParams.Add(pSplDiscAmt)
            myParams.Add(pTaxID)
            myParams.Add(pTaxAfterDisc)
            myParams.Add(pTaxonFree)
            myParams.Add(pTaxPercent)
            myParams.Add(pTaxAmt)
            myParams.Add(pcst_rt)
            myParams.Add(pgross_amt)
            myParams.Add(pNCCDPercent)
            myParams.Add(pNCCDAmt)
            myParams.Add(pCessPercent)
            myParams.Add(pTradeRate)
            myParams.Add(pNetTradeRate)
            myParams.Add(pNetRate)
            myParams.Add(pPrevRate)
            myParams.Add(pTaxableAmt)
            myParams.Add(pNetAmt)
            myParams.Add(pbinID)
            myParams.Add(pdr_side)
            myParams.Add(pcreate_user)
            myParams.Add(pis_memo)
            myParams.Add(pCessAmt)
            myParams.Add(premarks)
            myParams.Add(preferance)
            myParams.Add(pisvalid)
            myParams.Add(pitemtype)
            myParams.Add(pExcise)
            myParams.Add(pEDamt)
            myParams.Add(pMultiMRP)
            myParams.Add(pAddlCessRt)
            myParams.Add(pAddlCessAmt)

            ' Inserts the line through usp_InsertSalesOrderTran on the business connection, using
            ' the whole parameter list.
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertSalesOrderTran", eConnString.BussinessOrData, myParams, -100)

            Dim returnValue1 As Object = myParams(0).SqlValue
            ' A false flag shows the message from element 2 and cancels the save. The grid is
            ' reloaded on both outcomes.
            If CType(returnValue1, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParams(2).Value.ToString())
                e.Cancel = True
            Else
            End If
            ' Reloads the grid with every item line under this order's journal GUID, oldest hID
            ' first, so the new line shows at the bottom.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select ItemNm, totQty, netAmt,hID from SalesOrderItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)

            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Any exception while building or running the insert is shown and also cancels the
            ' save, so oAEM1 does not treat the line as saved.
            MyError.ViewSingle(ex, Nothing)
            e.Cancel = True
        End Try
    End Sub

End Class

End Namespace
