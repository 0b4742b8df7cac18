' Explodes a chosen composite (manufactured) item into its component items and posts each
' component as a line of the current journal. The handler runs in three stages. It first gathers
' all component rows into an in-memory table, pulling unit and tax data from ItemsList, a batch
' from BatchStockDetails and a purchase rate from the ledger. It then inserts each gathered row
' through usp_InsertItemTran. Finally it reloads the grid for the journal identified by _myHguid.
' A separate key handler turns an extra-discount percentage into an amount.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports System.Data.SqlClient
Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits oFormBase

    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Dim myCompositeItems As New DataTable
        Dim myRow As DataRow
        Dim dtExpand As New DataTable
        dtExpand.Clear()
        ' The list dialog is modal, so myChoice is only read after the user closes it.
        Dim c As New frmManufactItemList
        c.ShowDialog()
        c.Dispose()
        Try
            ' Only a positive choice runs the component lookup. Otherwise dtExpand stays empty,
            ' nothing is gathered or inserted, and only the grid refresh at the end runs.
            If c.myChoice > 0 Then
                ' Each CompositeItems row for the master item yields one component with its
                ' trimmed name, its quantity and its child item id.
                dtExpand = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & c.myChoice.ToString, eConnString.BussinessOrData, -100)
            End If

            ' This staging table carries every value the insert loop needs, so no stored procedure
            ' runs until every component has passed the stock check. The TaxRate column is filled
            ' with the batch trade rate, not a percentage.
            myCompositeItems.Columns.Add("ItemName", GetType(String))
            myCompositeItems.Columns.Add("JournalID", GetType(Integer))
            myCompositeItems.Columns.Add("JournalGUID", GetType(String))
            myCompositeItems.Columns.Add("ItemID", GetType(Integer))
            myCompositeItems.Columns.Add("qty", GetType(Decimal))
            myCompositeItems.Columns.Add("SaleUnitID", GetType(Integer))
            myCompositeItems.Columns.Add("TaxID", GetType(Integer))
            myCompositeItems.Columns.Add("TaxPercent", GetType(Decimal))
            myCompositeItems.Columns.Add("referance", GetType(String))
            myCompositeItems.Columns.Add("batch", GetType(String))
            myCompositeItems.Columns.Add("TaxRate", GetType(Decimal))
            myCompositeItems.Columns.Add("MRP", GetType(Decimal))
            myCompositeItems.Columns.Add("TaxAmt", GetType(Decimal))
            myCompositeItems.Columns.Add("Prate", GetType(Decimal))
            For Each r As DataRow In dtExpand.Rows
                myRow = myCompositeItems.NewRow
                myRow("ItemName") = r("nm").ToString.Trim()
                ' Every component is tagged with the journal id and GUID held by the form, which
                ' is how the final grid query finds these lines again.
                myRow("JournalID") = _myJournalID
                myRow("JournalGUID") = _myHguid
                myRow("ItemID") = r("ChildItemHID")
                myRow("qty") = r("qty")
                ' obs1 is re-pointed at the ItemsList row of each child item. When no row exists,
                ' SaleUnitID, TaxID and TaxPercent stay DBNull in the staged row.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & r("ChildItemHID").ToString, -100)
                If obs1.Count > 0 Then
                    myRow("SaleUnitID") = obs1.Current("SaleUnitID")
                    myRow("TaxID") = obs1.Current("TaxID")
                    myRow("TaxPercent") = obs1.Current("taxpercent")
                End If
                ' Takes only the earliest-expiring batch that still has SaleQty above zero, and
                ' the whole component quantity is booked to that one batch, so it must cover it.
                Using rstock As DataTable = oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & r("ChildItemHID").ToString & " ORDER BY ExpDt", -100)
                    ' A missing batch or a short batch ends the handler before any insert, so a
                    ' composite is posted either in full or not at all at this stage.
                    If rstock.Rows.Count > 0 AndAlso rstock.Rows(0).Item("SaleQty") >= r("qty") Then
                        myRow("referance") = rstock.Rows(0).Item("referance").ToString
                        myRow("batch") = rstock.Rows(0).Item("batch").ToString
                        myRow("TaxRate") = rstock.Rows(0).Item("TradeRate").ToString
                        myRow("MRP") = rstock.Rows(0).Item("mrpall").ToString
                        ' Example: a trade rate of 50, a quantity of 4 and a tax percent of 12
                        ' give 50 × 4 × 12 / 100 = 24.
                        myRow("TaxAmt") = rstock.Rows(0).Item("TradeRate") * r("qty") * obs1.Current("taxpercent") / 100
                        ' The most recent dr_side=1 ledger row with the same batch reference and
                        ' item supplies Prate. When there is none, Prate stays DBNull and is
                        ' passed on as such.
                        Using rstock2 As DataTable = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(rstock.Rows(0).Item("referance").ToString) & " AND itemID =" & r("ChildItemHID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                            If rstock2.Rows.Count > 0 Then
                                myRow("Prate") = rstock2.Rows(0).Item("Prate").ToString
                            End If
                        End Using
                    Else
                        ' The message names the first component that fails. Components before it
                        ' have been staged but are discarded when the handler exits.
                        MessageBox.Show("Adiquote stock not available for" & " " & r("nm").ToString.Trim)
                        Exit Sub
                    End If
                End Using
                myCompositeItems.Rows.Add(myRow)
            Next
        Catch ex As Exception
            ' Any exception while gathering also leaves the handler before the insert loop, so
            ' nothing is written.
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
        For Each rr As DataRow In myCompositeItems.Rows
            ' Each component has its own Try, so an exception on one line is shown and the loop
            ' goes on with the remaining components. Lines already inserted stay in place.
            Try

                ' A fresh parameter list is built for each row, because the procedure's output
                ' values are read back from this same list after the call.
                Dim pms As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim JournalIDParam As SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
                Dim journalGUIDParam As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
                Dim ItemIDParam As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, rr("ItemID"), ParameterDirection.Input)
                ' The barcode is blank and the expiry is null. The batch goes out twice, once as
                ' NVarChar under @batch and once as VarChar under @mybatch.
                Dim barcodeIDParam As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
                Dim batchParam As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, rr("batch").ToString, ParameterDirection.Input)
                Dim mybatchParam As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, rr("batch").ToString, ParameterDirection.Input)
                Dim expdtParam As SqlParameter = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)

                ' Free quantity is zero, so qty, totqty, totSaleQty and billqty all carry the same
                ' component quantity, and the bill unit equals the sale unit.
                Dim qtyParam As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, rr("qty"), ParameterDirection.Input)
                Dim freeqtyParam As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim totqtyParam As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, rr("qty"), ParameterDirection.Input)
                Dim totSaleQtyParam As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, rr("qty"), ParameterDirection.Input)
                Dim SaleUnitIDParam As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, rr("SaleUnitID"), ParameterDirection.Input)
                Dim billqtyParam As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, rr("qty"), ParameterDirection.Input)
                Dim billUnitIDParam As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, rr("SaleUnitID"), ParameterDirection.Input)
                Dim billRateParam As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, rr("TaxRate"), ParameterDirection.Input)
                Dim TaxRateParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, rr("TaxRate"), ParameterDirection.Input)
                Dim prateParam As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, rr("Prate"), ParameterDirection.Input)
                Dim mrpallParam As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, rr("MRP"), ParameterDirection.Input)
                ' The MRP has the tax stripped out. Example: an MRP of 118 with 18 percent tax
                ' gives 118 × 100 / 118 = 100.
                Dim mrpbeforetaxParam As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, rr("MRP") * 100 / (100 + rr("TaxPercent")), ParameterDirection.Input)

                ' All discounts are zero, which is why the gross amount and the taxable amount
                ' below are both the plain rate times the quantity.
                Dim idiscPercentParam As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim TradeDiscPercentParam As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim SplDiscAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim TaxIDParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, rr("TaxID"), ParameterDirection.Input)
                ' These two flags come from the sales options in oOPTION1 rather than from the
                ' row.
                Dim TaxAfterDiscParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
                Dim TaxonFreeParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
                Dim TaxPercentParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, rr("TaxPercent"), ParameterDirection.Input)
                Dim TaxAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, rr("TaxAmt"), ParameterDirection.Input)

                Dim cst_rtParam As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim gross_amtParam As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, rr("TaxRate") * rr("qty"), ParameterDirection.Input)

                Dim NCCDPercentParam As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim NCCDAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim CessPercentParam As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim TradeRateParam As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, rr("TaxRate"), ParameterDirection.Input)
                Dim NetTradeRateParam As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, rr("TaxRate"), ParameterDirection.Input)
                ' The net rate is the trade rate plus its tax. Example: 50 + 50 × 12 / 100 = 56.
                Dim NetRateParam As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, rr("TaxRate") + rr("TaxRate") * rr("TaxPercent") / 100, ParameterDirection.Input)
                Dim PrevRateParam As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, rr("TaxRate"), ParameterDirection.Input)
                Dim TaxableAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, rr("TaxRate") * rr("qty"), ParameterDirection.Input)
                ' The net amount is the taxable amount plus the staged tax amount. With the
                ' example above, 50 × 4 + 24 = 224.
                Dim NetAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, (rr("TaxRate") * rr("qty")) + rr("TaxAmt"), ParameterDirection.Input)
                Dim BinIDParam As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
                ' Lines are written with dr_side 0, the opposite of the dr_side=1 rows read
                ' earlier to find Prate.
                Dim dr_sideParam As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
                Dim create_userParam As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by, ParameterDirection.Input)
                Dim is_memoParam As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
                Dim CessAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim remarksParam As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
                Dim referanceParam As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, rr("referance").ToString, ParameterDirection.Input)
                Dim isvalidParam As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
                Dim itemtypeParam As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
                Dim ExciseParam As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim EDamtParam As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim MultiMRPParam As SqlParameter = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input)

                ' The additional cess rate and amount are read from the form's textboxes, so every
                ' component line gets the same values.
                Dim AddlCessRtParam As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
                Dim AddlCessAmtParam As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

                pms.Add(JournalIDParam)
                pms.Add(journalGUIDParam)
                pms.Add(ItemIDParam)
                pms.Add(barcodeIDParam)
                pms.Add(batchParam)
                pms.Add(mybatchParam)
                pms.Add(expdtParam)
                pms.Add(qtyParam)
                pms.Add(freeqtyParam)

                pms.Add(totqtyParam)
                pms.Add(totSaleQtyParam)
                pms.Add(SaleUnitIDParam)
                pms.Add(billqtyParam)
                pms.Add(billUnitIDParam)
                pms.Add(billRateParam)
                pms.Add(TaxRateParam)
                pms.Add(prateParam)
                pms.Add(mrpallParam)
                pms.Add(mrpbeforetaxParam)

                pms.Add(idiscPercentParam)
                pms.Add(TradeDiscPercentParam)
                pms.Add(SplDiscAmtParam)
                pms.Add(TaxIDParam)
                pms.Add(TaxAfterDiscParam)
                pms.Add(TaxonFreeParam)
                pms.Add(TaxPercentParam)
                pms.Add(TaxAmtParam)
                pms.Add(cst_rtParam)
                pms.Add(gross_amtParam)

                pms.Add(NCCDPercentParam)
                pms.Add(NCCDAmtParam)
                pms.Add(CessPercentParam)
                pms.Add(TradeRateParam)
                pms.Add(NetTradeRateParam)
                pms.Add(NetRateParam)
                pms.Add(PrevRateParam)
                pms.Add(TaxableAmtParam)
                pms.Add(NetAmtParam)
                pms.Add(BinIDParam)

                pms.Add(dr_sideParam)
                pms.Add(create_userParam)
                pms.Add(is_memoParam)
                pms.Add(CessAmtParam)
                pms.Add(remarksParam)
                pms.Add(referanceParam)
                pms.Add(isvalidParam)
                pms.Add(itemtypeParam)
                pms.Add(ExciseParam)
                pms.Add(EDamtParam)
                pms.Add(MultiMRPParam)
                pms.Add(AddlCessRtParam)
                pms.Add(AddlCessAmtParam)

                ' The procedure runs with the whole list, so any output parameters are written
                ' back into the entries of pms.
                oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, pms, -100)

                ' After the call, pms(0) is read as a boolean result. When it is false, the value
                ' of pms(2) is shown and the loop moves on to the next component.
                If CType(pms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(pms(2).Value.ToString)
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        Next
        ' The grid is reloaded with every line of this journal GUID, ordered by hID, so newly
        ' inserted lines fall at the bottom, where the navigator and grid are then moved.
        DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
        RecNavigator1.GotoBottom()
        DataGridView1.GoRowBottom()
        ' Focus returns to the Add button so the user can keep entering lines.
        Me.btnAdd.Select()
        Me.btnAdd.Focus()
    End Sub

    Private Sub TxtExtraDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtExtraDiscount.KeyDown
        Try
            ' Only the N key triggers the conversion. Focus moves to the bill rate box before the
            ' text is overwritten.
            If e.KeyCode = Keys.N Then
                txtBillRate.Focus()
                ' The entered value is treated as a percentage of the taxable amount and replaced
                ' by the amount. Example: a taxable amount of 1000 with 5 entered gives 1000 × 5 ×
                ' 0.01 = 50. Pressing N again would treat 50 as a percentage.
                TxtExtraDiscount.Text = Convert.ToDouble(TxtTaxableAmt.Value * TxtExtraDiscount.Value) * 0.01
                ' koto runs only after the discount box holds the converted amount.
                koto()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
