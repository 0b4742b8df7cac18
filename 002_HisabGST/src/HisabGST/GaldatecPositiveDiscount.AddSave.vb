' Saves one item line of a journal and prepares the form for editing an existing line. OnAddSave
' builds SQL parameters from the form's controls and a few fixed values, then runs
' usp_InsertItemTran. On failure it shows the returned message and cancels the add; on success it
' reloads the journal's line grid and refreshes the trade and item discount charts. BeforeEdit
' cancels when obs has no rows; otherwise it copies values from the selected row and from the
' totals fields into form fields. The save reads two of those fields, tmpItemID and myReferance,
' as the item and reference of the line.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list comes from the helper, and after the call parms(0) and parms(2) are read as
            ' the status flag and the message, so every parameter built below must be appended
            ' after those entries.
            Dim parms As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim PrmJournalID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim PrmJournalGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)

            Dim PrmItemID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            ' No barcode is taken from the form; an empty string is always sent.
            Dim PrmbCodeID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim PrmBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim PrmMyBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)

            Dim PrmExpDt As SqlClient.SqlParameter
            ' An empty expiry picker sends SQL NULL rather than a date; otherwise the picker's
            ' long date string is passed to a Date parameter.
            If dtExpDt.IsEmpty Then
                PrmExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                PrmExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim PrmQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim Prmfreeqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' @totqty, @totSaleQty (next line) and @billqty further down all carry the same total
            ' quantity, so the sale and billing quantities match the total in every saved line.
            Dim PrmBillQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim PrmSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The sale unit comes from the current row of obs1, not from a control, and the same
            ' value is reused as the billing unit below.
            Dim PrmSaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)

            Dim PrmBillingQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim PrmBillingUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim PrmBillingRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            ' @TaxRate and @PrevRate both take the net trade rate, while @TradeRate and @billRate
            ' take the bill rate.
            Dim PrmRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim Prmprate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)

            Dim PrmMrpAll As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Strips tax out of the MRP: for MRP 118 at 18 percent tax, 118 * 100 / (100 + 18) =
            ' 100.
            Dim PrmMrpBeforeTax As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim PrmIdiscPerc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim PrmTradeDiscPerc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)

            Dim PrmSplDiscAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)

            ' The tax ID is the selected value of the tax combo, not the percent shown in it; the
            ' percent goes separately in @TaxPercent.
            Dim PrmTaxId As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' Whether tax applies after discount and on free quantity comes from the sales options
            ' in oOPTION1, not from this form.
            Dim Prmtaxraftedisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim PrmTaxonfree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)

            Dim PrmTaxPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim PrmTaxAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)

            Dim PrmCst_rt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim PrmGrossAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim PrmNccdPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim PrmNccdAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)

            Dim PrmCessPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)

            Dim PrmTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim PrmNetTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim PrmNetRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim PrmPrevRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim PrmTaxableAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim PrmNetAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)

            ' The bin is a fixed ID and is not chosen on the form.
            Dim PrmBinId As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)

            ' The debit side, memo flag, valid flag, item type, excise and ED amount are fixed
            ' values, so every line saved here carries the same ones.
            Dim PrmSide As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            ' The creating user is taken from oLIB.update_by.
            Dim PrmCreateUser As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)

            Dim PrmIsMemo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim PrmCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim PrmRemarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            ' myReferance is the value BeforeEdit read from ItemTran for the selected row.
            Dim PrmReferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim PrmIsValid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim PrmItemType As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)

            Dim PrmExcise As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim PrmEDamt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim PrmAddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim PrmAddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' The appended parameters sit after the helper's own entries, which keeps the indexes
            ' read after the call unchanged.
            parms.Add(PrmJournalID)
            parms.Add(PrmJournalGUID)
            parms.Add(PrmItemID)
            parms.Add(PrmbCodeID)
            parms.Add(PrmBatch)
            parms.Add(PrmMyBatch)
            parms.Add(PrmExpDt)
            parms.Add(PrmQty)
            parms.Add(Prmfreeqty)
            parms.Add(PrmBillQty)
            parms.Add(PrmSaleQty)
            parms.Add(PrmSaleUnitID)
            parms.Add(PrmBillingQty)
            parms.Add(PrmBillingUnitID)
            parms.Add(PrmBillingRate)
            parms.Add(PrmRate)
            parms.Add(Prmprate)
            parms.Add(PrmMrpAll)
            parms.Add(PrmMrpBeforeTax)
            parms.Add(PrmIdiscPerc)
            parms.Add(PrmTradeDiscPerc)
            parms.Add(PrmSplDiscAmt)
            parms.Add(PrmTaxId)
            parms.Add(Prmtaxraftedisc)
            parms.Add(PrmTaxonfree)
            parms.Add(PrmTaxPercent)
            parms.Add(PrmTaxAmt)
            parms.Add(PrmCst_rt)
            parms.Add(PrmGrossAmt)
            parms.Add(PrmNccdPercent)
            parms.Add(PrmNccdAmt)
            parms.Add(PrmCessPercent)
            parms.Add(PrmTradeRate)
            parms.Add(PrmNetTradeRate)
            parms.Add(PrmNetRate)
            parms.Add(PrmPrevRate)
            parms.Add(PrmTaxableAmt)
            parms.Add(PrmNetAmt)
            parms.Add(PrmBinId)
            parms.Add(PrmSide)
            parms.Add(PrmCreateUser)
            parms.Add(PrmIsMemo)
            parms.Add(PrmCessAmt)
            parms.Add(PrmRemarks)
            parms.Add(PrmReferance)
            parms.Add(PrmIsValid)
            parms.Add(PrmItemType)
            parms.Add(PrmExcise)
            parms.Add(PrmEDamt)

            parms.Add(PrmAddlCessRt)
            parms.Add(PrmAddlCessAmt)

            ' Runs the insert against the business data connection; the outcome comes back through
            ' the parameter list rather than as a return value.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, parms, -100)
            ' A false flag in the first parameter means the procedure refused the line; the third
            ' parameter then holds the text to show.
            If CType(parms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                ' A failed insert shows the message and cancels the save, so the grid and
                ' charts below are not reloaded.
                MessageBox.Show(parms(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            End If

            ' Reloads only the lines of the current journal by its GUID, ordered by hID, so the
            ' grid reflects what the procedure just stored.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " _
                     & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)

            ' Moves to the last row, which holds the highest hID.
            DataGridView1.GoRowBottom()

            ' Both discount charts are refreshed only after a successful insert, since a failed
            ' one exits before this point.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()


            ' Focus returns to the Add button so the next line can be started at once.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' An exception is shown and the handler returns without setting e.Cancel.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before an edit begins; it records the selected line's state so later code can compare
    ''' it with the edited values.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' The navigator is refreshed first so the count check below sees current data.
            RecNavigator1.DeRefresh()
            ' With no rows there is nothing to edit, so the edit is cancelled before any field is
            ' read from obs.Current.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

            ' tmpItemID is the item ID that OnAddSave sends as @ItemID.
            tmpItemID = obs.Current("itemid")
            ' The billed quantity before editing is kept in StockBeforeEdit.
            StockBeforeEdit = obs.Current("billqty")
            ' Gross profit and total net amount are captured before any change to the line.
            lnGrossProfitBeforeEdit = txtGrossProfit.Value

            lnTotNetAmountBeforeEdit = txtTotNet.Value
            ' The reference is read from ItemTran by the row's hID, converted to Long so only a
            ' number is placed in the query text.
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " + CLng(obs.Current("hID")).ToString())


        Catch ex As Exception
            ' Errors are shown the same way as in the save, and e.Cancel is not set here either.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
