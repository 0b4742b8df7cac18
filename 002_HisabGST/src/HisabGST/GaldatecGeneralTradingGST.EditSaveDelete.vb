' Item lines of one purchase journal are edited, saved, deleted and browsed on a single form.
' RecNavigator1 moves over the line rows in obs. After each move, the matching item master row is
' loaded into obs1 and the derived discount, profit and rate fields are recomputed. On save, the
' values come from the obs row, the obs1 row and the entry controls, are sent to
' usp_UpdateItemTran, and the journal grid and totals are then reloaded for _myHguid and
' _myJournalID. The two discount percent boxes record their value on focus and open a chooser only
' when that value changed on leaving.
Imports HisabSys.AppConst
Imports HisabSys.oLIB
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports System.ComponentModel
Imports HisabSys.oLIB.Strings
Imports HisabSys.eYesNoANS

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Saving only succeeds when the procedure's result flag is true. Otherwise its message is
    ''' shown and e.Cancel keeps the editor in edit mode, so the line stays open for correction.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try


            ' After RunStored, positions 0 and 2 of this list are read as the result flag and
            ' message. Those slots must already be filled before the inputs below are appended, so
            ' inserting anything ahead of them would shift both reads.
            Dim prm As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)


            Dim prmhID As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current.Item("hID"), ParameterDirection.Input)
            ' The journal GUID ties the line to the open journal, and the same value filters the
            ' grid reload after the save.
            Dim prmJournalGuid As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prmItemID As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current.Item("ItemID"), ParameterDirection.Input)
            Dim prmbarcodeID As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmbatch As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prmmybatch As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim prmexpdt As SqlParameter
            ' An empty expiry picker is sent as SQL null. Otherwise the date is passed as its long
            ' date string and left to conversion to SqlDbType.Date.
            If dtExpDt.IsEmpty Then
                prmexpdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                prmexpdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim prmQty As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmFreeQty As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim prmTotQty As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            ' Sale quantity and, below, bill quantity both repeat the total quantity. The bill
            ' unit also repeats the item's sale unit from obs1, so the save sends no separate
            ' billing unit.
            Dim prmTotSaleqty As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prmSaleunitID As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current.Item("SaleUnitID").ToString, ParameterDirection.Input)

            Dim prmbillqty As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prmbillunitID As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current.Item("SaleUnitID").ToString, ParameterDirection.Input)
            Dim prmbillRate As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' The tax rate is the net trade rate run through Val. The same control also feeds
            ' @NetTradeRate and @PrevRate, so all three always match.
            Dim prmTaxRate As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input)
            Dim prmprate As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim prmmrpall As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' MRP is taken as tax inclusive and the tax is divided back out. For example, MRP 118
            ' at 18 percent gives 118 × 100 / 118 = 100.
            Dim prmmrpbeforetax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, ((txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value)), ParameterDirection.Input)
            Dim prmIdiscpercent As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim prmTradediscpercent As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim prmSpldisc As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            ' The tax ID comes from the combo, which tagItems fills from the item master's TaxID.
            Dim prmTaxID As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' Both tax handling flags come from the purchase settings in oOPTION1, not from
            ' anything on this form.
            Dim prmtaxAfterDisc As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim prmTaxOnfree As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim prmTaxPercent As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim prmTaxAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim prmTaxSuff As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim prmGrossAmt As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim prmnccdper As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim prmnccdAmt As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim prmCEssPercent As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' The trade rate is sent from the bill rate control, the same value as @billRate.
            Dim prmTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmNetBillRate As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prmNetRate As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prmPrevRate As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prmTaxableAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim prmNetAmt As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim prmBinID As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current.Item("BinID").ToString, ParameterDirection.Input)
            ' dr_side 0, is_memo 0, isvalid 1 and itemtype 2 are fixed for every line saved
            ' through this handler.
            Dim prmdr_side As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmedit_user As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by, ParameterDirection.Input)
            Dim prmis_memp As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim prmRemarks As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' myReferance is form state carried with every saved line.
            Dim prmreferance As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim prmisvalid As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim prmitemtype As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim prmAddlCessRt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim prmAddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)
            prm.Add(prmhID)
            prm.Add(prmJournalGuid)
            prm.Add(prmItemID)
            prm.Add(prmbarcodeID)
            prm.Add(prmbatch)
            prm.Add(prmmybatch)
            prm.Add(prmexpdt)
            prm.Add(prmQty)
            prm.Add(prmFreeQty)
            prm.Add(prmTotQty)
            prm.Add(prmTotSaleqty)
            prm.Add(prmSaleunitID)
            prm.Add(prmbillqty)
            prm.Add(prmbillunitID)
            prm.Add(prmbillRate)
            prm.Add(prmTaxRate)
            prm.Add(prmprate)
            prm.Add(prmmrpall)
            prm.Add(prmmrpbeforetax)
            prm.Add(prmIdiscpercent)
            prm.Add(prmTradediscpercent)
            prm.Add(prmSpldisc)
            prm.Add(prmTaxID)
            prm.Add(prmtaxAfterDisc)
            prm.Add(prmTaxOnfree)
            prm.Add(prmTaxPercent)
            prm.Add(prmTaxAmt)
            prm.Add(prmTaxSuff)
            prm.Add(prmGrossAmt)
            prm.Add(prmnccdper)
            prm.Add(prmnccdAmt)
            prm.Add(prmCEssPercent)
            prm.Add(prmTradeRate)
            prm.Add(prmNetBillRate)
            prm.Add(prmNetRate)
            prm.Add(prmPrevRate)
            prm.Add(prmTaxableAmt)
            prm.Add(prmNetAmt)
            prm.Add(prmBinID)
            prm.Add(prmdr_side)
            prm.Add(prmedit_user)
            prm.Add(prmis_memp)
            prm.Add(prmCessAmt)
            prm.Add(prmRemarks)
            prm.Add(prmreferance)
            prm.Add(prmisvalid)
            prm.Add(prmitemtype)
            prm.Add(prmAddlCessRt)
            prm.Add(prmAddlCessAmt)

            ' The parameter list is passed in the order built above.
            oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, prm)
            ' prm(0) must hold a SqlBoolean. A false value means the procedure refused the update,
            ' and its text in prm(2) is shown to the user.
            If CType(prm(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prm(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            End If
            ' The grid is reloaded from the ledger view for this journal, ordered by hID, so the
            ' saved line can be reselected by ID.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            ' The footer totals are queried by journal ID rather than GUID.
            obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            ' The saved line is reselected through the navigator's current ID.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' The discount charts are refreshed only after a successful save, so they reflect the
            ' stored line.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Focus returns to Add, ready for the next line.
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion happens only after the user confirms. Declining sets e.Cancel, which stops the
    ''' delete flow before AfterDel.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?", "Items", 2, 2, 1) = YES Then
                ' The row is removed from ItemTran by the hID of the current obs row.
                oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current.Item("hID").ToString), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            ' The grid is reloaded whether or not the delete went ahead.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            CancelButton = btnExit
            ' Esc and the form's cancel button are pointed back at exit and edit cancel after the
            ' delete prompt.
            oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a delete, the navigator reloads its records. The derived fields are then recomputed
    ''' for whichever line is now current, or zeroed if none remain.
    ''' </summary>
    Private Sub oAEM1_AfterDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Values are copied from the item master row in obs1 into the entry controls: conversion
    ''' ratio, sale unit, tax, bin, NCCD and cess.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current.Item("ConversionRatio")
            lblUnit.Text = obs1.Current.Item("SaleUnit").ToString
            ' An item without a TaxID cannot be entered. The edit is cancelled and focus goes back
            ' to Add before any bin or cess values are set.
            If IsDBNull(obs1.Current.Item("TaxID")) Then
                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            Else
                cboTaxPercent.SelectedValue = obs1.Current.Item("TaxID")
                TxtTaxPercent.Text = obs1.Current.Item("taxpercent")
            End If

            lblBin.Text = obs1.Current.Item("BinName").ToString

            ' A null NCCD or cess on the item becomes 0, so the rate boxes always hold a number.
            If IsDBNull(obs1.Current.Item("nccd")) Then
                txtNccdPercent.Text = 0
            Else
                txtNccdPercent.Text = obs1.Current.Item("nccd")
            End If

            If IsDBNull(obs1.Current.Item("cess")) Then
                txtCessPercent.Text = 0
            Else
                txtCessPercent.Text = obs1.Current.Item("cess")
            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Runs after each navigator move.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' When lines exist, the current line's item is loaded and the form is refilled. When
            ' none exist, empty result sets are bound instead.
            If obs.Count > 0 Then
                ' The current line's itemID is looked up in the ItemsList view, putting its master
                ' row in obs1 for tagItems and the save.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current.Item("itemID").ToString, -100)
                fillvalueOnNavigation()
                ' While editing, the grid selection is left where it is. It follows the navigator
                ' only in view mode.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so bound controls keep their
                ' columns but show nothing.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Display-only fields are derived from the current line. Discounts are forced negative, so
    ''' they reduce the amounts when added.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            ' Bill amount is qty × billRate, for example 10 × 50 = 500.
            txtBillAmount.Text = obs.Current.Item("qty") * obs.Current.Item("billRate")
            ' A positive item discount percent is flipped to negative before its amount is
            ' computed. For example, 5 becomes -5 and the amount is -5 × 500 × 0.01 = -25.
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If
            ' This option sets the trade discount base. With it on, the trade discount applies
            ' after the item discount: -2 percent on 500 + (-25) gives -9.5. With it off, it
            ' applies to the bill amount: -2 percent on 500 gives -10.
            If oOPTION1.TradeDisAfterIdisSales = True Then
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
            ' The total discount is the sum of the item, trade and extra discount amounts, for
            ' example -25 + -9.5 + 0 = -34.5.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
            ' Gross profit is (net trade rate − purchase rate) × total quantity, for example (120
            ' − 100) × 10 = 200.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
            ' The net purchase rate adds tax to the purchase rate, for example 100 + 100 × 12 ×
            ' 0.01 = 112.
            TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value) + (CDbl(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01)
        Else
            ' With no lines left, the derived fields are cleared to zero.
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
            TxtNetPurchaseRate.Text = 0
        End If
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' Row index -1 is the header row, which has no hID to navigate to.
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            Dim v As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID moves the navigator. Moving the navigator raises
            ' AfterNavigation, which refills the form.
            If v > 0 Then
                With RecNavigator1
                    .GotoID(v)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The trade discount percent is captured on entry, so Validating can tell whether the user
    ''' actually changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ' After change of Trade Disc % a form comes to ask for
    ' the choice of % or + or -
    ' Open Form
    ' frmChoiceDiscountType
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating

        Try
            ' The discount type chooser opens only when the value differs from the one captured on
            ' focus. Tabbing through unchanged asks nothing.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim myFrm As New frmChoiceDiscountType
                myFrm.ShowDialog()
                ' The choice is read from the dialog object after it closes and is kept in
                ' myTradeDisc.
                myFrm.Dispose()
                ' we catch that value now
                ' that value is held as integer position, we typecast it
                myTradeDisc = myFrm.myChoice

                ' Focus returns to this form after the modal chooser.
                Me.Focus()

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the item discount counterpart of the trade discount capture above.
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
            ' As with the trade discount, the item discount type is asked for only on a real
            ' change, and the choice lands in myItemDisc.
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim myFrm As New frmChoiceItemDiscountType
                myFrm.ShowDialog()
                myFrm.Dispose()
                ' we catch that value now
                ' that value is held as integer position, we typecast it
                myItemDisc = myFrm.myChoice

                ' Focus returns to this form after the modal chooser.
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
