' Saves one item line of a trading journal and prepares a line for editing, within a form that
' inherits oFormBase. On add or save, the form's control values and two global sales options are
' packed into a parameter collection and sent to the stored procedure usp_InsertItemTran. After
' that call, the line grid is reloaded for the current journal GUID and the trade and item
' discount charts are updated. Before an edit, the selected row in obs supplies the item id,
' billed quantity and reference, and the current gross profit and total net are recorded. The two
' handlers share tmpItemID and myReferance: BeforeEdit sets them from the selected row and
' OnAddSave sends them to the procedure.
Imports HisabSAP
Imports HisabSys
Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs when oAEM1 raises OnAddSave; setting e.Cancel to True is how this handler reports a
    ''' failed save back to it. The insert, the grid reload and the chart updates run in that order
    ''' inside one Try block, so an exception at any step skips every step after it.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim prms = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            ' _myJournalID and _myHguid identify the journal this line belongs to, and the same
            ' GUID filters the grid reload below, so both must be set before a save.
            Dim retcode As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim retCode_guid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            ' tmpItemID is a form field that BeforeEdit loads from the selected row, so during an
            ' edit it holds that row's item.
            Dim retCode_ITEM As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            ' The barcode is always sent as an empty string from this form.
            Dim retCode_BarCode As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim retCode_Batch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim retCode_mybatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim retCode_expdt As SqlClient.SqlParameter
            ' An empty expiry date goes to the procedure as SQL NULL; otherwise the picker's date
            ' is passed as its long date string under the Date type.
            If dtExpDt.isEmpty = True Then
                retCode_expdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                retCode_expdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim retCode_qty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim retCode_freeqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' @totqty, @totSaleQty and @billqty all take txtTotQty, so changing that one control
            ' changes all three values.
            Dim retCode_totqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim retCode_totSaleQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' @SaleUnitID and @billUnitID both read SaleUnitID from obs1's current row, so the
            ' bill unit sent is always the sale unit.
            Dim retCode_SaleUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim retCode_billqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim retCode_billUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            ' txtBillRate also feeds @TradeRate, and txtNetTradeRate feeds @TaxRate, @NetTradeRate
            ' and @PrevRate, so these parameters move together.
            Dim retCode_billRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim retCode_taxRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim retCode_prate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim retCode_mrpall As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Takes the tax back out of the tax-inclusive MRP. For example, with an MRP of 118 and
            ' a tax of 18 percent, 118 * 100 / (100 + 18) = 100.
            Dim retCode_mrpbeforetax As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim retCode_idisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim retCode_tdisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim retCode_SplDiscAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim retCode_taxID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' These two flags come from the global sales options rather than from the form, so
            ' every line uses the same setting for tax after discount and tax on free quantity.
            Dim retCode_TaxAfterDisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim retCode_TaxonFree As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim retcode_taxpercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim retcode_txamt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim retcode_cst_rt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim retCode_gross As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim retcode_nccd_percent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim retcode_nccdAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim retcode_CessPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim retCode_trate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim retCode_Ntrate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim retCode_nrate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim retCode_prevrate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim retCode_taxableamt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim retcode_netamt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' The bin id is read from obs1's current row and passed as text under an Int type.
            Dim retcode_binid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, (obs1.Current("BinID")).ToString, ParameterDirection.Input)
            ' @dr_side, @is_memo, @isvalid, @itemtype, @Excise and @EDamt are fixed values here
            ' rather than values read from the form.
            Dim retCode_drside As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim retCode_create_user As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim retCode_ismemo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim retCode_CessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim retCode_remarks As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            ' myReferance holds the reference that BeforeEdit read from ItemTran for the row being
            ' edited.
            Dim retCode_Referance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)

            Dim retCode_isvalid = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)

            Dim retCode_itemtype = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim retCode_Excise = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim retCode_EDamt = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim retCode_AddlCessRt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim retCode_AddlCessAmt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)


            ' The order of the Add calls sets each parameter's index. The check after the call
            ' reads indexes 0 and 2, so inserting or reordering parameters ahead of @ItemID
            ' changes what that check reads.
            prms.Add(retcode)
            prms.Add(retCode_guid)
            prms.Add(retCode_ITEM)
            prms.Add(retCode_BarCode)
            prms.Add(retCode_Batch)
            prms.Add(retCode_mybatch)
            prms.Add(retCode_expdt)
            prms.Add(retCode_qty)
            prms.Add(retCode_freeqty)
            prms.Add(retCode_totqty)
            prms.Add(retCode_totSaleQty)
            prms.Add(retCode_SaleUnitID)
            prms.Add(retCode_billqty)
            prms.Add(retCode_billUnitID)
            prms.Add(retCode_billRate)
            prms.Add(retCode_taxRate)
            prms.Add(retCode_prate)
            prms.Add(retCode_mrpall)
            prms.Add(retCode_mrpbeforetax)
            prms.Add(retCode_idisc)
            prms.Add(retCode_tdisc)
            prms.Add(retCode_SplDiscAmt)
            prms.Add(retCode_taxID)
            prms.Add(retCode_TaxAfterDisc)
            prms.Add(retCode_TaxonFree)
            prms.Add(retcode_taxpercent)
            prms.Add(retcode_txamt)
            prms.Add(retcode_cst_rt)
            prms.Add(retCode_gross)
            prms.Add(retcode_nccd_percent)
            prms.Add(retcode_nccdAmt)
            prms.Add(retcode_CessPercent)
            prms.Add(retCode_trate)
            prms.Add(retCode_Ntrate)
            prms.Add(retCode_nrate)
            prms.Add(retCode_prevrate)
            prms.Add(retCode_taxableamt)
            prms.Add(retcode_netamt)
            prms.Add(retcode_binid)
            prms.Add(retCode_drside)
            prms.Add(retCode_create_user)
            prms.Add(retCode_ismemo)
            prms.Add(retCode_CessAmt)
            prms.Add(retCode_remarks)
            prms.Add(retCode_Referance)
            prms.Add(retCode_isvalid)

            prms.Add(retCode_itemtype)
            prms.Add(retCode_Excise)
            prms.Add(retCode_EDamt)
            prms.Add(retCode_AddlCessRt)
            prms.Add(retCode_AddlCessAmt)

            ' Runs the insert procedure on the business connection with the whole collection.
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.Bussiness, prms, -100)
            ' The outcome is read from the collection after the call. When the SqlValue at index 0
            ' is SqlBoolean False, the value at index 2 is shown as the message and the save is
            ' cancelled.
            If CType(prms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prms(2).Value.ToString)
                e.Cancel = True
            Else

            End If


            ' This reload runs whether or not the save was cancelled above. It fetches every line
            ' of this journal, ordered by hID, and then moves the grid to its bottom row. The GUID
            ' goes through oLIB.Strings.ToSave before it is joined into the SQL text.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.Bussiness, -100)
            DataGridView1.GoRowBottom()

            ' Both discount charts are updated after the line is saved, and focus returns to the
            ' Add button for the next line.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Errors are shown rather than rethrown, and e.Cancel is left as it was, so this path
            ' does not cancel the save in oAEM1.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs before oAEM1 enters edit mode; cancelling here keeps the form out of edit mode when
    ''' there is no record to edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' DeRefresh is called before obs is read, so the count and current row checked below
            ' reflect the state after that call.
            RecNavigator1.DeRefresh()
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                ' Takes a snapshot before any control changes: the item id for the later save, the
                ' billed quantity as StockBeforeEdit, and the current gross profit and total net.
                ' These pre-edit values stay available after the edit alters the controls.
                tmpItemID = CType(obs.Current("itemid"), Integer)
                StockBeforeEdit = obs.Current("billqty")
                lnGrossProfitBeforeEdit = txtGrossProfit.Value
                lnTotNetAmountBeforeEdit = txtTotNet.Value

                ' Reads this row's stored reference from ItemTran by its hID, and OnAddSave sends
                ' it back as @referance. The hID is joined directly into the SQL text.
                myReferance = DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)

            End If
        Catch ex As Exception
            ' As in the save handler, an error is only reported here, and the edit is not
            ' cancelled by this path.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
