' Saves one line of the wholesale GST purchase form to the database, as oAEM1's add-save and
' edit-save handlers. Each handler reads the entry controls and the current row of obs1 (and, for
' edits, obs) into a list of SQL parameters. It then runs an insert or update stored procedure and
' shows a message when the first list entry comes back false. Afterward it reloads the journal's
' lines into DataGridView1 by _myHguid, refreshes the trade and item discount charts, updates the
' item through UpdateItem and moves focus to btnAdd. Both handlers read shared form state such as
' _myHguid, lnConversionRatio and the option flags in ModuleMain1.oOPTION1, so those must be set
' before a save fires.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL.Paramertic
Imports HisabSys.oLIB.Strings

Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Handles add-save by inserting a new line into the journal given by _myJournalID and
    ''' _myHguid, with lnItemID as its item. Every step sits in one Try, so a failure at any point
    ''' skips the remaining steps and only shows the error.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' The list comes from MkParam3Collection. The status check after the call reads
            ' positions 0 and 2 of this list, so any entries placed ahead of the parameters added
            ' here must keep their order.
            Dim prmColl_detail As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' A new line is keyed by the journal ID. The edit handler sends the line's own hID
            ' instead.
            Dim prm_hid As SqlClient.SqlParameter = MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)

            Dim prm_hGuid As SqlClient.SqlParameter = MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prm_item As SqlClient.SqlParameter = MkParam("@ItemID", SqlDbType.Int, lnItemID, ParameterDirection.Input)


            ' The barcode is always sent as an empty string from this form.
            Dim prm_barcode As SqlClient.SqlParameter = MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)

            ' The batch text is sent twice, as NVarChar @batch and as VarChar @mybatch, so both
            ' get the same value.
            Dim prm_batch As SqlClient.SqlParameter = MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prm_mybatch As SqlClient.SqlParameter = MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)

            Dim prm_expdt As SqlClient.SqlParameter

            ' An empty date picker is stored as database NULL. Otherwise the date goes out as its
            ' long-date text, which must convert to a date when the command runs.
            If dtExpDt.IsEmpty Then
                prm_expdt = MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                prm_expdt = MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim prm_qty As SqlClient.SqlParameter = MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prm_freeqty As SqlClient.SqlParameter = MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim prm_totqty As SqlClient.SqlParameter = MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' Quantity in sale units is the total quantity times lnConversionRatio. For example, 5
            ' units at a ratio of 12 gives 60.
            Dim prm_TotSaleQty As SqlClient.SqlParameter = MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)
            ' Sale unit and bill unit both come from the current row of obs1, and bill quantity
            ' equals total quantity, so the line is billed in the unit it was entered in.
            Dim prm_saleUnitID As SqlClient.SqlParameter = MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim prm_billqty As SqlClient.SqlParameter = MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prm_billunitid As SqlClient.SqlParameter = MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim prm_billrate As SqlClient.SqlParameter = MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate is sent the net rate, and the same value also goes to @NetTradeRate and
            ' @NetRate below.
            Dim prm_pdiscper As SqlClient.SqlParameter = MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prm_prate As SqlClient.SqlParameter = MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim prm_mrpall As SqlClient.SqlParameter = MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' This backs the tax out of a tax-inclusive MRP. For example, 118 at 18% gives 118 ×
            ' 100 / 118 = 100.
            Dim prm_mrpbeforetax As SqlClient.SqlParameter = MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim prm_idiscper As SqlClient.SqlParameter = MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim prm_tdiscper As SqlClient.SqlParameter = MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim prm_splDiscAmt As SqlClient.SqlParameter = MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            ' SelectedValue.ToString throws when the tax combo has no selection, and the Catch
            ' then reports it with nothing saved. The same holds for CboBin below.
            Dim prm_taxid As SqlClient.SqlParameter = MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' Both flags come from the purchase options rather than the form, so changing those
            ' options changes what every later save sends.
            Dim prm_taxafterdisc As SqlClient.SqlParameter = MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim prm_taxonfree As SqlClient.SqlParameter = MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim prm_taxpercent As SqlClient.SqlParameter = MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim prm_TaxAmt As SqlClient.SqlParameter = MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim prm_cstrt As SqlClient.SqlParameter = MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim prm_grossamt As SqlClient.SqlParameter = MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim prm_NCCDPercent As SqlClient.SqlParameter = MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim prm_NCCDAmt As SqlClient.SqlParameter = MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim prm_CessPercent As SqlClient.SqlParameter = MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim prm_TradeRate As SqlClient.SqlParameter = MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim prm_NetTradeRate As SqlClient.SqlParameter = MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prm_NetRate As SqlClient.SqlParameter = MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            ' @PrevRate is sent the current purchase rate, the same value as @prate.
            Dim prm_PrevRate As SqlClient.SqlParameter = MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim prm_TaxableAmt As SqlClient.SqlParameter = MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim prm_NetAmt As SqlClient.SqlParameter = MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prm_binID As SqlClient.SqlParameter = MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            ' These values are fixed for every line saved here: debit side 1, memo off, valid on,
            ' item type 2.
            Dim prm_dr As SqlClient.SqlParameter = MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            ' The user is recorded as the creator. The edit handler sends the same value as
            ' @edit_user.
            Dim prm_userid As SqlClient.SqlParameter = MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim prm_ismemo As SqlClient.SqlParameter = MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prm_CessAmt As SqlClient.SqlParameter = MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim prm_remark As SqlClient.SqlParameter = MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' Each new line gets a fresh GUID as its reference. Edits carry the stored reference
            ' forward, so a line keeps it once saved.
            Dim prm_refno As SqlClient.SqlParameter = MkParam("@referance", SqlDbType.VarChar, GUIDs.GUID, ParameterDirection.Input)
            Dim prm_valid As SqlClient.SqlParameter = MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)

            Dim Prm_itemtype As SqlClient.SqlParameter = MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' Excise and excise duty are always zero on insert. The update handler does not send
            ' these two parameters at all.
            Dim Prm_ExciseAmt As SqlClient.SqlParameter = MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim Prm_ExciseDutyAmt As SqlClient.SqlParameter = MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim Prm_AddlCessRt As SqlClient.SqlParameter = MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim Prm_AddlCessAmt As SqlClient.SqlParameter = MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' Every parameter built above must be added here, because one that is built but not
            ' added is never sent to the procedure.
            prmColl_detail.Add(prm_hid)

            prmColl_detail.Add(prm_hGuid)
            prmColl_detail.Add(prm_item)
            prmColl_detail.Add(prm_barcode)
            prmColl_detail.Add(prm_batch)
            prmColl_detail.Add(prm_mybatch)
            prmColl_detail.Add(prm_expdt)
            prmColl_detail.Add(prm_qty)
            prmColl_detail.Add(prm_freeqty)
            prmColl_detail.Add(prm_totqty)
            prmColl_detail.Add(prm_TotSaleQty)
            prmColl_detail.Add(prm_saleUnitID)
            prmColl_detail.Add(prm_billqty)
            prmColl_detail.Add(prm_billunitid)
            prmColl_detail.Add(prm_billrate)
            prmColl_detail.Add(prm_pdiscper)
            prmColl_detail.Add(prm_prate)
            prmColl_detail.Add(prm_mrpall)
            prmColl_detail.Add(prm_mrpbeforetax)
            prmColl_detail.Add(prm_idiscper)
            prmColl_detail.Add(prm_tdiscper)
            prmColl_detail.Add(prm_splDiscAmt)
            prmColl_detail.Add(prm_taxid)
            prmColl_detail.Add(prm_taxafterdisc)
            prmColl_detail.Add(prm_taxonfree)
            prmColl_detail.Add(prm_taxpercent)
            prmColl_detail.Add(prm_TaxAmt)
            prmColl_detail.Add(prm_cstrt)
            prmColl_detail.Add(prm_grossamt)
            prmColl_detail.Add(prm_NCCDPercent)
            prmColl_detail.Add(prm_NCCDAmt)
            prmColl_detail.Add(prm_CessPercent)
            prmColl_detail.Add(prm_TradeRate)
            prmColl_detail.Add(prm_NetTradeRate)
            prmColl_detail.Add(prm_NetRate)
            prmColl_detail.Add(prm_PrevRate)
            prmColl_detail.Add(prm_TaxableAmt)
            prmColl_detail.Add(prm_NetAmt)

            prmColl_detail.Add(prm_binID)
            prmColl_detail.Add(prm_dr)
            prmColl_detail.Add(prm_userid)
            prmColl_detail.Add(prm_ismemo)
            prmColl_detail.Add(prm_CessAmt)

            prmColl_detail.Add(prm_remark)
            prmColl_detail.Add(prm_refno)
            prmColl_detail.Add(prm_valid)
            prmColl_detail.Add(Prm_itemtype)
            prmColl_detail.Add(Prm_ExciseAmt)
            prmColl_detail.Add(Prm_ExciseDutyAmt)
            prmColl_detail.Add(Prm_AddlCessRt)
            prmColl_detail.Add(Prm_AddlCessAmt)

            ' Inserts the line. The same final argument is passed on the update path and to both
            ' grid queries.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, prmColl_detail, -100)

            ' A false status in the first list entry means the procedure did not save the line,
            ' and the text in the third entry is shown. No exit follows, so the grid reload and
            ' later steps still run.
            If CType(prmColl_detail(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prmColl_detail(2).Value.ToString)
            Else
            End If

            ' Reloads every line of this journal from ItemLedger, matched on the journal GUID
            ' written into the SQL text through ToSave and ordered by hID. The edit handler reads
            ' from a different source.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
            ' Jumps to the last row in hID order, which is the inserted line when it has the
            ' highest hID.
            DataGridView1.GoRowBottom()

            ' The discount charts are refreshed only after the insert, so they run once the line
            ' is in the database.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()

            ' Updates the item just saved, using lnItemID, the same ID sent as @ItemID.
            UpdateItem(lnItemID)


            ' Putting focus back on Add readies the form for the next line.
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            ' Any exception, whether from a control, the procedure or the refresh, is shown
            ' through the common error routine, and the remaining steps are skipped.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles edit-save by rewriting the line selected in obs, keyed by its hID, with the current
    ''' control values. It mirrors the add handler except for the key, the item source, the user
    ''' parameter, the kept reference and the missing excise parameters.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            Dim prmColl_detail As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' The line key and the item both come from obs's current row rather than _myJournalID
            ' and lnItemID, so an edit keeps the line's existing item.
            Dim prm_hid As SqlClient.SqlParameter = MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)

            Dim prm_hGuid As SqlClient.SqlParameter = MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prm_item As SqlClient.SqlParameter = MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)


            Dim prm_barcode As SqlClient.SqlParameter = MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)

            Dim prm_batch As SqlClient.SqlParameter = MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prm_mybatch As SqlClient.SqlParameter = MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)

            Dim prm_expdt As SqlClient.SqlParameter
            If dtExpDt.IsEmpty Then
                prm_expdt = MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                prm_expdt = MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim prm_qty As SqlClient.SqlParameter = MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prm_freeqty As SqlClient.SqlParameter = MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim prm_totqty As SqlClient.SqlParameter = MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' Uses the same conversion as add, so 5 units at a ratio of 12 gives 60 sale units.
            Dim prm_TotSaleQty As SqlClient.SqlParameter = MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value * lnConversionRatio, ParameterDirection.Input)

            Dim prm_saleUnitID As SqlClient.SqlParameter = MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim prm_billqty As SqlClient.SqlParameter = MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prm_billunitid As SqlClient.SqlParameter = MkParam("@billUnitID", SqlDbType.Int, obs1.Current("unitID").ToString, ParameterDirection.Input)
            Dim prm_billrate As SqlClient.SqlParameter = MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prm_pdiscper As SqlClient.SqlParameter = MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prm_prate As SqlClient.SqlParameter = MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim prm_mrpall As SqlClient.SqlParameter = MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Uses the same tax-inclusive MRP back-out as add, so 118 at 18% gives 100.
            Dim prm_mrpbeforetax As SqlClient.SqlParameter = MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim prm_idiscper As SqlClient.SqlParameter = MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim prm_tdiscper As SqlClient.SqlParameter = MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim prm_splDiscAmt As SqlClient.SqlParameter = MkParam("@SplDiscAmt", SqlDbType.Decimal, txtSplDiscAmt.Value, ParameterDirection.Input)
            ' An empty tax or bin selection throws here just as on add, and nothing is updated.
            Dim prm_taxid As SqlClient.SqlParameter = MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            Dim prm_taxafterdisc As SqlClient.SqlParameter = MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim prm_taxonfree As SqlClient.SqlParameter = MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim prm_taxpercent As SqlClient.SqlParameter = MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim prm_TaxAmt As SqlClient.SqlParameter = MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim prm_cstrt As SqlClient.SqlParameter = MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim prm_grossamt As SqlClient.SqlParameter = MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim prm_NCCDPercent As SqlClient.SqlParameter = MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim prm_NCCDAmt As SqlClient.SqlParameter = MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim prm_CessPercent As SqlClient.SqlParameter = MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim prm_TradeRate As SqlClient.SqlParameter = MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim prm_NetTradeRate As SqlClient.SqlParameter = MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prm_NetRate As SqlClient.SqlParameter = MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prm_PrevRate As SqlClient.SqlParameter = MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim prm_TaxableAmt As SqlClient.SqlParameter = MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim prm_NetAmt As SqlClient.SqlParameter = MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prm_binID As SqlClient.SqlParameter = MkParam("@BinID", SqlDbType.Int, CboBin.SelectedValue.ToString, ParameterDirection.Input)
            Dim prm_dr As SqlClient.SqlParameter = MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)

            ' The user is recorded under @edit_user rather than @create_user.
            Dim prm_userid As SqlClient.SqlParameter = MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim prm_ismemo As SqlClient.SqlParameter = MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prm_CessAmt As SqlClient.SqlParameter = MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim prm_remark As SqlClient.SqlParameter = MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)

            ' Keeps the line's stored reference instead of issuing a new GUID, so the reference
            ' stays the same across edits.
            Dim prm_refno As SqlClient.SqlParameter = MkParam("@referance", SqlDbType.VarChar, obs.Current("referance").ToString, ParameterDirection.Input)

            Dim prm_valid As SqlClient.SqlParameter = MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)


            ' Unlike add, no excise parameters are built or sent, so the update procedure gets
            ' three fewer values.
            Dim Prm_itemtype As SqlClient.SqlParameter = MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim Prm_AddlCessRt As SqlClient.SqlParameter = MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim Prm_AddlCessAmt As SqlClient.SqlParameter = MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            prmColl_detail.Add(prm_hid)
            prmColl_detail.Add(prm_hGuid)
            prmColl_detail.Add(prm_item)
            prmColl_detail.Add(prm_barcode)
            prmColl_detail.Add(prm_batch)
            prmColl_detail.Add(prm_mybatch)
            prmColl_detail.Add(prm_expdt)
            prmColl_detail.Add(prm_qty)
            prmColl_detail.Add(prm_freeqty)
            prmColl_detail.Add(prm_totqty)
            prmColl_detail.Add(prm_TotSaleQty)
            prmColl_detail.Add(prm_saleUnitID)
            prmColl_detail.Add(prm_billqty)
            prmColl_detail.Add(prm_billunitid)
            prmColl_detail.Add(prm_billrate)
            prmColl_detail.Add(prm_pdiscper)
            prmColl_detail.Add(prm_prate)
            prmColl_detail.Add(prm_mrpall)
            prmColl_detail.Add(prm_mrpbeforetax)
            prmColl_detail.Add(prm_idiscper)
            prmColl_detail.Add(prm_tdiscper)
            prmColl_detail.Add(prm_splDiscAmt)
            prmColl_detail.Add(prm_taxid)
            prmColl_detail.Add(prm_taxafterdisc)
            prmColl_detail.Add(prm_taxonfree)
            prmColl_detail.Add(prm_taxpercent)
            prmColl_detail.Add(prm_TaxAmt)
            prmColl_detail.Add(prm_cstrt)
            prmColl_detail.Add(prm_grossamt)
            prmColl_detail.Add(prm_NCCDPercent)
            prmColl_detail.Add(prm_NCCDAmt)
            prmColl_detail.Add(prm_CessPercent)
            prmColl_detail.Add(prm_TradeRate)
            prmColl_detail.Add(prm_NetTradeRate)
            prmColl_detail.Add(prm_NetRate)
            prmColl_detail.Add(prm_PrevRate)
            prmColl_detail.Add(prm_TaxableAmt)
            prmColl_detail.Add(prm_NetAmt)

            prmColl_detail.Add(prm_binID)
            prmColl_detail.Add(prm_dr)
            prmColl_detail.Add(prm_userid)
            prmColl_detail.Add(prm_ismemo)
            prmColl_detail.Add(prm_CessAmt)

            prmColl_detail.Add(prm_remark)
            prmColl_detail.Add(prm_refno)
            prmColl_detail.Add(prm_valid)
            prmColl_detail.Add(Prm_itemtype)
            prmColl_detail.Add(Prm_AddlCessRt)
            prmColl_detail.Add(Prm_AddlCessAmt)

            ' Updates the line. The status is read from the same list positions as on insert.
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, prmColl_detail, -100)

            ' When the status is false, the message is shown, but the grid reload and later steps
            ' still run, as on add.
            If CType(prmColl_detail(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prmColl_detail(2).Value.ToString)
            Else
            End If

            ' Reloads from ItemLedgerForSalePurchaseGrid rather than the add path's ItemLedger,
            ' then reselects the edited row where the hid column matches RecNavigator1.IdCur.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)

            ' TagTotal runs here before UpdateItem, while the add handler never calls it.
            TagTotal()
            ' Updates the edited line's item, the same ID that was sent as @ItemID.
            UpdateItem(obs.Current("ItemID"))

            ' The discount charts are refreshed after the update, in the same order as on add.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Only Select is called here, while the add handler also calls Focus.
            btnAdd.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
