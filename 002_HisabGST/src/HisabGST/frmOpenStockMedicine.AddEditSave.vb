' Saves one opening-stock line of the medicine form, either as a new row or as a change to an
' existing row. Each handler reads the current values from the form's editors, turns them into a
' list of SQL parameters and runs a stored procedure on the BussinessOrData connection. After the
' call it checks a status flag in the list, calls UpdateJournalFromItemTran, and reloads the grid
' from ItemLedger for the journal keyed by JurOpenStockGUID. Both handlers rely on form state set
' up elsewhere: JurOpenStockGUID, lnConversionRatio, the oOPTION1 tax settings, the obs and obs1
' current rows and the selected tax and bin combos.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports HisabSys
Imports HisabSys.DataMaster
Imports [Lib] = HisabSys.oLIB
Imports System.IO.Compression
Namespace HisabGST
Partial Public Class frmOpenStockMedicine
    Inherits oFormBase

    ''' <summary>
    ''' Runs when the add/edit control raises its add-save event. It builds the full insert
    ''' parameter set from the form, calls usp_InsertItemTran, and shows the returned message if the
    ''' status is False. It then updates the journal and reloads the whole journal's lines into the
    ''' grid, ending on the bottom row. Any exception is shown through HisabError and stops the
    ''' remaining steps.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list comes from MkParam3Collection with capacity 100. After the call, the code
            ' reads positions 0 and 2 of this same list as the status and the message, so nothing
            ' here should change what sits at those positions.
            Dim aryParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' Both lnJournalID and JurOpenStockGUID identify the opening-stock journal. The GUID
            ' is also the filter for the grid reload at the end, so rows saved under another GUID
            ' would not reappear in the grid.
            Dim oJournalID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, lnJournalID, ParameterDirection.Input)
            Dim oJournalGUID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, JurOpenStockGUID, ParameterDirection.Input)
            Dim oItemID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, lnItemID, ParameterDirection.Input)
            ' The barcode is always sent as an empty string. The batch text is sent twice, as
            ' NVarChar @batch and as VarChar @mybatch, so both procedure parameters receive the
            ' same value.
            Dim oBarcodeID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim oBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim omyBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            ' The variable is declared as Object because the two branches each build a parameter.
            ' An empty expiry box sends SqlDateTime.Null, which stores NULL. Otherwise the box's
            ' date is passed as its long date string to a Date-typed parameter.
            Dim oExpDT As Object
            If TxtBoxMYr1.IsEmpty = True Then
                oExpDT = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                oExpDT = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, TxtBoxMYr1.Value.ToLongDateString, ParameterDirection.Input)
            End If

            ' The quantity, free and total values are each read from their own editor. No sum is
            ' computed here, so @totqty is whatever txtTotQty currently shows, and the next lines
            ' derive more values from that same figure.
            Dim oQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim oFreeQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim oTotQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The total quantity is converted into sale units by multiplying it by
            ' lnConversionRatio. For example, a total of 10 with a ratio of 15 sends @totSaleQty
            ' as 150. A stale ratio from a previously selected item would give a wrong sale
            ' quantity.
            Dim oTotSaleQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)
            ' The unit id is taken from the current row of obs1 as text and passed to an Int
            ' parameter. The same id is sent as the bill unit below, and the bill quantity repeats
            ' txtTotQty, so billing is recorded in the sale unit.
            Dim oSaleUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim oBillQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim oBillUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim oBillRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate takes the net rate box, not the tax percent box. The same txtNetRate value
            ' is also sent as @NetTradeRate and @NetRate further down, so all three parameters
            ' always match.
            Dim oTaxRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)

            Dim oPRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim oMRPAll As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' The MRP is reduced to its pre-tax figure as MRP × 100 / (100 + tax percent). For
            ' example, an MRP of 112 at 12% gives 11200 / 112 = 100. A tax percent of 0 leaves the
            ' MRP unchanged.
            Dim oMRPBeforeTax As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim oIDiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim oTradeDiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim oSplDiscAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            ' The tax id comes from the combo's SelectedValue as text. If nothing is selected,
            ' ToString on Nothing throws, and the Catch below reports it, so nothing is saved.
            Dim oTaxID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' The two bit flags come from the purchase-side settings in oOPTION1, not from this
            ' form. This means the same rows can be computed differently if those options change
            ' between saves.
            Dim oTaxAfterDisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim oTaxonFree As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim oTaxPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim oTaxAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            ' @cst_rt is fed from txtTaxSuff. Its name and its source box differ, so a change to
            ' either end must keep the two paired.
            Dim oTaxSuff As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim oGrossAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim oNCCDpercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNCCDpercent.Value, ParameterDirection.Input)
            Dim oNCCDAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNCCDAmt.Value, ParameterDirection.Input)
            Dim oCessPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim oTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim oNetTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim oNetRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            ' @PrevRate repeats the purchase rate sent as @prate. For an opening entry, both
            ' parameters therefore carry the same value.
            Dim oPrevRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim oTaxableAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, txtTaxableAmt.Value, ParameterDirection.Input)
            Dim oNetAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim oBinID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            ' The debit side is fixed at 1, memo at 0, valid at 1 and item type at 2 for every
            ' line saved from this form. The edit path sends the same constants, so edited rows
            ' keep them.
            Dim odrside As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            ' The creating user is read from the shared [Lib].update_by value rather than from the
            ' form.
            Dim oCreateUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, [Lib].update_by, ParameterDirection.Input)
            Dim oIsMemo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim oCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim oRemarks As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' On add, the reference comes from GUIDs.GUID. On edit, the stored myReferance is sent
            ' instead, so the row's existing reference is kept rather than replaced.
            Dim oReferance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, GUIDs.GUID, ParameterDirection.Input)
            Dim oIsValid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim oitemtype As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' Excise and its amount are always sent as 0, and only by the add path. The update
            ' call passes neither parameter.
            Dim oExcise As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oEDamt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oAddlCessRt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim oAddlCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' The parameters are appended in the same sequence in both handlers. Keeping the two
            ' sequences aligned makes it easy to compare insert and update when a column is added.
            aryParam.Add(oJournalID)
            aryParam.Add(oJournalGUID)
            aryParam.Add(oItemID)
            aryParam.Add(oBarcodeID)
            aryParam.Add(oBatch)
            aryParam.Add(omyBatch)
            aryParam.Add(oExpDT)
            aryParam.Add(oQty)
            aryParam.Add(oFreeQty)
            aryParam.Add(oTotQty)
            aryParam.Add(oTotSaleQty)
            aryParam.Add(oSaleUnitID)
            aryParam.Add(oBillQty)
            aryParam.Add(oBillUnitID)
            aryParam.Add(oBillRate)
            aryParam.Add(oTaxRate)
            aryParam.Add(oPRate)
            aryParam.Add(oMRPAll)
            aryParam.Add(oMRPBeforeTax)
            aryParam.Add(oIDiscPercent)
            aryParam.Add(oTradeDiscPercent)
            aryParam.Add(oSplDiscAmt)
            aryParam.Add(oTaxID)
            aryParam.Add(oTaxAfterDisc)
            aryParam.Add(oTaxonFree)
            aryParam.Add(oTaxPercent)
            aryParam.Add(oTaxAmt)
            aryParam.Add(oTaxSuff)
            aryParam.Add(oGrossAmt)
            aryParam.Add(oNCCDpercent)

            aryParam.Add(oNCCDAmt)
            aryParam.Add(oCessPercent)

            aryParam.Add(oTradeRate)
            aryParam.Add(oNetTradeRate)
            aryParam.Add(oNetRate)
            aryParam.Add(oPrevRate)
            aryParam.Add(oTaxableAmt)

            aryParam.Add(oNetAmt)
            aryParam.Add(oBinID)
            aryParam.Add(odrside)
            aryParam.Add(oCreateUser)
            aryParam.Add(oIsMemo)
            aryParam.Add(oCessAmt)

            aryParam.Add(oRemarks)
            aryParam.Add(oReferance)
            aryParam.Add(oIsValid)
            aryParam.Add(oitemtype)
            aryParam.Add(oExcise)
            aryParam.Add(oEDamt)
            aryParam.Add(oAddlCessRt)
            aryParam.Add(oAddlCessAmt)
            ' Runs the insert procedure with the collected list. The final -100 argument is the
            ' same value the grid queries below pass to openQuery.
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, aryParam, -100)

            ' After the call, position 0 of the list is read as a SqlBoolean outcome. When it is
            ' False, the value at position 2 is shown as the message. The method still carries on
            ' to update the journal and refresh the grid either way.
            If CType(aryParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(aryParam(2).Value.ToString)
            Else
            End If
            ' Moves focus back to the Add button so the next line can be started straight away.
            btnAdd.Select()

            ' This is called after the insert has returned, so whatever it reads from the item
            ' transactions already includes the row just written.
            UpdateJournalFromItemTran()

            'Refresh the JournalDet.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & [Lib].Strings.ToSave(JurOpenStockGUID), eConnString.BussinessOrData, -100)
            ' The reload query has no ORDER BY, so the bottom row is the last row the query
            ' returns.
            DataGridView1.GoRowBottom()
        Catch ex As Exception
            ' Errors are only displayed. e.Cancel is never set in this handler, so a failed save
            ' is not reported back through the event arguments.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the add/edit control raises its edit-save event. It sends the edited values to
    ''' usp_UpdateItemTran, keyed by the hID of the current obs row. It then updates the journal and
    ''' reloads the grid, respecting an active item filter, before reselecting the edited row by its
    ''' id.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim aryParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The row to change is identified by hID from the current obs row. The item id comes
            ' from tmpItemID rather than lnItemID, which the add path uses.
            Dim ohId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim oJournalGUID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, JurOpenStockGUID, ParameterDirection.Input)
            Dim oItemID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim oBarcodeID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim oBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim omyBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim oExpDT As Object
            If TxtBoxMYr1.IsEmpty = True Then
                oExpDT = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' As in the add path, an empty expiry box sends NULL, and otherwise the long date
                ' string is passed to the Date parameter.
                oExpDT = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, TxtBoxMYr1.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim oFreeQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim oTotQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The sale quantity is derived the same way as on add: total quantity ×
            ' lnConversionRatio, for example 4 × 10 = 40.
            Dim oTotSaleQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)
            Dim oSaleUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim oBillQty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim oBillUnitID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim oBillRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim oTaxRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)

            Dim oPRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim oMRPAll As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Uses the same pre-tax MRP formula as the add path, for example 224 × 100 / (100 +
            ' 12) = 200.
            Dim oMRPBeforeTax As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim oIDiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim oTradeDiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim oSplDiscAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            Dim oTaxID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            Dim oTaxAfterDisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim oTaxonFree As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim oTaxPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim oTaxAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim oTaxSuff As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim oGrossAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim oNCCDpercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNCCDpercent.Value, ParameterDirection.Input)
            Dim oNCCDAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNCCDAmt.Value, ParameterDirection.Input)
            Dim oCessPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim oTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim oNetTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim oNetRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim oPrevRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim oTaxableAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, txtTaxableAmt.Value, ParameterDirection.Input)
            Dim oNetAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim oBinID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            Dim odrside As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            ' The variable keeps the name oCreateUser, but it binds @edit_user. On update, the
            ' current user is recorded as the editor instead of the creator.
            Dim oCreateUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, [Lib].update_by, ParameterDirection.Input)
            Dim oIsMemo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim oCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim oRemarks As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' myReferance carries the reference of the row being edited, which keeps the row
            ' linked to its original reference.
            Dim oReferance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim oIsValid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim oitemtype As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' Unlike the add path, no @Excise or @EDamt parameter follows the tax fields, so the
            ' update procedure receives neither value.
            Dim oAddlCessRt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim oAddlCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            aryParam.Add(ohId)
            aryParam.Add(oJournalGUID)
            aryParam.Add(oItemID)
            aryParam.Add(oBarcodeID)
            aryParam.Add(oBatch)
            aryParam.Add(omyBatch)
            aryParam.Add(oExpDT)
            aryParam.Add(oQty)
            aryParam.Add(oFreeQty)
            aryParam.Add(oTotQty)
            aryParam.Add(oTotSaleQty)
            aryParam.Add(oSaleUnitID)
            aryParam.Add(oBillQty)
            aryParam.Add(oBillUnitID)
            aryParam.Add(oBillRate)
            aryParam.Add(oTaxRate)
            aryParam.Add(oPRate)
            aryParam.Add(oMRPAll)
            aryParam.Add(oMRPBeforeTax)
            aryParam.Add(oIDiscPercent)
            aryParam.Add(oTradeDiscPercent)
            aryParam.Add(oSplDiscAmt)
            aryParam.Add(oTaxID)
            aryParam.Add(oTaxAfterDisc)
            aryParam.Add(oTaxonFree)
            aryParam.Add(oTaxPercent)
            aryParam.Add(oTaxAmt)
            aryParam.Add(oTaxSuff)
            aryParam.Add(oGrossAmt)
            aryParam.Add(oNCCDpercent)

            aryParam.Add(oNCCDAmt)
            aryParam.Add(oCessPercent)

            aryParam.Add(oTradeRate)
            aryParam.Add(oNetTradeRate)
            aryParam.Add(oNetRate)

            aryParam.Add(oPrevRate)
            aryParam.Add(oTaxableAmt)
            aryParam.Add(oNetAmt)
            aryParam.Add(oBinID)
            aryParam.Add(odrside)
            aryParam.Add(oCreateUser)
            aryParam.Add(oIsMemo)
            aryParam.Add(oCessAmt)
            aryParam.Add(oRemarks)
            aryParam.Add(oReferance)
            aryParam.Add(oIsValid)
            aryParam.Add(oitemtype)
            aryParam.Add(oAddlCessRt)
            aryParam.Add(oAddlCessAmt)
            ' Runs the update procedure with the edited values and the same -100 argument used
            ' elsewhere.
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, aryParam, -100)
            ' The outcome is checked exactly as after the insert: position 0 is read as
            ' SqlBoolean, and position 2 is shown when it is False.
            If CType(aryParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(aryParam(2).Value.ToString)
            Else
            End If
            btnAdd.Select()

            ' As on add, the journal is refreshed only after the item row has been updated.
            UpdateJournalFromItemTran()
            ' The filter state is read from the button caption. When it reads "Remove Filter", a
            ' filter is active, and the reload is limited to the itemID of the current obs row so
            ' the grid keeps showing only that item.
            If btnFilter.Text = "Remove Filter" Then
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & [Lib].Strings.ToSave(JurOpenStockGUID) & " AND itemID = " & CInt(obs.Current("itemID")).ToString, eConnString.BussinessOrData, -100)
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & [Lib].Strings.ToSave(JurOpenStockGUID), eConnString.BussinessOrData, -100)
            End If

            ' Moves the grid back to the row whose hid equals RecNavigator1.IdCur, so the edited
            ' line stays selected after the data source is replaced.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
        Catch ex As Exception
            ' As on add, the error is shown and the rest of the refresh is skipped.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
