' Saves one medicine bill line through a stored procedure and prepares an existing line for
' editing, both in response to events raised by oAEM1. OnAddSave builds its parameters from the
' form's controls, the current obs1 row and the shared fields tmpItemID, _myJournalID, _myHguid
' and myReferance. After the call it reloads the bill's line grid and refreshes the trade and item
' discount charts. BeforeEdit reads the selected obs row and a few lookup queries into these
' shared fields, so a later save sends that row's item and reference.
Imports HisabSys
Imports System.Windows.Forms
Imports System.ComponentModel
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Saves one bill line through usp_InsertItemTran, then reloads this bill's line grid and both
    ''' discount charts. A save the procedure reports as failed is cancelled.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' After the call, aps(0) is read as the status and aps(2) as the message. Every input
            ' parameter built below is appended after whatever this collection already holds.
            Dim aps As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100) 'output parameter list

            Dim jid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim guid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim itmid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim bcid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim btch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim mybtch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim dtexp As SqlClient.SqlParameter
            ' An empty expiry picker sends SQL NULL. Otherwise the date goes into the Date-typed
            ' parameter as its long-date string.
            If (dtExpDt.IsEmpty) Then
                dtexp = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                dtexp = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim qty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim fqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim totqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            ' The sale quantity and the bill quantity both take txtTotQty, the same value as
            ' @totqty, and both unit parameters take the current obs1 row's SaleUnitID.
            Dim totSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim SaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)

            Dim billqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim billUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim brt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate takes the net trade rate, as do @NetTradeRate and @PrevRate below, not the
            ' tax percent.
            Dim trt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim mrp1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' Strips tax out of the MRP. For example, an MRP of 112 at 12 percent gives 112 * 100
            ' / 112 = 100.
            Dim mrp2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input)

            Dim dpc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim dpt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim dpa As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)

            ' The tax ID comes from the combo's SelectedValue. The two flags that follow are read
            ' from the sales options in oOPTION1, not from this form.
            Dim TaxID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            Dim TaxAfterDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim TaxonFree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim trp As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim ta As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim cst As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim gam As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)

            Dim np As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim na As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim cp As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)

            ' @TradeRate is sent the bill rate, the same value already sent as @billRate.
            Dim lnstockrate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            Dim flNetRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim flNetNetRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)

            Dim prevratetrade As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim tAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim nAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)

            ' BinID is taken from the current obs1 row and passed as text to an Int parameter.
            Dim brkID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString, ParameterDirection.Input)
            ' From here the parameters mix fixed values with form values. @dr_side, @is_memo,
            ' @Excise and @EDamt are always 0, @isvalid is always 1 and @itemtype is always 2.
            Dim drside As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim uuid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim CessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim rmrk As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            ' myReferance is set in BeforeEdit from the selected ItemTran row, so an edit resends
            ' that row's reference.
            Dim refer As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim VALID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim itmtyp As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim excise As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim EDamt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim AddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim AddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            aps.Add(jid)
            aps.Add(guid)
            aps.Add(itmid)
            aps.Add(bcid)
            aps.Add(btch)
            aps.Add(mybtch)
            aps.Add(dtexp)
            aps.Add(qty)
            aps.Add(fqty)
            aps.Add(totqty)
            aps.Add(totSaleQty)
            aps.Add(SaleUnitID)
            aps.Add(billqty)
            aps.Add(billUnitID)
            aps.Add(brt)
            aps.Add(trt)
            aps.Add(prt)
            aps.Add(mrp1)
            aps.Add(mrp2)


            aps.Add(dpc)
            aps.Add(dpt)
            aps.Add(dpa)

            aps.Add(TaxID)
            aps.Add(TaxAfterDisc)
            aps.Add(TaxonFree)
            aps.Add(trp)
            aps.Add(ta)
            aps.Add(cst)
            aps.Add(gam)
            aps.Add(np)
            aps.Add(na)

            aps.Add(cp)
            aps.Add(lnstockrate)
            aps.Add(flNetRt)
            aps.Add(flNetNetRt)
            aps.Add(prevratetrade)
            aps.Add(tAmount)
            aps.Add(nAmount)
            aps.Add(brkID)
            aps.Add(drside)
            aps.Add(uuid)
            aps.Add(memo)
            aps.Add(CessAmt)
            aps.Add(rmrk)
            aps.Add(refer)
            aps.Add(VALID)
            aps.Add(itmtyp)
            aps.Add(excise)
            aps.Add(EDamt)
            aps.Add(AddlCessRt)
            aps.Add(AddlCessAmt)

            ' The procedure's reply comes back through aps, which the check below reads.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, aps, -100)
            ' A False status shows the message the procedure returned and cancels the save. Either
            ' way, the steps below still run.
            If (CType(aps(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False) Then
                ' aps(2) carries the procedure's message text for the failed save.
                MessageBox.Show(aps(2).Value.ToString)
                e.Cancel = True
            Else

            End If
            ' Reloads every line of the current bill, matched on the journal GUID quoted through
            ' ToSave and ordered by hID. GoRowBottom then puts the last row in view.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRowBottom()
            ' Both discount charts are rebuilt only after the line is written, so they work from
            ' the current set of lines.
            Call InsertUpdateTradeDiscChart()
            Call InsertUpdateItemDiscChart()

            ' Focus goes back to the Add button, ready for the next line.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Any exception is shown through MyError.ViewSingle and not rethrown. e.Cancel is left
            ' unchanged in that case.
            Call MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a line is edited. It refreshes the navigator, refuses when there is nothing to
    ''' edit, and otherwise records the selected line's state in form fields.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            Call RecNavigator1.DeRefresh()

            ' With no rows in obs there is no current row to read, so the edit is cancelled before
            ' any obs.Current access.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                ' tmpItemID becomes the @ItemID that OnAddSave sends. The bill quantity, gross
                ' profit and total net are stored as they stood before the edit.
                tmpItemID = obs.Current("itemid")
                StockBeforeEdit = obs.Current("billqty")
                lnGrossProfitBeforeEdit = txtGrossProfit.Value
                lnTotNetAmountBeforeEdit = txtTotNet.Value

                ' Reads the stored reference of the selected ItemTran row by its hID, so a save
                ' keeps it as @referance.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
                ' These two lookups must run in this order: the item's unitID is needed to find
                ' that unit's ConversionRatio, which is kept in lnConversionRatio1.
                myUnitID = oSQL.Run.GetValue("SELECT unitID FROM items WHERE hID = " & tmpItemID.ToString)

                lnConversionRatio1 = oSQL.Run.GetValue("SELECT ConversionRatio FROM Units WHERE hID = " & myUnitID.ToString)
            End If
        Catch ex As Exception
            ' On any error the message is shown and e.Cancel stays unset, so the edit is not
            ' refused by this handler.
            Call MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

End Class
End Namespace
