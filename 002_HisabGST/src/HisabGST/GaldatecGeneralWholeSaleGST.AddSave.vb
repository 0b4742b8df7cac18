' Handles the add and edit events of an item-entry form for GST wholesale sales. On add, it
' gathers the form's quantity, rate, tax and cess fields into parameters and runs
' usp_InsertItemTran. It then reloads the journal's item grid and refreshes the trade and item
' discount charts. Before an edit, it captures the selected row's item, billed quantity, totals
' and reference into form fields. The add handler later reads the item ID and reference from those
' same fields, so a preceding edit decides which item and reference the insert uses.
Imports HisabSys.DataMaster
Imports System.Data.SqlClient
Imports HisabSys
Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs when oAEM1 raises OnAddSave; setting e.Cancel to True tells oAEM1 the add failed, and
    ''' the handler then returns without touching the grid or charts.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object,
            e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' MkParam3Collection creates the list that every parameter below is appended to and
            ' that RunStored receives.
            Dim list As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(37)
            Dim pJournalID = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim pjournalGUID = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            ' tmpItemID and myReferance (used for @referance) are form fields, set in
            ' oAEM1_BeforeEdit among other places, so their values at save time depend on what ran
            ' before.
            Dim pItemID = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim pbarcodeID = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)


            Dim pBatch = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim pMyBatch = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim pexpdt As SqlParameter
            ' An empty expiry picker sends SQL NULL; otherwise the date goes as a long date
            ' string, which the Date-typed parameter must convert.
            If dtExpDt.IsEmpty Then
                pexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                pexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim pqty = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim pfreeqty = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' @totqty, @totSaleQty and @billqty all take txtTotQty, so the sale and billed
            ' quantities always equal the total quantity including free units.
            Dim ptotqty = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim ptotSaleQty = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' @SaleUnitID and @billUnitID both read SaleUnitID from the current obs1 row, so
            ' billing is always in the sale unit.
            Dim ptotSaleUnitID = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim pbillqty = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim pbillUnitID = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim pbillRate = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate, @NetTradeRate and @PrevRate all take txtNetTradeRate, and @billRate and
            ' @TradeRate both take txtBillRate.
            Dim ptaxrate = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pprate = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim pmrpAll = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Removes the tax from the MRP: with an MRP of 118 and a tax of 18 percent, 118 * 100
            ' / 118 gives 100.
            Dim pmrpBeforeTaxall = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim pidiscPercent = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim pTradeDiscPercent = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim pSplDiscAmt = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim pptaxId = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' Whether tax is applied after discount and on free quantity comes from the global
            ' sales options, not from this form.
            Dim pTaxAfterDisc = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim pTaxOnFree = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim pTaxpercent = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim pTaxamt = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim pcstratr = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim pgrossAmt = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim pNCCDPercent = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim pNCCDAmt = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim pcessPercent = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim pTradeRate = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim pNettradeRate = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pnetRate = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim pprevrate = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim pTaxableamt = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim pnetAmt = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' BinID is passed as a string, so it must be convertible to the Int parameter type.
            Dim pBinID = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString, ParameterDirection.Input)
            ' Debit side, memo flag, valid flag, item type, excise and ED amount are fixed values
            ' for every line added here.
            Dim pdr_side = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim pcreate_user = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim pis_memo = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim pCessAmt = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim premarks = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            Dim preferance = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)

            Dim pisvalid = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input) 'isvalid
            Dim pitemtype = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input) 'itemtype
            Dim pExcise = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input) 'Excise
            Dim pEDamt = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input) 'EDamt

            Dim pAddlCessRt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim pAddlCessAmt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' Parameters are appended in this order after whatever MkParam3Collection put in the
            ' list, so each position must match what the stored procedure and the result check
            ' below expect.
            list.Add(pJournalID)
            list.Add(pjournalGUID)
            list.Add(pItemID)
            list.Add(pbarcodeID)
            list.Add(pBatch)
            list.Add(pMyBatch)
            list.Add(pexpdt)
            list.Add(pqty)
            list.Add(pfreeqty)
            list.Add(ptotqty)
            list.Add(ptotSaleQty)
            list.Add(ptotSaleUnitID)
            list.Add(pbillqty)
            list.Add(pbillUnitID)
            list.Add(pbillRate)
            list.Add(ptaxrate)
            list.Add(pprate)
            list.Add(pmrpAll)
            list.Add(pmrpBeforeTaxall)
            list.Add(pidiscPercent)
            list.Add(pTradeDiscPercent)
            list.Add(pSplDiscAmt)
            list.Add(pptaxId)
            list.Add(pTaxAfterDisc)
            list.Add(pTaxOnFree)
            list.Add(pTaxpercent)
            list.Add(pTaxamt)
            list.Add(pcstratr)
            list.Add(pgrossAmt)
            list.Add(pNCCDPercent)
            list.Add(pNCCDAmt)
            list.Add(pcessPercent)
            list.Add(pTradeRate)
            list.Add(pNettradeRate)
            list.Add(pnetRate)
            list.Add(pprevrate)
            list.Add(pTaxableamt)
            list.Add(pnetAmt)
            list.Add(pBinID)
            list.Add(pdr_side)
            list.Add(pcreate_user)
            list.Add(pis_memo)
            list.Add(pCessAmt)
            list.Add(premarks)
            list.Add(preferance)
            list.Add(pisvalid)
            list.Add(pitemtype)
            list.Add(pExcise)
            list.Add(pEDamt)
            list.Add(pAddlCessRt)
            list.Add(pAddlCessAmt)

            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, list, -100)
            ' A false SqlBoolean in the first list entry counts as refusal: the third entry's
            ' value is shown as the message and the add is cancelled.
            If CType(list(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(list(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            End If
            ' Reloads only the rows for this journal's GUID, ordered by hID, so the line just
            ' inserted ends up last and GoRowBottom lands on it.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRowBottom()
            ' The trade and item discount charts are refreshed only after a successful insert, so
            ' a refused line leaves them unchanged.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Returns focus to the Add button so the next line can be started at once.
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            ' Any exception is reported through the shared error display.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
#Region " RECORD BROWSE CONTROL "

    ''' <summary>
    ''' Runs before oAEM1 starts an edit and snapshots the current row and form totals into fields,
    ''' cancelling the edit when there is nothing to edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object,
                                 e As System.ComponentModel.CancelEventArgs) _
                                 Handles oAEM1.BeforeEdit
        Try
            ' The navigator is refreshed first, so the emptiness check and the reads from
            ' obs.Current see its current state.
            RecNavigator1.DeRefresh()
            ' With no rows, obs.Current has nothing to read, so the edit is cancelled before any
            ' field is touched.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If
            ' Item ID, billed quantity, gross profit and total net amount are copied into form
            ' fields before the edit changes them, so they keep the pre-edit values after this
            ' handler returns.
            tmpItemID = obs.Current("itemid")
            StockBeforeEdit = obs.Current("billqty")
            lnGrossProfitBeforeEdit = CDec(txtGrossProfit.Value)
            lnTotNetAmountBeforeEdit = CDec(txtTotNet.Value)
            ' The stored reference of the row being edited is read back by hID into myReferance,
            ' which oAEM1_OnAddSave sends as @referance.
            myReferance = DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)

        Catch ex As Exception
            ' e.Cancel is set here, so the edit does not go ahead after an error.
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try

    End Sub


#End Region
End Class
End Namespace
