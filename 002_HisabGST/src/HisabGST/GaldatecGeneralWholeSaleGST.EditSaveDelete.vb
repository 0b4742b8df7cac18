' Saves, deletes and browses the item lines of one journal on the wholesale GST form. Edit-save
' gathers the entry controls and the current item row into parameters for usp_UpdateItemTran, then
' reloads the journal's line grid and totals. Delete removes the current ItemTran row by hID after
' the user confirms. Navigation reloads the item master row (obs1) for the current line in obs,
' and fillvalueOnNavigation recomputes the bill, discount, profit and net purchase figures. obs,
' obs1, obsTotal, _myHguid and _myJournalID are shared state, and obs1 must hold the line's item
' before saving because unit, bin and tax come from it.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs when the edit manager confirms a save, and setting e.Cancel keeps the form in edit
    ''' mode. Values come from three places: obs for the line's keys, obs1 for the item's unit and
    ''' bin, and the entry controls for quantities, rates and taxes.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            ' The collection comes from MkParam3Collection, and after the call the code reads its
            ' first entry as a success flag and its third as a message. The 49 line parameters
            ' below are appended after whatever it already holds.
            Dim oParam As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim oP1 As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"))
            Dim oP2 As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid)
            Dim oP3 As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"))
            Dim oP4 As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "")
            Dim oP5 As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, CType(txtBatch, TextBox).Text.ToString)
            Dim oP6 As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, CType(txtMyBatch, TextBox).Text.ToString)
            ' Declared as Object so that an empty expiry date can be sent as SqlDateTime.Null
            ' instead of a date string.
            Dim oP7 As Object
            If dtExpDt.IsEmpty Then
                oP7 = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null)
            Else
                oP7 = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString)
            End If

            Dim oP8 As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value)
            Dim oP9 As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value)
            Dim oP10 As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value)
            ' Total sale quantity and bill quantity both take txtTotQty. The bill unit repeats the
            ' item's sale unit from obs1.
            Dim oP11 As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value)
            Dim oP12 As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)
            Dim oP13 As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value)
            Dim oP14 As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString)

            Dim oP15 As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value)
            Dim oP16 As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value))
            Dim oP17 As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value)

            Dim oP18 As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value)
            ' Removes tax from the MRP. With MRP 118 and tax 18 percent, 118 * 100 / 118 = 100 is
            ' sent as the before-tax MRP.
            Dim oP19 As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value))

            Dim oP20 As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value)
            Dim oP21 As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value)
            Dim oP22 As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value)
            Dim oP23 As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, CType(cboTaxPercent, ComboBox).SelectedValue.ToString)

            ' Whether tax is computed after discount and on free quantity comes from the purchase
            ' settings in oOPTION1, not from this form.
            Dim oP24 As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase)
            Dim oP25 As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase)

            Dim oP26 As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value)
            Dim oP27 As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value)
            Dim oP28 As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value)

            Dim oP29 As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value)
            Dim oP30 As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value)
            Dim oP31 As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value)

            Dim oP32 As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value)
            Dim oP33 As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value)
            Dim oP34 As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value)

            Dim oP35 As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value)
            Dim oP36 As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value)

            Dim oP37 As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value)
            Dim oP38 As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value)
            Dim oP39 As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString)

            ' Fixed values are sent for every line saved here: debit side 0, not a memo, valid,
            ' item type 2, empty remarks and an empty barcode.
            Dim oP40 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)
            Dim oP41 As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by)
            Dim oP42 As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0)
            Dim oP43 As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value)
            Dim oP44 As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "")
            Dim oP45 As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance)
            Dim oP46 As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1)
            Dim oP47 As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2)
            Dim oP48 As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value)
            Dim oP49 As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value)

            oParam.Add(oP1)
            oParam.Add(oP2)
            oParam.Add(oP3)
            oParam.Add(oP4)
            oParam.Add(oP5)
            oParam.Add(oP6)
            oParam.Add(oP7)
            oParam.Add(oP8)
            oParam.Add(oP9)
            oParam.Add(oP10)
            oParam.Add(oP11)
            oParam.Add(oP12)
            oParam.Add(oP13)
            oParam.Add(oP14)
            oParam.Add(oP15)
            oParam.Add(oP16)
            oParam.Add(oP17)
            oParam.Add(oP18)
            oParam.Add(oP19)
            oParam.Add(oP20)
            oParam.Add(oP21)
            oParam.Add(oP22)
            oParam.Add(oP23)
            oParam.Add(oP24)
            oParam.Add(oP25)
            oParam.Add(oP26)
            oParam.Add(oP27)
            oParam.Add(oP28)
            oParam.Add(oP29)
            oParam.Add(oP30)
            oParam.Add(oP31)
            oParam.Add(oP32)
            oParam.Add(oP33)
            oParam.Add(oP34)
            oParam.Add(oP35)
            oParam.Add(oP36)
            oParam.Add(oP37)
            oParam.Add(oP38)
            oParam.Add(oP39)
            oParam.Add(oP40)
            oParam.Add(oP41)
            oParam.Add(oP42)
            oParam.Add(oP43)
            oParam.Add(oP44)
            oParam.Add(oP45)
            oParam.Add(oP46)
            oParam.Add(oP47)
            oParam.Add(oP48)
            oParam.Add(oP49)

            ' The stored procedure both checks and writes the line. When the first collection
            ' entry comes back False, the third entry's text is shown and e.Cancel stops the save,
            ' so the user can correct the line.
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, oParam)
            If oParam(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            Else
            End If

            ' Reloads all lines of the journal, matched by GUID and ordered by hID, so the grid
            ' shows the saved values. The totals row is then reloaded by the journal's numeric ID.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)

            obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)

            ' The grid is moved back to the navigator's current hID before the discount charts are
            ' updated, and then focus goes to Add for the next line.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()

            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion happens only when the user answers Yes, and answering No sets e.Cancel. The where
    ''' clause is built from the current line's hID as a numeric expression, so only that ItemTran
    ''' row is removed. The grid is reloaded in both cases, and Esc and the Exit button are restored
    ''' as the form's cancel action.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim sDeleteTran As String = "ItemTran"

            If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = HisabSys.eYesNoANS.Yes Then

                Dim wh As String = oLIB.GetExpr("hID", obs.Current("hID").ToString, HisabSys.eDataType.Numeric)

                oSQL.Run.DeleteCommand(sDeleteTran, wh, eConnString.BussinessOrData)

            Else
                e.Cancel = True
            End If

            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)

            Me.CancelButton = Me.btnExit
            oAEM1.CancelByEsc = True

            btnDelete.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the navigator's data after a delete, then recomputes the display fields for
    ''' whichever line it now points to.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected item's conversion ratio, sale unit, tax, bin and duty rates from obs1
    ''' into the entry fields. An item with no TaxID cancels the edit and returns focus to Add,
    ''' because the save reads the tax ID from cboTaxPercent. Missing nccd or cess values become 0.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString
            If IsDBNull(obs1.Current("TaxID")) Then
                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            End If

            cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            TxtTaxPercent.Text = obs1.Current("taxpercent")


            lblBin.Text = obs1.Current("BinName").ToString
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
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps obs1 and the totals in step with the line now current in obs. obs1 is loaded from
    ''' ItemsList by the line's itemID before fillvalueOnNavigation runs. The grid is moved only
    ''' outside edit mode. With no lines, the queries use WHERE 1 = 0, so the bindings get the
    ''' columns but no rows.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then

                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
                fillvalueOnNavigation()

                If oAEM1.EditMode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)
            Else
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0")
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the derived display values from the current line. Discount percents are made
    ''' negative, so discount amounts come out negative and add onto the bill. For example, qty 10
    ''' at bill rate 50 gives 500, and item discount 5 becomes -5, giving -25. With
    ''' TradeDisAfterIdisSales on, trade discount 2 becomes -2 on 500 - 25 = 475, giving -9.5; with
    ''' it off, the result is -10 on 500. Total discount is then -34.5 plus the extra discount.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")

            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
            Else
                txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
            End If


            If oOPTION1.TradeDisAfterIdisSales = True Then

                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01
                Else
                    txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01
                End If

            Else

                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                Else
                    txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                End If

            End If

            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

            ' Gross profit is the margin of net trade rate over purchase rate, times total
            ' quantity: (120 - 100) * 5 = 100. Net purchase rate adds tax to the purchase rate, so
            ' 100 at 18 percent gives 118.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
            TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value) + CDbl(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01
        Else
            ' With no lines, the computed fields are cleared to zero.
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0

            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
            TxtNetPurchaseRate.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Clicking a grid row moves the navigator to that line's hID so the form shows that line.
    ''' Header clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim id = DataGridView1.CurrentRow.Cells("hID").Value
            If id > 0 Then
                With RecNavigator1
                    .GotoID(id)
                End With
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Records the trade discount percent as it was on entry, so Validating can tell whether the
    ''' user changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Only a changed trade discount percent opens frmChoiceDiscountType, and the choice made there
    ''' is kept in myTradeDisc. Leaving the box unchanged keeps the earlier choice.
    ''' </summary>
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim fr As New frmChoiceDiscountType()
                fr.ShowDialog()
                fr.Dispose()


                myTradeDisc = fr.myChoice
                Me.Focus()

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records the item discount percent on entry, for the comparison in txtIDiscPer_Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the trade discount. A changed item discount percent asks for the
    ''' item discount type through frmChoiceItemDiscountType and stores the answer in myItemDisc.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try

            If txtIDiscPer.Value <> IDiscBeforeChange Then

                Dim fr As New frmChoiceItemDiscountType()
                fr.ShowDialog()
                fr.Dispose()
                myItemDisc = fr.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQty.KeyDown

    End Sub

End Class
End Namespace
