' Saves one line of a wholesale GST purchase return and gets a selected line ready for editing.
' When the add-save event fires, the handler copies quantities, rates, discounts and tax figures
' from the form's controls into a list of SQL parameters. It then runs usp_InsertItemTran, and on
' success passes the returned ID to InsertUpdateItemtranDetails before reloading the journal's
' lines into DataGridView1. The before-edit handler checks permission and that a row exists, then
' fills tmpItemID, StockBeforeEdit and myReferance from the selected row. The add-save handler
' sends tmpItemID and myReferance as they stand, and in this file only the before-edit handler
' assigns them.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabSys

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Every parameter is an input built from a control value, a form field or a fixed literal. Any
    ''' exception, including one thrown while reading a control or the current row, is passed to
    ''' HisabError.clsCommon.ShowError rather than propagated. This handler never sets e.Cancel, so
    ''' it does not cancel the save event.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The outcome of the stored procedure is read back from entries 0, 1 and 2 of this
            ' list, so the list's order matters.
            Dim myParam As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' _myHguid also filters the grid reload at the end of this handler, so the saved line
            ' and the refreshed list belong to the same journal.
            Dim myParamJournalID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim myParamJournarGUID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim myParamItemID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            ' The barcode is always sent as an empty string.
            Dim myParamBarcodeID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            ' The same batch text is sent twice, once as NVarChar (@batch) and once as VarChar
            ' (@mybatch).
            Dim myParambatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim myParammyBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim myParamexpdt As SqlParameter
            ' An empty expiry picker sends a database null instead of a date; otherwise the date
            ' goes as its long-date text.
            If dtExpDt.IsEmpty = True Then
                myParamexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                myParamexpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim myParamqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim myParamfreeqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' txtTotQty supplies @totqty, @totSaleQty and @billqty, so all three quantities are
            ' always equal here.
            Dim myParamtotqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim myParamtotSaleQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The SaleUnitID of obs1's current row serves as both the sale unit and the bill unit.
            ' If obs1 has no current row, this line throws and the catch block reports it.
            Dim myParamSaleUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current.Item("SaleUnitID"), ParameterDirection.Input)
            Dim myParambillqty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim myParambillUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current.Item("SaleUnitID"), ParameterDirection.Input)
            Dim myParambillRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate takes the net trade rate, which also feeds @NetTradeRate and @PrevRate.
            Dim myParamTaxRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim myParamprate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim myParammrpall As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Strips tax out of the all-inclusive MRP: with MRP 118 and tax 18, 118 * 100 / (100 +
            ' 18) = 100.
            Dim myParammrpbeforetax As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim myParamiDiscPer As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim myParamTradeDiscPer As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim myParamSplDiscAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim myParamTaxID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' Both tax flags come from the sales-side settings on oOPTION1.
            Dim myParamAfterDisc As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim myParamTaxonFree As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim myParamTaxPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim myParamTaxAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim myParamCstRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim myParamGrossAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim myParamNCCDPer As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim myParamNCCDAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim myParamCessPer As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' @TradeRate repeats the bill rate already sent as @billRate.
            Dim myParamTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim myParamNetTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim myParamNetRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim myParamPrevRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim myParamAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim myParamNetAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' @BinID, @dr_side and @is_memo are fixed literals that do not depend on the form.
            Dim myParamBinID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim myParamDrSide As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim myParamCreate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim myParamMemo As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim myParamCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim myParamRemarks As SqlParameter
            ' With no remark selected, an empty string is sent; otherwise the selected item's text
            ' is sent.
            If cboRemarks.SelectedIndex < 0 Then
                myParamRemarks = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
            Else
                myParamRemarks = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, cboRemarks.SelectedItem.ToString, ParameterDirection.Input)
            End If

            Dim myParamReferance As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim myParamIsValid As SqlParameter
            ' A remark of "Damage" or "Expiry" sends @isvalid = 0. Any other remark, or no
            ' selection at all, sends 1. The AndAlso guard ensures SelectedItem is read only when
            ' an item is selected.
            If cboRemarks.SelectedIndex >= 0 AndAlso (cboRemarks.SelectedItem.ToString = "Damage" Or cboRemarks.SelectedItem.ToString = "Expiry") Then
                myParamIsValid = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0, ParameterDirection.Input)
            Else
                myParamIsValid = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            End If
            ' The item type, excise and ED amount are fixed: 2, 0 and 0.
            Dim myParamItemType As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim myParamExcise As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim myParamEDamt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim myParamACr As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim myParamACA As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)


            ' Parameters are appended in this fixed order. Because results are read by position 0
            ' to 2 below, placing anything ahead of those entries would change what gets read.
            myParam.Add(myParamJournalID)
            myParam.Add(myParamJournarGUID)
            myParam.Add(myParamItemID)
            myParam.Add(myParamBarcodeID)
            myParam.Add(myParambatch)
            myParam.Add(myParammyBatch)
            myParam.Add(myParamexpdt)
            myParam.Add(myParamqty)
            myParam.Add(myParamfreeqty)
            myParam.Add(myParamtotqty)
            myParam.Add(myParamtotSaleQty)
            myParam.Add(myParamSaleUnitID)
            myParam.Add(myParambillqty)
            myParam.Add(myParambillUnitID)
            myParam.Add(myParambillRate)
            myParam.Add(myParamTaxRate)
            myParam.Add(myParamprate)
            myParam.Add(myParammrpall)
            myParam.Add(myParammrpbeforetax)
            myParam.Add(myParamiDiscPer)
            myParam.Add(myParamTradeDiscPer)
            myParam.Add(myParamSplDiscAmt)
            myParam.Add(myParamTaxID)
            myParam.Add(myParamAfterDisc)
            myParam.Add(myParamTaxonFree)
            myParam.Add(myParamTaxPercent)
            myParam.Add(myParamTaxAmt)
            myParam.Add(myParamCstRt)
            myParam.Add(myParamGrossAmt)
            myParam.Add(myParamNCCDPer)
            myParam.Add(myParamNCCDAmt)
            myParam.Add(myParamCessPer)
            myParam.Add(myParamTradeRate)
            myParam.Add(myParamNetTradeRate)
            myParam.Add(myParamNetRate)
            myParam.Add(myParamPrevRate)
            myParam.Add(myParamAmt)
            myParam.Add(myParamNetAmt)
            myParam.Add(myParamBinID)
            myParam.Add(myParamDrSide)
            myParam.Add(myParamCreate)
            myParam.Add(myParamMemo)
            myParam.Add(myParamCessAmt)
            myParam.Add(myParamRemarks)
            myParam.Add(myParamReferance)
            myParam.Add(myParamIsValid)
            myParam.Add(myParamItemType)
            myParam.Add(myParamExcise)
            myParam.Add(myParamEDamt)
            myParam.Add(myParamACr)
            myParam.Add(myParamACA)
            ' No return value is used; success or failure is judged from the parameter list once
            ' the procedure has run.
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, myParam, -100)

            ' If the first entry holds SqlBoolean False, the third entry's value is shown as a
            ' message. Otherwise the second entry is converted to an integer and passed to
            ' InsertUpdateItemtranDetails.
            If CType(myParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParam(2).Value.ToString)
            Else
                InsertUpdateItemtranDetails(CInt(myParam(1).Value))
            End If

            ' The grid reloads whether or not the insert succeeded. It lists every ItemLedger line
            ' for this journal GUID, ordered by hID, with the GUID quoted through
            ' oLIB.Strings.ToSave before being joined into the query.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            ' Moves to the bottom row so the line with the highest hID is in view, then puts focus
            ' on the Add button, ready for the next line.
            DataGridView1.GoRowBottom()
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs before an edit begins; setting e.Cancel to True stops the edit. The permission check
    ''' comes first, so a user without rights sees that message even when the list is empty.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit

        ' Denies the edit when the role lacks EditPurchaseReturn permission.
        If LocalUsrRole.EditPurchaseReturn = False Then
            MessageBox.Show("You are not authorised to edit purchase return")
            e.Cancel = True
            Exit Sub
        End If

        ' With no rows in obs, there is no current record to edit, so the edit is cancelled.
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
            Exit Sub
        End If

        ' Records the selected line's item ID, which the add-save handler later sends as @ItemID.
        tmpItemID = obs.Current.Item("itemid")
        ' Keeps the line's billed quantity from before the edit, so it is available after the
        ' values change.
        StockBeforeEdit = obs.Current.Item("billqty")

        ' Looks up the referance column of ItemTran for the selected hID. The hID is appended as
        ' text into the query, and the result is stored for the add-save handler's @referance
        ' parameter.
        myReferance = CStr(DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current.Item("hID").ToString))

    End Sub

End Class
End Namespace
