' Saves one item line on a partial form class: it checks the line's batch stock and a credit
' limit, writes the line through the usp_InsertItemTran stored procedure and reloads the journal's
' line grid. The three handlers respond to events raised by oAEM1. BeforeEdit records the selected
' row's item, original billed quantity and referance. BeforeSave validates the entry, and
' OnAddSave performs the write. They share form fields, so tmpItemID, StockBeforeEdit and
' myReferance set in BeforeEdit feed the stock query in BeforeSave and the parameters in
' OnAddSave. Each handler refuses its event by setting e.Cancel.
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Strings
Imports DataGridViewDateTimePickerColumn = HisabSys.Controls.DataGridViewDateTimePickerColumn

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Decides the save by setting e.Cancel. Every rejecting branch shows a message and jumps to
    ''' GOTO1 with bSave still False, and only the credit-limit Else branch sets it True. Any
    ''' exception is reported and also cancels the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bSave = False

            ' A blank batch is stored as a single period, so the batch value sent as @batch in
            ' OnAddSave is never empty.
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."

            ' A zero or negative total quantity is rejected before any database query runs.
            If txtTotQty.Value <= 0 Then
                Msg.Show("Stock Blank or Negative", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                bSave = False
                txtQty.Focus()
                GoTo GOTO1
            End If

            ' Available stock is the sum of saleQty over the BatchStock rows for the current item
            ' and the line's referance. Both values are concatenated into the SQL text, with
            ' myReferance formatted through ToSave.
            Dim BatchRec = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & myReferance.ToSave.ToString)

            ' When the returned sum has empty text, no stock is treated as available and the save
            ' is refused whatever the mode.
            If Microsoft.VisualBasic.Strings.Len(BatchRec.ToString) <= 0 Then
                Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                bSave = False
                txtQty.Focus()
                GoTo GOTO1
            Else
                ' In add mode the whole total must fit in the available stock. With BatchRec 4, a
                ' total of 5 is refused and a total of 4 passes.
                If Me.txtTotQty.Value > BatchRec And oAEM1.addmode Then
                    Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                    bSave = False
                    txtQty.Focus()
                    GoTo GOTO1
                End If
            End If
            ' In edit mode only the increase over the quantity captured in BeforeEdit is compared
            ' with available stock. Example: StockBeforeEdit 10, new total 15 and BatchRec 4 give
            ' 15 - 10 = 5 > 4, so the save is refused; a new total of 14 gives 4 and passes.
            If (Me.txtTotQty.Value - StockBeforeEdit) > BatchRec And oAEM1.editmode Then
                Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                bSave = False
                txtQty.Focus()
                GoTo GOTO1
            End If

            ' The credit limit applies only when lnDueLimit is positive. A total net above
            ' lnAvailableLimit then refuses the save and also abandons the whole operation through
            ' PerformCancel, unlike the stock checks, which return focus to the quantity box.
            If lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then
                Msg.Show("Credit Limit Exceed", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                bSave = False
                oAEM1.PerformCancel()
                GoTo GOTO1
            Else
                bSave = True
            End If

' Every path, passing or failing, ends here, so this single assignment decides whether the save
' goes ahead.
GOTO1:
            e.Cancel = Not bSave
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Writes the entered line. It counts the item's distinct MRPs, sends all line values to
    ''' usp_InsertItemTran, and on success reloads the journal's grid and the three discount charts.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim dMepCount As DataTable = Nothing

            ' This counts the distinct MRPs among the item's batches that still have a positive
            ' sale quantity, and the count is sent as @MultiMRP. If the query fails, the error is
            ' shown and the line is not saved.
            CountDifferentMREP = oSQL.Run.GetValue("SELECT count(distinct(mrpall)) as CountDifferentMREP FROM BatchStockDetails WHERE ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY ItemID
                                                                    having SUM(SaleQty)>0")
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            e.Cancel = True
            Exit Sub
        End Try

        Try
            ' The list from MkParam3Collection already holds entries that are read back after the
            ' call. Position 0 is checked as a SqlBoolean success flag and position 2 holds the
            ' text shown on failure. The parameters below are appended after them.
            Dim oprm As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim journalID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim journalGuid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim itemID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim barcodeid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim batch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim myBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim expdt As SqlClient.SqlParameter
            ' An empty expiry picker sends SQL NULL; otherwise the date is passed as its long date
            ' string for the Date parameter.
            If dtExpDt.IsEmpty Then
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString(), ParameterDirection.Input)
            End If
            Dim qty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim freeqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            ' The total quantity is sent three times, as @totqty, @totSaleQty and @billqty. The
            ' sale unit is reused as @billUnitID, so the billed and sold figures share one count
            ' and unit.
            Dim totqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim totSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim SaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim BillQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim billUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim billRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate, @NetTradeRate and @PrevRate all carry the net trade rate, while @billRate
            ' and @TradeRate both carry the bill rate.
            Dim TaxRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim mrpall As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            ' This is the MRP with tax removed: mrp * 100 / (100 + tax percent). For an MRP of 118
            ' at 18 percent this gives 11800 / 118 = 100.
            Dim mrpbeforetax As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim idiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim TradeDiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim SplDiscAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim TaxID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            Dim TaxAfterDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim TaxonFree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim TaxPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim TaxAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim cst_rt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim gross_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim NCCDPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim NCCDAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim CessPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim TradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim NetTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim NetRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim PrevRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim TaxableAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim NetAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim BinID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID"), ParameterDirection.Input)
            ' For every line saved here, @barcodeID is empty, @dr_side and @is_memo are 0,
            ' @isvalid is 1 and @itemtype is 2.
            Dim dr_side As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim create_user As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim is_memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim CessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim remarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            Dim referance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim isvalid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim itemtype As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' The parameter named @Excise receives the hidden discount amount, and the next one,
            ' named @EDamt, always receives 0. The local variable names differ from the parameter
            ' names they hold.
            Dim EDamt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, TxtHiddenDiscount.Value, ParameterDirection.Input)
            Dim EDPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim MultiMRPCount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, CountDifferentMREP, ParameterDirection.Input)
            Dim AddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim AddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            oprm.Add(journalID)
            oprm.Add(journalGuid)
            oprm.Add(itemID)
            oprm.Add(barcodeid)
            oprm.Add(batch)
            oprm.Add(myBatch)
            oprm.Add(expdt)
            oprm.Add(qty)
            oprm.Add(freeqty)
            oprm.Add(totqty)
            oprm.Add(totSaleQty)
            oprm.Add(SaleUnitID)
            oprm.Add(BillQty)
            oprm.Add(billUnitID)
            oprm.Add(billRate)
            oprm.Add(TaxRate)
            oprm.Add(prate)
            oprm.Add(mrpall)
            oprm.Add(mrpbeforetax)
            oprm.Add(idiscPercent)
            oprm.Add(TradeDiscPercent)
            oprm.Add(SplDiscAmt)
            oprm.Add(TaxID)
            oprm.Add(TaxAfterDisc)
            oprm.Add(TaxonFree)
            oprm.Add(TaxPercent)
            oprm.Add(TaxAmt)
            oprm.Add(cst_rt)
            oprm.Add(gross_amt)
            oprm.Add(NCCDPercent)
            oprm.Add(NCCDAmt)
            oprm.Add(CessPercent)
            oprm.Add(TradeRate)
            oprm.Add(NetTradeRate)
            oprm.Add(NetRate)
            oprm.Add(PrevRate)
            oprm.Add(TaxableAmt)
            oprm.Add(NetAmt)
            oprm.Add(BinID)
            oprm.Add(dr_side)
            oprm.Add(create_user)
            oprm.Add(is_memo)
            oprm.Add(CessAmt)
            oprm.Add(remarks)
            oprm.Add(referance)
            oprm.Add(isvalid)
            oprm.Add(itemtype)
            oprm.Add(EDamt)
            oprm.Add(EDPercent)
            oprm.Add(MultiMRPCount)
            oprm.Add(AddlCessRt)
            oprm.Add(AddlCessAmt)

            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, oprm, -100)

            ' A false flag in the first entry means the procedure did not accept the line. The
            ' text from the third entry is shown, and the save is cancelled before the grid or
            ' charts are touched.
            If CType(oprm(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(oprm(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            Else
            End If

            ' The grid is rebuilt from all lines of the current journal, matched by journal GUID
            ' and ordered by hID. With rising hID values the newest line sits at the bottom, where
            ' GoRowBottom moves the selection.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & _myHguid.ToSave & " ORDER BY hID", eConnString.BussinessOrData, -100)

            DataGridView1.GoRowBottom()

            ' The trade, item and hidden discount charts are refreshed only after a successful
            ' insert.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            InsertUpdateHiddenDiscChart()

            ' Focus moves to the Add button, ready for the next line.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when editing starts and captures the state that BeforeSave and OnAddSave depend on.
    ''' When obs has no rows, the edit is cancelled.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try

            RecNavigator1.DeRefresh()

            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                tmpItemID = obs.Current("itemid")
                ' The row's billed quantity becomes StockBeforeEdit, the baseline BeforeSave
                ' subtracts so that only added quantity is checked against stock.
                StockBeforeEdit = obs.Current("billqty")

                ' Gross profit and total net are kept as they stood before the edit.
                lnGrossProfitBeforeEdit = txtGrossProfit.Value
                lnTotNetAmountBeforeEdit = txtTotNet.Value
                ' The line's referance is read from ItemTran by the row's hID. BeforeSave uses it
                ' to find the batch stock, and OnAddSave sends it as @referance.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
            End If


        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

End Class
End Namespace
