' Saves and deletes the item lines of one journal, identified by _myHguid and _myJournalID, and
' keeps the line grid, the totals and the derived discount fields in step with the record
' navigator. On save, the current line's values are read from the form controls and from the item
' master row in obs1, then sent to usp_UpdateItemTran. The line grid and the journal totals are
' then reloaded from views, and the grid returns to the navigator's current id. Delete asks for
' confirmation, removes the ItemTran row and reloads the grid, and the after-delete handler
' refreshes the navigator. Navigation first loads obs1 for the current line's item, so save and
' tagItems can read its unit, bin and tax columns.
Imports HisabSys
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits oFormBase

    ''' <summary>
    ''' Saving always reloads the grid and totals, even when the stored procedure rejects the line,
    ''' so the user sees the journal as the database holds it. After the call, the list made by
    ''' MkParam3Collection is read back: entry 0 is a success flag and entry 2 is the text shown on
    ''' failure.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave

        Try
            Dim sParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            ' The line id comes from the current obs row, and _myHguid ties the line to its
            ' journal. ItemID comes from the same obs row, not from obs1.
            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim p2A As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            ' The barcode is always sent as an empty string.
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, CType(txtBatch, TextBox).Text.ToString, ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, CType(txtMyBatch, TextBox).Text.ToString, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter
            ' An empty expiry date is sent as SQL null. Otherwise the date goes as its long date
            ' text, which the Date parameter has to convert back.
            If dtExpDt.IsEmpty Then
                p6 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                p6 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' The total quantity is sent three times, as @totqty, @totSaleQty and @billqty. The
            ' item's sale unit is also used as the bill unit.
            Dim p9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' SaleUnitID and BinID are read from obs1, so obs1 must already hold the item master
            ' row for this line, as loaded on navigation.
            Dim p11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim p12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' The net trade rate is sent as @TaxRate through Val, and the same value goes as
            ' @NetTradeRate and @PrevRate.
            Dim p15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input)
            Dim p16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim p17 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' This takes the tax out of the MRP. For example, an MRP of 118 with an 18 percent tax
            ' gives 118 * 100 / 118 = 100.
            Dim p18 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim p19 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim p20 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim p21 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            ' The tax id is the combo's selected value, which tagItems sets from the item master's
            ' TaxID.
            Dim p22 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, CType(cboTaxPercent, ListControl).SelectedValue.ToString, ParameterDirection.Input)
            ' Whether tax is applied after discount and on free quantity follows the purchase
            ' options, not values on the form.
            Dim p23 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim p24 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim p25 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim p26 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim p27 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim p28 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim p29 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim p30 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim p31 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' The trade rate sent is the bill rate.
            Dim p32 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim p33 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim p34 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim p35 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim p36 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim p37 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim p38 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID"), ParameterDirection.Input)
            ' Several columns get fixed values: dr_side 0, is_memo 0, remarks empty, isvalid 1,
            ' itemtype 2 and EDamt 0.
            Dim p39 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            ' The editing user comes from oLIB.update_by, and the reference from myReferance.
            Dim p40 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim p41 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p42 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim p43 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p44 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim p45 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim p46 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' The @Excise parameter receives the hidden discount field's value.
            Dim p47 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, TxtHiddenDiscount.Value, ParameterDirection.Input)
            Dim p48 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p49 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim p50 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            sParam.Add(p1)
            sParam.Add(p2)
            sParam.Add(p2A)
            sParam.Add(p3)
            sParam.Add(p4)
            sParam.Add(p5)
            sParam.Add(p6)
            sParam.Add(p7)
            sParam.Add(p8)
            sParam.Add(p9)
            sParam.Add(p10)
            sParam.Add(p11)
            sParam.Add(p12)
            sParam.Add(p13)
            sParam.Add(p14)
            sParam.Add(p15)
            sParam.Add(p16)
            sParam.Add(p17)
            sParam.Add(p18)
            sParam.Add(p19)
            sParam.Add(p20)
            sParam.Add(p21)
            sParam.Add(p22)
            sParam.Add(p23)
            sParam.Add(p24)
            sParam.Add(p25)
            sParam.Add(p26)
            sParam.Add(p27)
            sParam.Add(p28)
            sParam.Add(p29)
            sParam.Add(p30)
            sParam.Add(p31)
            sParam.Add(p32)
            sParam.Add(p33)
            sParam.Add(p34)
            sParam.Add(p35)
            sParam.Add(p36)
            sParam.Add(p37)
            sParam.Add(p38)
            sParam.Add(p39)
            sParam.Add(p40)
            sParam.Add(p41)
            sParam.Add(p42)
            sParam.Add(p43)
            sParam.Add(p44)
            sParam.Add(p45)
            sParam.Add(p46)
            sParam.Add(p47)
            sParam.Add(p48)
            sParam.Add(p49)
            sParam.Add(p50)

            ' The stored procedure runs on the business connection, with the parameter list
            ' carrying both the inputs and the returned status.
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, sParam, -100)
            ' If the flag is false, the returned text is shown and e.Cancel is set, so the caller
            ' treats the save as cancelled. The refresh below still runs.
            If CType(sParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(sParam(2).Value.ToString)
                e.Cancel = True
            Else

            End If

            ' The grid is filtered by the quoted journal GUID and ordered by hID, and its hID
            ' column is what GoRow searches below.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            ' The totals are filtered by the numeric journal id. This overload is called without a
            ' connection selector.
            obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)

            ' The grid row is moved to the navigator's current id only after both reloads, because
            ' replacing the DataSource resets the grid position.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            InsertUpdateHiddenDiscChart()
            ' Focus goes back to Add, ready for the next line.
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            ' When an exception is caught, e.Cancel is left unchanged.
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation defaults to the second button, No. Answering anything other than Yes
    ''' cancels the delete through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                ' The delete filter is built from the current obs row's hID, with that value
                ' treated as a string.
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Strings), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            ' The grid is reloaded whether or not the row was deleted.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            ' Esc is wired back to the exit button and to cancelling oAEM1.
            CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' After a delete, the navigator is refreshed first, so that the derived fields are then
    ''' recomputed from whichever row becomes current, or cleared if none is left.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub


    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' tagItems copies the selected item's unit, tax, NCCD and cess details from obs1 onto the
    ''' form. An item without a TaxID cancels the current add or edit and returns focus to Add.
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
            Else
                cboTaxPercent.SelectedValue = obs1.Current("TaxID")
                TxtTaxPercent.Text = obs1.Current("taxpercent")
                ' A null NCCD or cess percentage from the item master is shown as 0.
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

                ' The net purchase rate is the purchase rate plus tax. For example, a rate of 100
                ' at 12 percent gives 100 + 100 * 12 * 0.01 = 112.
                TxtNetPurchaseRate.Text = Convert.ToDouble(TxtPrate.Value) + Convert.ToDouble(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When there are no lines, the WHERE 1 = 0 queries return the column layout with no rows, so
    ''' bound controls clear instead of failing. The grid is only moved to the current id outside
    ''' edit mode, so an edit in progress keeps its row.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' The item master row is looked up by the current line's itemID, and the derived
                ' fields are then filled from it.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
                fillvalueOnNavigation()
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' fillvalueOnNavigation keeps discount percentages as negative numbers: a positive value is
    ''' flipped before use. Each amount is then percent * base * 0.01, so discount amounts come out
    ''' negative and are added to the bill amount.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            ' The bill amount comes from the stored line's qty and billRate, not from the form
            ' fields.
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")
            ' For example, a bill amount of 1000 with an item discount of 5 becomes -5, giving -5
            ' * 1000 * 0.01 = -50.
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If

            ' With this option set, the trade discount is taken on the bill amount after the item
            ' discount. In the example, 2 percent gives -2 * (1000 - 50) * 0.01 = -19. Without the
            ' option, the base is the bill amount alone, giving -20.
            If oOPTION1.TradeDisAfterIdisSales Then
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                End If

            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
            End If

            ' The extra discount is added as entered, so it is only consistent with the other
            ' amounts if it is also negative.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
            ' Gross profit is the margin per unit times the total quantity. For example, (12 - 10)
            ' * 5 = 10.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value

            TxtNetPurchaseRate.Text = Convert.ToDouble(TxtPrate.Value) + Convert.ToDouble(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01

        Else
            ' With no lines, every derived field is reset to zero.
            txtBillAmount.Text = 0.0#
            txtGrossProfit.Text = 0.0#
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
            TxtNetPurchaseRate.Text = 0
        End If


    End Sub

    ''' <summary>
    ''' A click on the header row reports row index -1 and is ignored. Only a positive hID moves the
    ''' navigator.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim hId As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If hId > 0 Then
                With RecNavigator1
                    .GotoID(hId)
                End With
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The trade discount is recorded when the control gains focus, so Validating can tell whether
    ''' the user actually changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The discount-type dialog appears only when the value differs from the one recorded on focus.
    ''' The choice is read from the dialog's myChoice field after Dispose and kept in myTradeDisc.
    ''' </summary>
    Private Sub txtTDiscPer_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim myChoice As frmChoiceDiscountType = New frmChoiceDiscountType
                myChoice.ShowDialog()
                myChoice.Dispose()
                myTradeDisc = myChoice.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The item discount is recorded on focus in the same way, as IDiscBeforeChange.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
End Class
End Namespace
