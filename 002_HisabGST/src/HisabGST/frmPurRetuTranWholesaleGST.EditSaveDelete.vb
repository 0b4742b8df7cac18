' Saves edits to and deletes single item lines of a wholesale purchase-return voucher, and keeps
' the voucher's line grid and totals in step. On an edit-save, values from the entry controls and
' from the current rows of obs and obs1 are packed into named parameters for the
' usp_UpdateItemTran stored procedure. InsertUpdateItemtranDetails then writes the item details,
' and the grid and totals are re-queried by journal. Deleting removes the ItemTran row and the
' ItranDetails rows keyed on the same hID. The other handlers fill unit and tax fields from the
' chosen item, work out discount amounts, ask for a discount type when a discount percent changes,
' and call koto after amount fields are edited.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs when oAEM1 raises its edit-save event. Any exception is shown through HisabError rather
    ''' than rethrown, and e.Cancel is not set in this method, so a failed save does not cancel the
    ''' edit by itself.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave

        Try

            'Update ItemLedger
            Dim collection1 As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' Parameter names must match those declared by usp_UpdateItemTran, because the whole
            ' collection is passed to that procedure by name.
            Dim prmhID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"))
            Dim prmJournalID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid)
            Dim prmItemID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"))
            Dim prmbarcodeID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "")
            Dim prmbatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString)

            Dim prmMyBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString)

            ' Declared untyped because either branch assigns it. An empty date picker sends SQL
            ' NULL instead of a date; otherwise the date goes as a long date string into a
            ' Date-typed parameter.
            Dim prmexpdt
            If dtExpDt.IsEmpty = True Then
                prmexpdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null)
            Else
                prmexpdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString)
            End If

            Dim prmqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value)
            Dim prmfreeqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value)
            Dim prmtotqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value)
            ' The sold quantity, the billed quantity and the total quantity all take txtTotQty.
            ' The bill unit also reuses SaleUnitID from obs1, so on this form the billing and sale
            ' figures are always the same.
            Dim prmtotSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value)
            Dim prmSaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)
            Dim prmbillqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value)
            Dim prmbillUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)
            Dim prmbillRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value)
            ' TaxRate and, further down, PrevRate both come from txtNetTradeRate, while TradeRate
            ' and billRate come from txtBillRate.
            Dim prmTaxRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value))
            Dim prmPrate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value)
            Dim prmMrpAll As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value)
            ' Strips tax out of the MRP. For example, an MRP of 118 at a tax percent of 18 gives
            ' 118 * 100 / 118 = 100.
            Dim prmMrpbeFOREtax As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value))
            Dim prmItemDiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value)
            Dim prmTradeDiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value)

            Dim prmSplDiscAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value)
            Dim prmTaxID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString)
            Dim prmTaxAfterDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase)
            Dim prmTaxonFree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase)

            Dim prmTaxPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value)
            Dim prmTaxAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value)
            Dim prmcst_rt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value)
            Dim prmGross_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value)
            Dim prmNCCDPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value)
            Dim prmNCCDAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value)
            Dim prmCessPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value)

            Dim prmTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value)
            Dim prmNetTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value)
            Dim prmNetRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value)
            Dim prmPrevRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value)
            Dim prmTaxableAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value)
            Dim prmNetAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value)
            ' BinID, dr_side and is_memo are fixed constants here and are not read from the form.
            Dim prmBinID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78)
            Dim prmdrside As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)
            Dim prmedit_user As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by)
            Dim prmis_memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0)
            Dim prmCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value)
            Dim prmRemarks
            ' A SelectedIndex below zero means no remark is chosen. In that case an empty remark
            ' is sent, so SelectedItem is never dereferenced.
            If cboRemarks.SelectedIndex < 0 Then
                prmRemarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "")
            Else
                prmRemarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, cboRemarks.SelectedItem.ToString)
            End If
            Dim prmreferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance)

            Dim prmisvalid

            ' isvalid is 0 only when the remark is Damage or Expiry, and 1 otherwise, including
            ' when no remark is chosen. AndAlso keeps SelectedItem from being read when nothing is
            ' selected.
            If cboRemarks.SelectedIndex >= 0 AndAlso (cboRemarks.SelectedItem.ToString = "Damage" Or cboRemarks.SelectedItem.ToString = "Expiry") Then
                prmisvalid = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0)
            Else
                prmisvalid = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1)
            End If

            ' The item type is sent as the constant 2 for every line saved from this form.
            Dim itemtype As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2)

            Dim prmAddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value)
            Dim prmAddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value)

            'Add all parameters in collection
            collection1.Add(prmhID)
            ' Order matters beyond the names: after the procedure runs, the code reads entries 0
            ' and 2 of this list by position. Inserting or reordering Add calls changes which
            ' parameters are inspected.
            collection1.Add(prmJournalID)
            collection1.Add(prmItemID)
            collection1.Add(prmbarcodeID)
            collection1.Add(prmbatch)
            collection1.Add(prmMyBatch)
            collection1.Add(prmexpdt)
            collection1.Add(prmqty)
            collection1.Add(prmfreeqty)
            collection1.Add(prmtotqty)
            collection1.Add(prmtotSaleQty)
            collection1.Add(prmSaleUnitID)
            collection1.Add(prmbillqty)
            collection1.Add(prmbillUnitID)
            collection1.Add(prmbillRate)
            collection1.Add(prmTaxRate)
            collection1.Add(prmPrate)
            collection1.Add(prmMrpAll)
            collection1.Add(prmMrpbeFOREtax)
            collection1.Add(prmItemDiscPercent)
            collection1.Add(prmTradeDiscPercent)
            collection1.Add(prmSplDiscAmt)
            collection1.Add(prmTaxID)
            collection1.Add(prmTaxAfterDisc)
            collection1.Add(prmTaxonFree)
            collection1.Add(prmTaxPercent)
            collection1.Add(prmTaxAmt)
            collection1.Add(prmcst_rt)
            collection1.Add(prmGross_amt)
            collection1.Add(prmNCCDPercent)
            collection1.Add(prmNCCDAmt)
            collection1.Add(prmCessPercent)
            collection1.Add(prmTradeRate)
            collection1.Add(prmNetTradeRate)
            collection1.Add(prmNetRate)
            collection1.Add(prmPrevRate)
            collection1.Add(prmTaxableAmt)
            collection1.Add(prmNetAmt)
            collection1.Add(prmBinID)
            collection1.Add(prmdrside)
            collection1.Add(prmedit_user)
            collection1.Add(prmis_memo)
            collection1.Add(prmCessAmt)
            collection1.Add(prmRemarks)
            collection1.Add(prmreferance)
            collection1.Add(prmisvalid)
            collection1.Add(itemtype)
            collection1.Add(prmAddlCessRt)
            collection1.Add(prmAddlCessAmt)

            ' Run Update StoreProcedures in collection
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, collection1)

            'Checking operation
            If CType(collection1.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                ' Reached when entry 0 reads back as SqlBoolean false. The value at index 2 is
                ' shown as the message, and the item details are not rewritten, but the grid and
                ' totals below are still refreshed.
                MessageBox.Show(collection1.Item(2).Value.ToString)
            Else
                'UpDate ItemTran
                InsertUpdateItemtranDetails(obs.Current("hID"))

            End If

            'Refresh Data Source
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & _
                                                      oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
            ' The totals source filters on _myJournalID concatenated as a number. The grid above
            ' filters on _myHguid quoted through ToSave.
            obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _
                                                     _myJournalID.ToString)

            'GoCorrectRow
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' Focus goes back to Add so the next line can be entered straight after saving. The
            ' preceding GoRow keeps the grid on the record RecNavigator1 is showing.
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Asks for confirmation before deleting. On No, only e.Cancel is set. On Yes, the ItemTran row
    ''' and its ItranDetails rows are removed. In both cases the grid is re-queried and Esc handling
    ''' is restored.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        ' The message box font and fill colour are set on oLIB.Msg before Show, so the prompt uses
        ' them.
        oLIB.Msg.FontSize = 12
        oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
        If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
            'YesClick
            Dim ItemSaleTranTable As String = "ItemTran"
            ' GetExpr is given eDataType.Numeric, so the hID value builds an unquoted numeric
            ' condition.
            Dim ItemSaleTranWhere As String = oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric)

            'Delete ItemTran and ItranDetails
            oSQL.Run.DeleteCommand(ItemSaleTranTable, ItemSaleTranWhere)
            ' Detail rows point back to the line through ItranID, which holds the same hID just
            ' used to delete the ItemTran row.
            ItemSaleTranTable = "ItranDetails"
            ItemSaleTranWhere = oLIB.GetExpr("ItranID", obs.Current("hID").ToString, eDataType.Numeric)
            oSQL.Run.DeleteCommand(ItemSaleTranTable, ItemSaleTranWhere)

        Else
            'NoClick
            e.Cancel = True
        End If
        'Refresh Data Source
        DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " &
                                                      oLIB.Strings.ToSave(_myHguid) & " Order By hID")

        ' Makes Exit the form's cancel button and lets oAEM1 cancel on Esc again once the delete
        ' has finished.
        Me.CancelButton = btnExit
        oAEM1.CancelByEsc = True
        btnDelete.Select()
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the chosen item's unit and tax settings from the current obs1 row into the form.
    ''' lnConversionRatio keeps the purchase-to-sale unit ratio for later use.
    ''' </summary>
    Private Sub tagItems()
        Try
            'ConversionRatio
            lnConversionRatio = CDec(obs1.Current("ConversionRatio"))
            lblUnit.Text = obs1.Current("SaleUnit").ToString

            ' Decimal.ToInt32 drops any fraction. A ratio of 12.5 between Box and Pcs displays as
            ' "[ Box of  12  Pcs ]", while lnConversionRatio keeps 12.5.
            lblUnitDescription.Text = "[ " & obs1.Current("PurchaseUnit").ToString.Trim & " of  " & Decimal.ToInt32(CDec(obs1.Current("ConversionRatio"))).ToString.Trim & "  " & obs1.Current("SaleUnit").ToString.Trim & " ]"

            TxtTaxPercent.Text = obs1.Current("taxpercent")
            cboTaxPercent.SelectedValue = obs1.Current("taxID")

            ' A database NULL for nccd or cess is shown as 0, so the percent boxes never receive
            ' DBNull.
            If IsDBNull(obs1.Current("nccd")) Then
                txtNccdPercent.Text = 0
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
    ''' Clicking a cell moves RecNavigator1 to that row's hID. Header clicks, where RowIndex is -1,
    ''' are ignored, and IDs of zero or below do not navigate.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub

            Dim sID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If sID > 0 Then
                Me.RecNavigator1.GotoID(sID)
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works out the derived discount fields after a record is shown, and only when obs has rows. A
    ''' positive percent is first flipped negative, so discounts come out as negative amounts. For
    ''' example, quantity 10 at rate 50 gives a bill of 500, and 10% item discount becomes -10 and
    ''' -50. With TradeDisAfterIdisPurchase set, 5% trade discount applies to 500 - 50 = 450 and
    ''' gives -22.5; without it, the 5% applies to 500 and gives -25.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            Try
                'PopUp TextBoxes
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' Both branches use the same formula for the amount. The branch only changes the
                ' sign of the percent first.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
                If oOPTION1.TradeDisAfterIdisPurchase = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    End If
                End If

                ' TxtExtraDiscount is added as entered, without the sign flip applied to the two
                ' percent-based discounts.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
                lblUnitDescription.Text = "[ " & obs1.Current("PurchaseUnit").ToString.Trim & " of  " & Decimal.ToInt32(CDec(obs1.Current("ConversionRatio"))).ToString.Trim & "  " & obs1.Current("SaleUnit").ToString.Trim & " ]"
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Remembers the trade discount at focus time, so Validating can tell whether the user actually
    ''' changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        TradeDiscBeforeChange = txtTDiscPer.Value()
    End Sub

    ''' <summary>
    ''' Only a changed value opens the modal frmChoiceDiscountType and stores its choice in
    ''' myTradeDisc. An unchanged value leaves the earlier choice in place.
    ''' </summary>
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim frmChoiceDiscountType_dlg = New frmChoiceDiscountType
                frmChoiceDiscountType_dlg.ShowDialog()
                frmChoiceDiscountType_dlg.Dispose()
                myTradeDisc = frmChoiceDiscountType_dlg.myChoice
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the item discount at focus time for the change test in txtIDiscPer_Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        IDiscBeforeChange = txtIDiscPer.Value
    End Sub

    ''' <summary>
    ''' A changed item discount percent opens frmChoiceItemDiscountType and stores the answer in
    ''' myItemDisc. Otherwise myItemDisc keeps its earlier value.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value() <> IDiscBeforeChange Then
                Dim frm As frmChoiceItemDiscountType
                frm = New frmChoiceItemDiscountType
                frm.ShowDialog()
                frm.Dispose()
                myItemDisc = frm.myChoice
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves the Validated events of the quantity, rate, MRP and discount boxes and
    ''' the remark selection change, and all of them call koto. Validated follows Validating, so any
    ''' discount-type choice is already stored when koto runs.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtTotQty.Validated, txtBillRate.Validated, txtMrpAll.Validated, txtQty.Validated, txtFree.Validated, txtIDiscPer.Validated, txtTdiscAmt.Validated, txtTDiscPer.Validated, TxtExtraDiscount.Validated, cboRemarks.SelectedIndexChanged
        koto()
    End Sub

End Class
End Namespace
