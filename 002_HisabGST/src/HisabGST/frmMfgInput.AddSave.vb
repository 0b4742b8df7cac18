' Saves one item line of a journal and prepares a record for editing. The add-save handler first
' counts how many distinct MRPs of the current item still have unsold batch stock. It then packs
' that count and every amount, rate and tax field on the form into parameters for the stored
' procedure usp_InsertItemTran. After the procedure runs, it reloads the journal's grid and
' updates the trade, item and hidden discount charts. The edit handler stops when there is no
' record; otherwise it reads the item, billed quantity, totals and referance of the current row
' into form fields, and the save path reads tmpItemID and myReferance from those fields.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs when a new line is saved. The journal ID and GUID, tmpItemID and myReferance must
    ''' already be set on the form, because each of them goes into a parameter or filter below.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        ' This Try is kept apart from the save so that a failed count query does not stop the
        ' insert. In that case CountDifferentMREP keeps whatever value it held before.
        Try
            Dim myDataTable As DataTable = Nothing
            ' HAVING tests each MRP's own SaleQty, so an MRP whose batches are all sold out is
            ' not counted.
            CountDifferentMREP = oSQL.Run.GetValue("SELECT count(*) as CountDifferentMREP FROM (SELECT mrpall FROM BatchStockDetails WHERE ItemID = " & tmpItemID.ToString & "
                                                                    GROUP BY mrpall
                                                                    having SUM(SaleQty)>0) AS m")

        Catch ex As Exception

        End Try
        Try
            ' Items at index 0 and 2 of this list are read back after the call as a success flag
            ' and a message. The parameters added below are appended after any entries
            ' MkParam3Collection creates, so they do not move those indices.
            Dim myparam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim param0 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID,
                                                                                ParameterDirection.Input)
            Dim param00 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid,
                                                                               ParameterDirection.Input)
            Dim param1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID,
                                                                                ParameterDirection.Input)
            Dim param2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "",
                                                                           ParameterDirection.Input)
            Dim param3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString,
                                                                           ParameterDirection.Input)
            Dim param3a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString,
                                                                           ParameterDirection.Input)
            Dim param4 As SqlClient.SqlParameter
            ' An empty expiry picker sends SQL NULL, so the procedure gets no expiry date rather
            ' than a default date.
            If dtExpDt.IsEmpty = True Then
                param4 = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null,
                                                                    ParameterDirection.Input)

            Else
                param4 = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString,
                                                                    ParameterDirection.Input)
            End If

            ' Quantity and free quantity are passed separately, but the same total-quantity box
            ' feeds @totqty, @totSaleQty and @billqty. For example, 10 bought plus 2 free saved
            ' with a total of 12 stores 12 in all three.
            Dim param5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value,
                                                                           ParameterDirection.Input)
            Dim param6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value,
                                                                           ParameterDirection.Input)
            Dim param7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value,
                                                                           ParameterDirection.Input)
            Dim param7a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value,
                                                                           ParameterDirection.Input)
            ' The item's sale unit from obs1's current row is used for both @SaleUnitID and
            ' @billUnitID, so the line is always billed in its sale unit.
            Dim param7b As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"),
                                                                               ParameterDirection.Input)
            Dim param8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value,
                                                                           ParameterDirection.Input)
            Dim param9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"),
                                                                               ParameterDirection.Input)
            Dim param10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value,
                                                                           ParameterDirection.Input)

            ' @TaxRate is not the tax percent. It receives the net trade rate, the same value
            ' later sent as @NetTradeRate and @PrevRate.
            Dim param10a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value,
                                                                           ParameterDirection.Input)

            Dim param11 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value,
                                                                           ParameterDirection.Input)
            Dim param12 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value,
                                                                            ParameterDirection.Input)
            ' Takes the tax out of a tax-inclusive MRP: MRP × 100 / (100 + tax%). For an MRP of
            ' 118 at 18%, this gives 11800 / 118 = 100.
            Dim param12a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value),
                                                                            ParameterDirection.Input)

            Dim param13 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value,
                                                                           ParameterDirection.Input)
            Dim param14 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value,
                                                                           ParameterDirection.Input)
            Dim param15 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value,
                                                                           ParameterDirection.Input)
            ' @TaxID takes the selected value of the tax combo, while the numeric percent goes
            ' separately in @TaxPercent.
            Dim param18 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue,
                                                                           ParameterDirection.Input)
            ' These two flags come from the sales options, not from this form. They tell the
            ' procedure whether tax is charged after discount and whether it applies to free
            ' quantity.
            Dim param18b As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales,
                                                                        ParameterDirection.Input)
            Dim param18c As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales,
                                                                        ParameterDirection.Input)


            Dim param19 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value,
                                                                             ParameterDirection.Input)
            Dim param20 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value,
                                                                           ParameterDirection.Input)
            Dim param21 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value,
                                                                           ParameterDirection.Input)
            Dim param21a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value,
                                                                           ParameterDirection.Input)
            Dim param21b As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value,
                                                                           ParameterDirection.Input)
            Dim param21c As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value,
                                                                           ParameterDirection.Input)
            Dim param21d As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value,
                                                                           ParameterDirection.Input)


            ' The trade rate is the bill rate as typed; the discounted figure goes in
            ' @NetTradeRate.
            Dim param26 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value,
                                                                           ParameterDirection.Input)
            Dim param26a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value,
                                                                           ParameterDirection.Input)
            Dim param26b As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value,
                                                                           ParameterDirection.Input)


            Dim param27a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value,
                                                                           ParameterDirection.Input)

            Dim param30 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value,
                                                                       ParameterDirection.Input)
            Dim param31 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value,
                                                                           ParameterDirection.Input)
            ' The bin comes from the current row of obsItemLedger, not from a control on this
            ' form.
            Dim param32 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obsItemLedger.Current("BinID"),
                                                                            ParameterDirection.Input)

            ' dr_side is fixed at 0, which matches the dr_side = 0 filter of the grid reload
            ' below, so the saved line appears there.
            Dim param37 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0,
                                                                            ParameterDirection.Input)
            Dim param38 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by,
                                                                            ParameterDirection.Input)
            Dim param39 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0,
                                                                            ParameterDirection.Input)

            Dim param40 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value,
                                                                            ParameterDirection.Input)

            Dim param41 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text,
                                                               System.Data.ParameterDirection.Input)

            Dim MyId As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance,
                                                           System.Data.ParameterDirection.Input)

            ' Every line saved here is marked valid and gets item type 2.
            Dim param42 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1,
                                                     ParameterDirection.Input)
            Dim param43 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2,
                                                     ParameterDirection.Input)
            ' The @Excise parameter carries the hidden discount amount, while @EDamt is always
            ' sent as zero.
            Dim param44 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, TxtHiddenDiscount.Value,
                                                   ParameterDirection.Input)

            Dim param45 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0,
                                                  ParameterDirection.Input)

            ' The distinct-MRP count from the first query goes to the procedure here.
            Dim param46 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, CountDifferentMREP,
                                                 ParameterDirection.Input)

            Dim param47 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value,
                                                 ParameterDirection.Input)

            Dim param48 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value,
                                                 ParameterDirection.Input)

            myparam.Add(param0)
            myparam.Add(param00)
            myparam.Add(param1)
            myparam.Add(param2)
            myparam.Add(param3)
            myparam.Add(param3a)
            myparam.Add(param4)
            myparam.Add(param5)
            myparam.Add(param6)
            myparam.Add(param7)
            myparam.Add(param7a)
            myparam.Add(param7b)
            myparam.Add(param8)
            myparam.Add(param9)
            myparam.Add(param10)
            myparam.Add(param10a)
            myparam.Add(param11)
            myparam.Add(param12)
            myparam.Add(param12a)
            myparam.Add(param13)
            myparam.Add(param14)
            myparam.Add(param15)
            myparam.Add(param18)
            myparam.Add(param18b)
            myparam.Add(param18c)
            myparam.Add(param19)
            myparam.Add(param20)
            myparam.Add(param21)
            myparam.Add(param21a)
            myparam.Add(param21b)
            myparam.Add(param21c)
            myparam.Add(param21d)
            myparam.Add(param26)
            myparam.Add(param26a)
            myparam.Add(param26b)
            myparam.Add(param27a)
            myparam.Add(param30)
            myparam.Add(param31)
            myparam.Add(param32)
            myparam.Add(param37)
            myparam.Add(param38)
            myparam.Add(param39)
            myparam.Add(param40)
            myparam.Add(param41)
            myparam.Add(MyId)
            myparam.Add(param42)
            myparam.Add(param43)
            myparam.Add(param44)
            myparam.Add(param45)
            myparam.Add(param46)
            myparam.Add(param47)
            myparam.Add(param48)

            ' The procedure receives every parameter in the order they were added, after any
            ' entries the collection started with.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", myparam)
            ' A false flag in the first list entry means the procedure did not save the line. Its
            ' message is shown, but the grid refresh and chart updates below still run.
            If CType(myparam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then

                MessageBox.Show(myparam(2).Value.ToString)

            End If
            ' Reloads only this journal's lines with dr_side 0, ordered by hID. The GUID is
            ' formatted through oLIB.Strings.ToSave because it is joined into the SQL text.
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
            ' Moves the grid to its last row, which holds the highest hID in this ordering.
            DataGridView1.GoRowBottom()

            ' The three chart updates run only after the grid reload, and only when no exception
            ' has been thrown earlier in this Try.
            InsertUpdateTradeDiscChart()

            InsertUpdateItemDiscChart()

            InsertUpdateHiddenDiscChart()

            ' Focus goes back to the Add button so the next line can be entered straight away.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Any failure from building a parameter, running the procedure or reloading is shown
            ' here, and the rest of the block is skipped. For example, a tax percent of -100
            ' divides by zero on the MRP line, and the procedure is never called.
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a record is opened for editing. It can cancel the edit and, when it goes ahead,
    ''' records the current values that later steps compare against.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit

        Try
            ' The navigator is refreshed first, so the record count and current row checked below
            ' reflect the latest data.
            RecNavigator1.DeRefresh()

            ' With no rows there is nothing to edit. Setting e.Cancel stops the edit from going
            ' ahead.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            Else
                ' The item ID set here is the one the save handler uses in the MRP count and in
                ' @ItemID.
                tmpItemID = obs.Current("itemid")
                ' The billed quantity, gross profit and net total are snapshotted before any
                ' change is made, so the values before the edit stay available after the form is
                ' altered.
                StockBeforeEdit = obs.Current("billqty")
                lnGrossProfitBeforeEdit = txtGrossProfit.Value
                lnTotNetAmountBeforeEdit = txtTotNet.Value

                ' The referance is looked up from ItemTran by the current row's hID. It fills
                ' myReferance, which the save handler passes as @referance.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try


    End Sub

End Class
End Namespace
