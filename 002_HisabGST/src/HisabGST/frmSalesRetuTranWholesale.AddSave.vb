' Lets the user enter, check and save one item line of a wholesale sales-return journal through
' the oAEM1 add/edit/save events. When oAEM1 enters add mode, the user picks an item and its
' ItemsList row is loaded into obs1. The before-save handler checks the quantity and, when
' editing, the stock, and cancels the save through e.Cancel if a check fails. The add-save handler
' sends the line to usp_InsertItemTran, then refreshes the journal grid and writes the discount
' charts. The handlers share tmpItemID, lnConversionRatio, obs1.Current and the journal keys
' _myJournalID and _myHguid.
Imports System.Data.SqlClient
Imports HisabGST.HisabError
Imports HisabSys
Imports HisabSys.AEM
Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

#Region "Variables Declaration"

#End Region

    ''' <summary>
    ''' Runs whenever oAEM1 starts an add or edit: it sets which tax fields can be typed in, and in
    ''' add mode it also picks and loads the item for the new line.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' The enabling steps come before the addmode test, so they run in edit mode as well as add
        ' mode.
        If oOPTION1.SupportCST = True Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If
        If oOPTION1.SupportSufferedTax = True Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If
        Try
            ' In edit mode nothing below runs, so the item and the fields already loaded stay as
            ' they are.
            If oAEM1.addmode Then
                InitializeVariable()

                dtExpDt.Value = Nothing
                ' Index 2 selects the third entry of cboRemarks; its text is saved as @remarks and
                ' decides the @isvalid flag at save time.
                cboRemarks.SelectedIndex = 2

                Dim kk As Integer = 0
                ' ShowItemList gives back the hID of the chosen item; zero or less means no item
                ' was picked and the add is abandoned.
                kk = ShowItemList()
                If kk > 0 Then
                    ' obs1 is bound to that single ItemsList row; OnAddSave later reads SaleUnitID
                    ' from it, and lnConversionRatio feeds the edit-mode stock check in
                    ' BeforeSave.
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & kk, -100)
                    tmpItemID = obs1.Current("hID")
                    cboTaxPercent.SelectedValue = obs1.Current("taxID")
                    lnConversionRatio = obs1.Current("ConversionRatio")
                    myMfgID = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM items WHERE hID = " & tmpItemID.ToString)

                    ' tagItems and FillDiscounts are called only after tmpItemID, the tax combo,
                    ' the ratio and myMfgID have been set from the chosen row.
                    tagItems()
                    FillDiscounts()
                Else
                    ' WHERE 1 = 0 returns the ItemsList columns with no rows, so obs1 stays bound
                    ' but empty. tmpItemID is reset to 0 and the add is cancelled.
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                End If
                txtMrpAll.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a line before oAEM1 saves it; setting e.Cancel to True stops the save, and focus
    ''' moves to txtQty when the stock check fails.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            koto()
            ' Adds up SignedSaleQty over every ItemTran row for this item and myReferance; the
            ' edit-mode stock check compares its result against the stock left after the edit.
            Dim StockAfterEdit = DataMaster.oSQL.Run.GetValue("Select sum(SignedSaleQty) FROM ItemTran WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)

            Dim SaveResult As Boolean = False

            ' A batch that is blank or only spaces is stored as ".", so @batch and @mybatch never
            ' receive an empty string.
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."
            ' Zero and negative totals both fail this test and block the save.
            If Not txtTotQty.Value > 0 Then
                MessageBox.Show("Blank quantity")
                SaveResult = False
            Else
                ' The stock check runs only when editing an existing line; a new line passes once
                ' its quantity is positive.
                If oAEM1.editmode And Not oAEM1.addmode Then
                    ' Both quantities are scaled by the conversion ratio first. Example:
                    ' StockBeforeEdit 10, ratio 12, new total 4 gives 120 - 48 = 72; if
                    ' StockAfterEdit is 60, then 72 > 60 and the save is refused.
                    If ((StockBeforeEdit * lnConversionRatio) - (txtTotQty.Value * lnConversionRatio)) > StockAfterEdit Then
                        oLIB.Msg.Show("Adequete stock Not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        SaveResult = False
                        txtQty.Focus()
                    Else
                        SaveResult = True
                    End If
                Else
                    SaveResult = True
                End If
            End If
            ' SaveResult starts False and is set True only on the passing paths, so any path that
            ' doesn't set it still cancels the save.
            e.Cancel = Not SaveResult
        Catch ex As System.Exception
            ' An exception in koto, the query or the checks also cancels the save, so no row is
            ' written.
            e.Cancel = True
            clsCommon.ShowError(ex)
        End Try
    End Sub

#Region "SAVE"

    ''' <summary>
    ''' Writes the new line with one call to usp_InsertItemTran. Only if that call reports success
    ''' does it save the item-tran details, reload the journal grid and write the discount charts.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list comes from MkParam3Collection(100), and the fifty-two parameters built
            ' below are appended to it.
            Dim sqlparam As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim param1 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim param2 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim param3 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID.ToString, ParameterDirection.Input)
            Dim param4 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim param5 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim param6 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)

            Dim param7 As SqlParameter
            ' An empty expiry picker is sent as SQL NULL instead of a date.
            If dtExpDt.IsEmpty = True Then
                param7 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' A set expiry date is passed as its long date string, and the provider converts
                ' it to the Date type.
                param7 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim param8 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim param9 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim param10 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim param11 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The item's SaleUnitID is sent as both the sale unit and the bill unit. The quantity
            ' fields @totqty, @totSaleQty and @billqty all carry txtTotQty.
            Dim param12 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim param13 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim param14 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim param15 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim param16 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim param17 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim param18 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Takes the tax out of the tax-inclusive MRP. Example: MRP 118 with TxtTaxPercent 18
            ' gives 118 * 100 / 118 = 100.
            Dim param19 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim param20 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim param21 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim param22 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim param23 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' Both flags are taken from the purchase-side options oOPTION1.TaxAfterDiscPurchase
            ' and oOPTION1.TaxonFreePurchase.
            Dim param24 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim param25 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim param26 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim param27 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim param28 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim param29 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim param30 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim param31 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim param32 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim param33 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim param34 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim param35 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim param36 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim param37 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim param38 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' @BinID, @dr_side and @is_memo are fixed values, the same on every line saved by this
            ' form.
            Dim param39 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim param40 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim param41 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim param42 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim param43 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim param44 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, cboRemarks.SelectedItem.ToString, ParameterDirection.Input)
            ' Each saved line gets its reference from DataMaster.GUIDs.GUID, not from myReferance,
            ' which BeforeSave uses.
            Dim param45 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, DataMaster.GUIDs.GUID, ParameterDirection.Input)

            Dim param46 As SqlParameter

            ' Lines whose remark is exactly "Damage" or "Expiry" are saved with @isvalid = 0;
            ' every other remark gives 1. The match is exact text, so renaming a list entry
            ' changes which lines are flagged.
            If cboRemarks.SelectedItem.ToString = "Damage" Or cboRemarks.SelectedItem.ToString = "Expiry" Then
                param46 = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0, ParameterDirection.Input)
            Else
                param46 = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)

            End If
            ' The item type is fixed, and excise, ED, MultiMRP and the additional cess values are
            ' always sent as zero.
            Dim param47 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim param48 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim param49 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim param50 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim param51 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim param52 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            ' The parameters are appended in numbered order after whatever entries
            ' MkParam3Collection already placed in the list.
            sqlparam.Add(param1)
            sqlparam.Add(param2)
            sqlparam.Add(param3)
            sqlparam.Add(param4)
            sqlparam.Add(param5)
            sqlparam.Add(param6)
            sqlparam.Add(param7)
            sqlparam.Add(param8)
            sqlparam.Add(param9)
            sqlparam.Add(param10)
            sqlparam.Add(param11)
            sqlparam.Add(param12)
            sqlparam.Add(param13)
            sqlparam.Add(param14)
            sqlparam.Add(param15)
            sqlparam.Add(param16)
            sqlparam.Add(param17)
            sqlparam.Add(param18)
            sqlparam.Add(param19)
            sqlparam.Add(param20)
            sqlparam.Add(param21)
            sqlparam.Add(param22)
            sqlparam.Add(param23)
            sqlparam.Add(param24)
            sqlparam.Add(param25)
            sqlparam.Add(param26)
            sqlparam.Add(param27)
            sqlparam.Add(param28)
            sqlparam.Add(param29)
            sqlparam.Add(param30)
            sqlparam.Add(param31)
            sqlparam.Add(param32)
            sqlparam.Add(param33)
            sqlparam.Add(param34)
            sqlparam.Add(param35)
            sqlparam.Add(param36)
            sqlparam.Add(param37)
            sqlparam.Add(param38)
            sqlparam.Add(param39)
            sqlparam.Add(param40)
            sqlparam.Add(param41)
            sqlparam.Add(param42)
            sqlparam.Add(param43)
            sqlparam.Add(param44)
            sqlparam.Add(param45)
            sqlparam.Add(param46)
            sqlparam.Add(param47)
            sqlparam.Add(param48)
            sqlparam.Add(param49)
            sqlparam.Add(param50)
            sqlparam.Add(param51)
            sqlparam.Add(param52)

            DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, sqlparam, -100)
            ' After the call, entry 0 of the list is read as a success flag. On failure, entry 2
            ' is shown as the message and the save is cancelled before the grid refresh and the
            ' discount charts.
            If (CType(sqlparam(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = False) Then
                MessageBox.Show(sqlparam(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            Else

                ' On success, entry 1 of the list is passed on to InsertUpdateItemtranDetails.
                InsertUpdateItemtranDetails(sqlparam(1).Value)
            End If

            ' The grid is reloaded from ItemLedger for the whole journal, ordered by hID, so
            ' GoRowBottom lands on the highest hID.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY HID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRowBottom()

            ' The trade and item discount charts are written only after a successful insert; a
            ' failed insert exits before reaching them.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Moving focus to btnAdd readies the form for the next line.
            btnAdd.Select()

        Catch ex As System.Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
