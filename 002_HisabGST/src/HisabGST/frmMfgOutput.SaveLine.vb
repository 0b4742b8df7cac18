' Saves one manufacturing-output item line, either as a new line or as a change to the line
' selected in the grid. Each handler reads the entry controls, the current unit row in obs1 and
' the tax and bin combos, builds a list of SQL parameters from them, and runs a stored procedure
' on the business connection. It then checks a flag in that list and reloads the grid for the
' journal GUID in _myHguid. Last, it calls the form's navigation, total, discount-chart and
' item-update routines. The two handlers match field for field, so a change to one parameter
' usually belongs in both.
Imports DevExpress.XtraEditors
Imports HisabSys
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabGST.ClsUIHelper
Namespace HisabGST
Partial Public Class frmMfgOutput
    ''' <summary>
    ''' Runs when oAEM1 raises OnAddSave. The form must already hold _myJournalID, _myHguid,
    ''' lnItemID and lnConversionRatio, and obs1, cboTaxPercent and CboBin must each have a current
    ''' selection. e.Cancel is never set, so a failure does not cancel the save through the event
    ''' args. Instead, any exception goes to the Catch block and the user sees it there.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try



            ' The inputs are appended to the list this call returns. The result check after
            ' RunStored reads positions 0 and 2 of the same list, so the way the list is built and
            ' ordered decides what that check sees.
            Dim param As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)


            ' The journal ID and GUID tie the new line to the open journal. The grid reload after
            ' the save filters on the same _myHguid, so the line shows up only while that value is
            ' unchanged.
            Dim lbJournalID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim lbJournalGUID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            ' On add, the item comes from lnItemID, the item chosen on the form. The edit handler
            ' takes it from the selected grid row instead.
            Dim lbItemID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, lnItemID, ParameterDirection.Input)
            ' Barcode and, further down, remarks are always sent as empty strings. Nothing on this
            ' form feeds them.
            Dim lbbarcodeID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            ' The batch text is sent twice, as NVarChar for @batch and as VarChar for @mybatch, so
            ' both columns receive the same value.
            Dim lbBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim lbMyBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim lbExpDt As SqlParameter
            ' An empty expiry control sends SQL NULL rather than a default date, so a line can be
            ' saved without an expiry.
            If dtExpDt.IsEmpty Then
                lbExpDt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' The date goes out as text from ToLongDateString, so its format follows the
                ' current culture's long date pattern. It is not a DateTime value.
                lbExpDt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim lbQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim lbFreeQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim lbTotQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' Sale quantity is the total quantity scaled by lnConversionRatio. For example, a
            ' total of 5 with a ratio of 12 sends 60, while the unmodified total still goes to
            ' @totqty.
            Dim lbtotSaleQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)
            Dim lbUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)

            Dim lbBillQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim lbBillUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim lbBillRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            ' @TaxRate, @NetTradeRate and @NetRate all receive txtNetRate. @TradeRate is the only
            ' trade-rate field taken from its own control.
            Dim lbTaxRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim lbPrate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim lbMRPAll As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Removes tax from the tax-inclusive MRP. With an MRP of 118 and a tax of 18 percent,
            ' this gives 118 × 100 / 118 = 100. A tax percent of 0 leaves the MRP unchanged.
            Dim lbMRPBeforeTax As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim lbIDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim lbTradeDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim lbSplDiscAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            Dim lbTaxID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' Both tax flags come from the global purchase options in ModuleMain1.oOPTION1, not
            ' from anything on this form. Changing those options changes how every saved line is
            ' flagged.
            Dim lbTaxAfterDisc As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim lbTaxonFree As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim lbTaxPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim lbTaxAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            ' The value of txtTaxSuff is sent under the name @cst_rt, even though the variable is
            ' called lbSurcharge.
            Dim lbSurcharge As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim lbGrossAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim lbnccdpercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim lbnccdAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim lbCessPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim lbTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim lbNetTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim lbNetRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            ' Previous rate is filled from the same txtPrate value as @prate.
            Dim lbPrevRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim lbTaxableAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim lbNetAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim lbBinID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            ' The side is fixed at 1, and the grid reload filters on dr_side = 1. Changing one
            ' without the other hides the saved lines from the grid.
            Dim lbdr_side As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            ' oLIB.update_by is recorded as the creating user. The edit handler sends the same
            ' value as @edit_user.
            Dim lbCreateuser As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim lbIsMemo As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim lbCessamt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim lbRemarks As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' A new line takes its reference from DataMaster.GUIDs.GUID. The edit handler instead
            ' resends the reference already stored on the selected row.
            Dim lbReferance As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, DataMaster.GUIDs.GUID, ParameterDirection.Input)
            ' Validity 1, item type 2 and memo 0 are fixed for every line this form saves. They do
            ' not depend on any input.
            Dim lbIsValid As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim lbItemtype As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' Excise and its amount are sent as zero. Only the insert procedure receives these two
            ' parameters; the update list leaves them out.
            Dim lbExcise As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim lbEDamt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim lbAddlCessRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim lbAddlCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)


            ' Appends the inputs in a fixed order after whatever the list already holds. The
            ' JournalID entry comes first here, where the update list starts with hID.
            param.Add(lbJournalID)
            param.Add(lbJournalGUID)
            param.Add(lbItemID)
            param.Add(lbbarcodeID)
            param.Add(lbBatch)
            param.Add(lbMyBatch)
            param.Add(lbExpDt)
            param.Add(lbQty)
            param.Add(lbFreeQTY)
            param.Add(lbTotQty)
            param.Add(lbtotSaleQTY)
            param.Add(lbUnitID)
            param.Add(lbBillQTY)
            param.Add(lbBillUnitID)
            param.Add(lbBillRate)
            param.Add(lbTaxRate)
            param.Add(lbPrate)
            param.Add(lbMRPAll)
            param.Add(lbMRPBeforeTax)
            param.Add(lbIDiscPercent)
            param.Add(lbTradeDiscPercent)
            param.Add(lbSplDiscAmt)
            param.Add(lbTaxID)
            param.Add(lbTaxAfterDisc)
            param.Add(lbTaxonFree)
            param.Add(lbTaxPercent)
            param.Add(lbTaxAmt)
            param.Add(lbSurcharge)
            param.Add(lbGrossAmt)
            param.Add(lbnccdpercent)
            param.Add(lbnccdAmt)
            param.Add(lbCessPercent)
            param.Add(lbTradeRate)
            param.Add(lbNetTradeRate)
            param.Add(lbNetRate)
            param.Add(lbPrevRate)
            param.Add(lbTaxableAmt)
            param.Add(lbNetAmt)
            param.Add(lbBinID)
            param.Add(lbdr_side)
            param.Add(lbCreateuser)
            param.Add(lbIsMemo)
            param.Add(lbCessamt)
            param.Add(lbRemarks)
            param.Add(lbReferance)
            param.Add(lbIsValid)
            param.Add(lbItemtype)
            param.Add(lbExcise)
            param.Add(lbEDamt)
            param.Add(lbAddlCessRt)
            param.Add(lbAddlCessAmt)

            ' Runs usp_InsertItemTran with the full list on the business-or-data connection.
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, param, -100)

            ' Reads position 0 as a SqlBoolean. When it is False, the text at position 2 is shown,
            ' but the grid reload and the follow-up calls below still run.
            If CType(param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
            Else

            End If
            ' Reloads the grid with the debit-side lines of the current journal, ordered by hID.
            ' The GUID is embedded in the query text through oLIB.Strings.ToSave.
            DataGridView1.DataSource() = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " + oLIB.Strings.ToSave(_myHguid) + " Order By hID", eConnString.BussinessOrData, -100)

            ' The follow-up steps run in a set order: fill the entry fields from the current row,
            ' recompute totals, move to the last grid row, refresh both discount charts, then
            ' update the item.
            fillvalueOnNavigation()
            TagTotal()
            ' After the reload, this moves the selection to the last row in hID order.
            DataGridView1.GoRowBottom()
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Passes lnItemID, the same item sent in @ItemID above.
            UpdateItem(lnItemID)
            ' Returns focus to the Add button so the next line can be started straight away.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Every exception from building parameters, running the procedure or refreshing the
            ' form is shown here and not rethrown, so the calling event continues.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when oAEM1 raises OnEditSave. It rewrites the line selected in obs, keeping that row's
    ''' hID, item and reference, and takes every other value from the entry controls. Like the add
    ''' handler, it never sets e.Cancel.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            Dim param As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)


            ' The row key comes from the current obs record. If the selection moves before saving,
            ' a different line is updated.
            Dim lbHID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim lbJournalGUID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            ' The item is taken from the selected row, not from lnItemID, so an edit keeps the
            ' line's original item.
            Dim lbItemID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            Dim lbbarcodeID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim lbBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim lbMyBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim lbExpDt As SqlParameter
            If dtExpDt.IsEmpty Then
                lbExpDt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' Same culture-formatted text date as in the add handler.
                lbExpDt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim lbQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim lbFreeQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim lbTotQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' Same ratio scaling as on add. For example, a total of 5 with a ratio of 12 sends 60.
            Dim lbtotSaleQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)
            Dim lbUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim lbBillQTY As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim lbBillUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)

            Dim lbBillRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            Dim lbTaxRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim lbPrate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim lbMRPAll As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Same tax-removal formula as on add. An MRP of 118 with 18 percent tax gives 100.
            Dim lbMRPBeforeTax As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim lbIDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim lbTradeDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim lbSplDiscAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            Dim lbTaxID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            Dim lbTaxAfterDisc As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim lbTaxonFree As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim lbTaxPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim lbTaxAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim lbSurcharge As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim lbGrossAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim lbnccdpercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim lbnccdAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim lbCessPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim lbTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim lbNetTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim lbNetRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim lbPrevRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim lbTaxableAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim lbNetAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim lbBinID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            Dim lbdr_side As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            ' The variable name is reused from the add handler, but here the user goes into
            ' @edit_user.
            Dim lbCreateuser As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim lbIsMemo As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim lbCessamt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim lbRemarks As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' Resends the reference stored on the selected row, so the line's reference stays the
            ' same across edits.
            Dim lbReferance As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, obs.Current("referance").ToString, ParameterDirection.Input)
            Dim lbIsValid As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim lbItemtype As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' There are no @Excise or @EDamt entries on update. Only the additional cess rate and
            ' amount follow @itemtype.
            Dim lbAddlCessRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim lbAddlCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)



            ' The list starts with hID where the add list starts with JournalID. The remaining
            ' entries follow in the same order as on add.
            param.Add(lbHID)
            param.Add(lbJournalGUID)
            param.Add(lbItemID)
            param.Add(lbbarcodeID)
            param.Add(lbBatch)
            param.Add(lbMyBatch)
            param.Add(lbExpDt)
            param.Add(lbQty)
            param.Add(lbFreeQTY)
            param.Add(lbTotQty)
            param.Add(lbtotSaleQTY)
            param.Add(lbUnitID)
            param.Add(lbBillQTY)
            param.Add(lbBillUnitID)
            param.Add(lbBillRate)
            param.Add(lbTaxRate)
            param.Add(lbPrate)
            param.Add(lbMRPAll)
            param.Add(lbMRPBeforeTax)
            param.Add(lbIDiscPercent)
            param.Add(lbTradeDiscPercent)
            param.Add(lbSplDiscAmt)
            param.Add(lbTaxID)
            param.Add(lbTaxAfterDisc)
            param.Add(lbTaxonFree)
            param.Add(lbTaxPercent)
            param.Add(lbTaxAmt)
            param.Add(lbSurcharge)
            param.Add(lbGrossAmt)
            param.Add(lbnccdpercent)
            param.Add(lbnccdAmt)
            param.Add(lbCessPercent)
            param.Add(lbTradeRate)
            param.Add(lbNetTradeRate)
            param.Add(lbNetRate)
            param.Add(lbPrevRate)
            param.Add(lbTaxableAmt)
            param.Add(lbNetAmt)
            param.Add(lbBinID)
            param.Add(lbdr_side)
            param.Add(lbCreateuser)
            param.Add(lbIsMemo)
            param.Add(lbCessamt)
            param.Add(lbRemarks)
            param.Add(lbReferance)
            param.Add(lbIsValid)
            param.Add(lbItemtype)
            param.Add(lbAddlCessRt)
            param.Add(lbAddlCessAmt)

            ' Runs usp_UpdateItemTran with the full list on the business-or-data connection.
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, param, -100)
            ' Same check as on add: a False flag at position 0 shows the text at position 2, and
            ' the refresh still runs afterwards.
            If CType(param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
            Else

            End If

            ' Reloads the journal's debit-side lines ordered by hID. Unlike the add handler, it
            ' does not move to the last row afterwards.
            DataGridView1.DataSource() = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " + oLIB.Strings.ToSave(_myHguid) + " Order By hID", eConnString.BussinessOrData, -100)

            fillvalueOnNavigation()
            TagTotal()
            ' Here the item update runs before the two discount charts, and it takes the item ID
            ' from the current obs row after the reload.
            UpdateItem(CInt(obs.Current("ItemID")))
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()

            ' Only selects the Add button. The add handler also calls Focus.
            btnAdd.Select()


        Catch ex As Exception
            ' Shows any failure in the edit path and does not rethrow it, just as on add.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
