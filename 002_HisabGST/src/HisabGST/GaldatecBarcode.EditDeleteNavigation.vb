' Handles saving, deleting and navigating the item lines of one journal, which is identified by
' _myHguid and _myJournalID. Saving combines three sources into parameters for usp_UpdateItemTran:
' the current line in obs, the item master row in obs1, and the entry boxes. After saving, it
' reloads the line grid and the journal totals. Navigation loads the item master row for the
' current line, recalculates the shown discount, profit and rate fields, and keeps the grid row in
' step with RecNavigator1. The discount percent boxes record their value on focus and ask for a
' discount type only when that value has changed.
Imports HisabSys.Controls
Imports HisabSys
Imports HisabSys.Misc
Imports HisabSys.DataMaster
Imports System.ComponentModel
Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits oFormBase
    ''' <summary>
    ''' Runs when an edited line is saved; setting e.Cancel keeps the form in edit mode. The line
    ''' key comes from obs, while unit, bin and item details come from obs1, which
    ''' RecNavigator1_AfterNavigation loads for the current item.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim sqlCmd As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' hID identifies the ItemTran row to update and journalGUID ties it to the open
            ' journal.
            Dim hID = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"))
            Dim journalguid = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid)
            Dim itemId = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"))
            Dim barcodeID = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, CStr(txtBarcode.Text.Trim().ToString))
            Dim cBatch = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString)
            Dim myBatch = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString)
            Dim dExpDt
            If dtExpDt.IsEmpty Then
                ' An empty date box sends SQL NULL instead of a date, so the stored expiry is
                ' cleared, not set to a default day.
                dExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null)
            Else
                dExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString)
            End If
            ' The total quantity box feeds four separate parameters: totqty, totSaleQty, billqty
            ' and, through the item's sale unit, billUnitID.
            Dim ncQty = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value)
            Dim ncFreeQty = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value)
            Dim ncTotQty = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value)
            Dim ncTotSaleQty = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value)
            ' Sale and bill unit both take obs1's SaleUnitID, so the line is always saved in the
            ' item's sale unit.
            Dim lnSaleunitID = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)
            Dim ncBillQty = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value)
            Dim lnBillUnitID = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)
            Dim ncBillRate = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value)
            Dim ncTaxRate = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value))
            Dim ncPrate = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value)
            Dim ncMrpAll = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value)
            ' Removes tax from the tax-inclusive MRP. For example, an MRP of 118 at 18 percent
            ' gives 118 * 100 / 118 = 100.
            Dim ncMrpBeforeTax = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value))
            Dim ncIdiscPerc = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value)
            Dim ncDiscPerc = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value)
            Dim ncSplDisc = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value)
            ' The tax combo is preset from the item's TaxID in tagItems but can be changed before
            ' saving.
            Dim lnTaxId = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString)
            ' Whether tax applies after discount and on free quantity comes from the global
            ' purchase options, not from this line.
            Dim lbTaxAfterDisc = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase)
            Dim lbTaxonFree = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase)
            Dim ncTaxPercent = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value)
            Dim ncTaxAmt = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value)
            Dim ncCstRate = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value)
            Dim ncGrossAmt = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value)
            Dim ncNccdPerc = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value)
            Dim ncNccdAmt = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value)
            Dim ncCessPercent = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value)
            Dim ncTradeRate = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value)
            Dim ncNetTradeRate = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value)
            Dim ncNetRate = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value)
            Dim ncPrevRate = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value)
            Dim ncTaxableAmt = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value)
            Dim ncNetAmt = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value)
            Dim lnBinId = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString)
            ' Fixed flags for every line saved here: dr_side 0, is_memo 0, isvalid 1, itemtype 2,
            ' with empty remarks.
            Dim lnDrSide = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)
            Dim lnEditUser = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by)
            Dim lbIsmemo = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0)
            Dim ncCessAmt = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value)
            Dim csRemarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "")
            Dim lnReferance = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance)
            Dim lbIsvalid = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1)
            Dim liItemType = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2)
            Dim ncAddlCessRt = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value)
            Dim ncAddlCessAmt = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value)

            sqlCmd.Add(hID)
            sqlCmd.Add(journalguid)
            sqlCmd.Add(itemId)
            sqlCmd.Add(barcodeID)
            sqlCmd.Add(cBatch)
            sqlCmd.Add(myBatch)
            sqlCmd.Add(dExpDt)
            sqlCmd.Add(ncQty)
            sqlCmd.Add(ncFreeQty)
            sqlCmd.Add(ncTotQty)
            sqlCmd.Add(ncTotSaleQty)
            sqlCmd.Add(lnSaleunitID)
            sqlCmd.Add(ncBillQty)
            sqlCmd.Add(lnBillUnitID)
            sqlCmd.Add(ncBillRate)
            sqlCmd.Add(ncTaxRate)
            sqlCmd.Add(ncPrate)
            sqlCmd.Add(ncMrpAll)
            sqlCmd.Add(ncMrpBeforeTax)
            sqlCmd.Add(ncIdiscPerc)
            sqlCmd.Add(ncDiscPerc)
            sqlCmd.Add(ncSplDisc)
            sqlCmd.Add(lnTaxId)
            sqlCmd.Add(lbTaxAfterDisc)
            sqlCmd.Add(lbTaxonFree)
            sqlCmd.Add(ncTaxPercent)
            sqlCmd.Add(ncTaxAmt)
            sqlCmd.Add(ncCstRate)
            sqlCmd.Add(ncGrossAmt)
            sqlCmd.Add(ncNccdPerc)
            sqlCmd.Add(ncNccdAmt)
            sqlCmd.Add(ncCessPercent)
            sqlCmd.Add(ncTradeRate)
            sqlCmd.Add(ncNetTradeRate)
            sqlCmd.Add(ncNetRate)
            sqlCmd.Add(ncPrevRate)
            sqlCmd.Add(ncTaxableAmt)
            sqlCmd.Add(ncNetAmt)
            sqlCmd.Add(lnBinId)
            sqlCmd.Add(lnDrSide)
            sqlCmd.Add(lnEditUser)
            sqlCmd.Add(lbIsmemo)
            sqlCmd.Add(ncCessAmt)
            sqlCmd.Add(csRemarks)
            sqlCmd.Add(lnReferance)
            sqlCmd.Add(lbIsvalid)
            sqlCmd.Add(liItemType)
            sqlCmd.Add(ncAddlCessRt)
            sqlCmd.Add(ncAddlCessAmt)


            ' All values go to the database in one stored procedure call; the grid and totals
            ' below are only refreshed if it succeeds.
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, sqlCmd)

            ' The result is read back from the parameter collection after the call. A false value
            ' at index 0 means the update was refused, and the text at index 2 is shown to the
            ' user. Cancelling keeps the unsaved values on screen.
            If (sqlCmd(0).SqlValue = SqlTypes.SqlBoolean.False) Then
                MessageBox.Show(sqlCmd(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            End If
            ' Rebinds the grid to every line of this journal in hID order so the edited amounts
            ' appear. _myHguid is quoted through ToSave before being concatenated into the query.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " _
                                                      & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            ' Journal-level totals (MRP, trade, net, purchase and profit) are requeried by
            ' _myJournalID so they reflect the saved line.
            obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " _
                                                + _myJournalID.ToString)

            ' Re-selects the saved line by its id, because rebinding the data source would
            ' otherwise leave a different grid row current.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Moves focus to Add so the next line can be entered straight away.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation before deleting. Answering no sets e.Cancel so the delete does not go
    ''' ahead. The grid is rebound in both cases.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If (oLIB.Msg.Show("Want to delete this record ?", "Items") = eYesNoANS.yes) Then
                ' Deletes only the ItemTran row whose hID matches the current line.
                oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString))
            Else
                e.Cancel = True
            End If
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " _
                                                  & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            ' Restores Esc handling for the form and the navigator after the delete attempt.
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = 1
            btnDelete.Select()
            DataGridView1.ClearSelection()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' After a delete the navigator's record set is refreshed and the derived amounts are
    ''' recalculated, so no values from the removed line stay on screen.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies unit, conversion ratio, tax, bin, NCCD and cess details from the item master row in
    ''' obs1 into the entry fields.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString

            ' An item without a TaxID cannot be priced, so editing is cancelled and focus goes
            ' back to Add before any tax fields are set.
            If (IsDBNull(obs1.Current("TaxID"))) Then
                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            End If

            cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            TxtTaxPercent.Text = obs1.Current("taxpercent")

            lblBin.Text = obs1.Current("BinName").ToString
            ' A missing NCCD or cess rate on the item is shown as 0, so later calculations do not
            ' meet a DBNull.
            If IsDBNull(obs1.Current("nccd")) Then
                txtNccdPercent.Text = CInt(0)
            Else
                txtNccdPercent.Text = obs1.Current("nccd")
            End If
            If IsDBNull(obs1.Current("cess")) Then
                txtCessPercent.Text = 0
            Else
                txtCessPercent.Text = obs1.Current("cess")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after each move of RecNavigator1 and reloads what depends on the current line.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' The barcode box is shown only when barcode billing is enabled in the options.
            If oOPTION1.UseBarcodeBilling = True Then
                txtBarcode.Visible = True
            Else
                txtBarcode.Visible = False
            End If
            If obs.Count > 0 Then
                ' Loads the master row for the current line's item into obs1, which tagItems and
                ' the save handler read from.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)

                fillvalueOnNavigation()
                'When canceling a record's editing, record moved to 0 index row in grid
                'Which results unwanted donot allow move to delete button case
                'So instead of row.first used gotorow() on RecNavigator1.IdCur()
                If Not oAEM1.editmode Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " _
                                                     & _myJournalID.ToString)
            Else
                ' With no lines, both sources are bound to queries that return no rows but keep
                ' their columns, so bound controls empty out instead of keeping stale values.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0")
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Recalculates the display-only amounts for the current line from the bound boxes; nothing
    ''' here is saved directly.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then

            ' Show items amount
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")

            ' Show individual item discount
            If txtIDiscPer.Value > 0 Then
                ' Discount percents are kept negative, so a positive entry has its sign flipped
                ' and the resulting amount is negative. For example, 10 percent on 500 becomes -10
                ' and gives -50.
                txtIDiscPer.Text = -1 * (txtIDiscPer.Value)
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If

            ' Show trade discount after item discount if true
            If oOPTION1.TradeDisAfterIdisSales = True Then

                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * (txtTDiscPer.Value)
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                End If
            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * (txtTDiscPer.Value)
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
            End If
            ' The total discount adds the item discount, the trade discount and the extra
            ' discount. With the numbers above and no extra discount, that is -72.5.
            txtTotDiscAmt.Text = CDec(txtIDiscAmt.Value) + CDec(txtTdiscAmt.Value) + CDec(TxtExtraDiscount.Value)
            ' Gross profit is the margin per unit between net trade rate and purchase rate, times
            ' total quantity.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value

            ' Adds tax to the purchase rate. For example, 100 at 18 percent gives 118.
            TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value + (TxtPrate.Value * CDbl(TxtTaxPercent.Text) * 0.01))
        Else
            ' With no current line, all derived amounts are reset to zero.
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
            TxtNetPurchaseRate.Text = 0
        End If

    End Sub
    ''' <summary>
    ''' Clicking a grid cell moves the navigator to that row's hID. Header clicks (row index -1) and
    ''' ids of 0 or less are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If (e.RowIndex = -1) Then Exit Sub

            Dim liID = DataGridView1.CurrentRow.Cells("hID").Value
            If liID > 0 Then
                With RecNavigator1
                    .GotoID(liID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the trade discount percent on entry so Validating can tell whether the user changed
    ''' it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            ' Only a changed value opens the modal choice of discount type; leaving the box
            ' unchanged asks nothing. The choice is kept in myTradeDisc.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then

                Dim trdDisc As New frmChoiceDiscountType
                trdDisc.ShowDialog()
                trdDisc.Dispose()

                myTradeDisc = trdDisc.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the item discount percent on entry for the same comparison in txtIDiscPer_Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try
            ' A changed item discount opens its own discount type dialog, and the choice is kept
            ' in myItemDisc. Focus then returns to the form.
            If txtIDiscPer.Value <> IDiscBeforeChange Then

                Dim itmDisc As New frmChoiceItemDiscountType
                itmDisc.ShowDialog()
                itmDisc.Dispose()

                myItemDisc = itmDisc.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtQty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQty.KeyDown
    End Sub
End Class
End Namespace
