' Expands a master item picked in a dialog into its child items, adds each one to the current
' journal as a sale line, and converts an extra-discount percentage into an amount. The button
' handler works in two passes. The first pass builds a staging DataTable, one row per child,
' pricing each row from that child's earliest-expiring batch that has stock. The second pass sends
' each staged row to usp_InsertItemTran under _myJournalID and _myHguid, then reloads the grid
' from the ledger view for that journal. The key handler rewrites the discount box and calls koto.
Imports System.Data.SqlTypes
Imports HisabGST.HisabError.clsCommon

Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB.Utility
Imports HisabSys.oLIB.Validation
Imports HisabSys.DataMaster
Imports HisabSys.AEM
Imports HisabSys.Controls

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Dim oDT As New DataTable
        Dim orw As DataRow
        Dim oComposit As New DataTable
        oComposit.Clear()
        ' The dialog is modal, so myChoice is read only after it closes. myChoice is used below as
        ' MasterItemHID, and a value of zero or less means no master item was chosen.
        Dim myNewFrm As New frmManufactItemList
        myNewFrm.ShowDialog()
        myNewFrm.Dispose()

        Try

            ' When no master item is chosen, oComposit keeps no rows, both loops do nothing, and
            ' only the grid reload at the end runs.
            If myNewFrm.myChoice > 0 Then
                ' Each result row is one child of the master item, with its trimmed name, its
                ' quantity in the composite and its item id. The id is appended as integer text.
                oComposit = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & myNewFrm.myChoice.ToString, eConnString.BussinessOrData)

            End If

            ' The staging table holds only local values. Nothing reaches the database until the
            ' second loop. The "TaxRate" column is filled with the batch's TradeRate, and the
            ' insert uses it as bill, trade, net-trade and previous rate.
            oDT.Columns.Add("ItemName", GetType(String))
            oDT.Columns.Add("JournalID", GetType(Integer))
            oDT.Columns.Add("JournalGUID", GetType(String))
            oDT.Columns.Add("ItemID", GetType(Integer))
            oDT.Columns.Add("qty", GetType(Decimal))
            oDT.Columns.Add("SaleUnitID", GetType(Integer))
            oDT.Columns.Add("TaxID", GetType(Integer))
            oDT.Columns.Add("TaxPercent", GetType(Decimal))
            oDT.Columns.Add("referance", GetType(String))
            oDT.Columns.Add("batch", GetType(String))
            oDT.Columns.Add("TaxRate", GetType(Decimal))
            oDT.Columns.Add("MRP", GetType(Decimal))
            oDT.Columns.Add("TaxAmt", GetType(Decimal))
            oDT.Columns.Add("Prate", GetType(Decimal))

            ' Rows are staged in the order the composite query returns them. If any child later
            ' fails the stock check, the handler exits and none of the staged rows are inserted.
            For Each ButorNot As DataRow In oComposit.Rows
                orw = oDT.NewRow
                orw("ItemName") = ButorNot("nm").ToString.Trim
                orw("JournalID") = _myJournalID
                orw("JournalGUID") = _myHguid
                orw("ItemID") = ButorNot("ChildItemHID")
                orw("qty") = ButorNot("qty")
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & ButorNot("ChildItemHID").ToString)

                ' With no ItemsList row, SaleUnitID, TaxID and TaxPercent stay DBNull in the
                ' staging row.
                If obs1.Count > 0 Then
                    orw("SaleUnitID") = obs1.Current("SaleUnitID")
                    orw("TaxID") = obs1.Current("TaxID")
                    orw("TaxPercent") = obs1.Current("taxpercent")
                End If

                ' TOP(1) ordered by ExpDt with SaleQty>0 takes the single earliest-expiring batch
                ' that has stock. Its SaleQty is compared with the component quantity below.
                Using BatchStock As DataTable = oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & ButorNot("ChildItemHID").ToString & " ORDER BY ExpDt")
                    ' Only that one batch is tested. If its SaleQty is below the component
                    ' quantity, the whole operation stops, even when later-expiring batches would
                    ' cover the rest.
                    If BatchStock.Rows.Count > 0 AndAlso BatchStock.Rows(0)("SaleQty") >= ButorNot("qty") Then
                        orw("referance") = BatchStock.Rows(0)("referance").ToString
                        orw("batch") = BatchStock.Rows(0)("batch").ToString
                        orw("TaxRate") = BatchStock.Rows(0)("TradeRate").ToString
                        orw("MRP") = BatchStock.Rows(0)("mrpall").ToString
                        ' TaxAmt is trade rate times quantity times tax percent over 100. For
                        ' example, rate 50, quantity 2 and 18 percent give 50*2*18/100 = 18.
                        orw("TaxAmt") = ((BatchStock.Rows(0)("TradeRate") * ButorNot("qty")) * obs1.Current("taxpercent")) / 100

                        ' Takes the latest journal_dt ledger entry with dr_side 1 for the same
                        ' batch reference and item, and reads its purchase rate. The new rows
                        ' below are inserted with dr_side 0.
                        Using PurTranTab As DataTable = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & ToSave(BatchStock.Rows(0)("referance").ToString) & " AND itemID =" & ButorNot("ChildItemHID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData)
                            If PurTranTab.Rows.Count > 0 Then
                                ' When no such entry exists, Prate stays DBNull in the staging
                                ' row.
                                orw("Prate") = PurTranTab.Rows(0)("Prate").ToString
                            End If
                        End Using
                    Else
                        ' Exit Sub leaves the method here, so the insert loop and the grid reload
                        ' are both skipped for this click.
                        MessageBox.Show("Adiquote stock not available for " & ButorNot("nm").ToString.Trim)
                        Exit Sub
                    End If
                End Using

                ' A row is added only after it passes the stock check. If an exception is raised
                ' mid-loop, the rows added so far are still inserted by the loop below.
                oDT.Rows.Add(orw)
            Next

        Catch ex As Exception
            Call ShowError(ex)
        End Try

        ' Each staged row is inserted by its own stored-procedure call. A failure on one row is
        ' reported by ShowError, and the loop carries on with the next row.
        For Each dr As DataRow In oDT.Rows
            Try
                Dim myParams = oSQL.Paramertic.MkParam3Collection(100)
                Dim pJournalID = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
                Dim pjournalGUID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
                Dim pItemID = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, dr("ItemID"), ParameterDirection.Input)
                Dim pbarcodeID = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
                Dim pbatch = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, dr("batch").ToString, ParameterDirection.Input)
                Dim pmybatch = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, dr("batch").ToString, ParameterDirection.Input)
                ' The expiry date is always sent as SQL null, even though ExpDt was read from the
                ' batch.
                Dim pExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
                Dim pqty = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, dr("qty"), ParameterDirection.Input)
                Dim pfreeqty = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
                ' Free quantity is zero, so total, total sale and bill quantities all equal the
                ' staged quantity.
                Dim ptotqty = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, dr("qty"), ParameterDirection.Input)
                Dim ptotSaleQty = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, dr("qty"), ParameterDirection.Input)
                Dim pSaleUnitID = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, dr("SaleUnitID"), ParameterDirection.Input)
                Dim pbillqty = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, dr("qty"), ParameterDirection.Input)
                Dim pbillUnitID = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, dr("SaleUnitID"), ParameterDirection.Input)
                Dim pbillRate = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, dr("TaxRate"), ParameterDirection.Input)
                Dim pTradeRate = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, dr("TaxRate"), ParameterDirection.Input)
                Dim prate = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, dr("Prate"), ParameterDirection.Input)
                Dim pmrpall = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, dr("MRP"), ParameterDirection.Input)
                ' This strips tax out of the MRP. For example, MRP 118 with TaxPercent 18 gives
                ' 118*100/118 = 100.
                Dim pmrpbeforetax = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (dr("MRP") * 100) / (100 + dr("TaxPercent")), ParameterDirection.Input)
                Dim pidiscPercent = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTradeDiscPercent = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pSplDiscAmt = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTaxID = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, dr("TaxID"), ParameterDirection.Input)
                ' Whether tax is charged after discount or on free quantity comes from the global
                ' sales options, not from the row.
                Dim ptaxafterdisc = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
                Dim ptaxonfree = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
                Dim pTaxPercent = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, dr("TaxPercent"), ParameterDirection.Input)
                Dim pTaxAmt = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, dr("TaxAmt"), ParameterDirection.Input)
                Dim pcst_rt = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                ' Gross and taxable amounts are rate times quantity with no discount applied. For
                ' example, 50*2 = 100.
                Dim pgross_amt = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, dr("TaxRate") * dr("qty"), ParameterDirection.Input)
                Dim pNCCDPercent = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pNCCDAmt = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pCessPercent = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTradeRaat = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, dr("TaxRate"), ParameterDirection.Input)
                Dim pNetTradeRaat = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, dr("TaxRate"), ParameterDirection.Input)
                ' NetRate is the rate plus its tax. For example, 50 + 50*18/100 = 59.
                Dim pNetRate = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, dr("TaxRate") + (dr("TaxRate") * dr("TaxPercent")) / 100, ParameterDirection.Input)
                Dim pPrevRate = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, dr("TaxRate"), ParameterDirection.Input)
                Dim pTaxableAmt = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, dr("TaxRate") * dr("qty"), ParameterDirection.Input)
                ' NetAmt is the taxable amount plus the staged TaxAmt. For example, 100 + 18 =
                ' 118.
                Dim pNetAmt = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, (dr("TaxRate") * dr("qty")) + dr("TaxAmt"), ParameterDirection.Input)
                ' BinID, dr_side, is_memo, isvalid and itemtype are the same fixed values for
                ' every inserted row.
                Dim pBinID = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
                Dim pdr_side = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
                Dim pcreate_user = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by, ParameterDirection.Input)
                Dim pis_memo = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
                Dim pCessAmt = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim premarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
                Dim pReferance = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, dr("referance").ToString, ParameterDirection.Input)
                Dim pisvalid = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
                Dim pitemType = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
                Dim pExcise = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pEDamt = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pMultiMRP = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input)
                ' The additional cess rate and amount are taken from the form's current text
                ' boxes, so every child row gets the same values.
                Dim pAddlCessRt = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
                Dim pAddlCessAmt = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)
                myParams.Add(pJournalID)
                myParams.Add(pjournalGUID)
                myParams.Add(pItemID)
                myParams.Add(pbarcodeID)
                myParams.Add(pbatch)
                myParams.Add(pmybatch)
                myParams.Add(pExpDt)
                myParams.Add(pqty)
                myParams.Add(pfreeqty)
                myParams.Add(ptotqty)
                myParams.Add(ptotSaleQty)
                myParams.Add(pSaleUnitID)
                myParams.Add(pbillqty)
                myParams.Add(pbillUnitID)
                myParams.Add(pbillRate)
                myParams.Add(pTradeRate)
                myParams.Add(prate)
                myParams.Add(pmrpall)
                myParams.Add(pmrpbeforetax)
                myParams.Add(pidiscPercent)
                myParams.Add(pTradeDiscPercent)
                myParams.Add(pSplDiscAmt)
                myParams.Add(pTaxID)
                myParams.Add(ptaxafterdisc)
                myParams.Add(ptaxonfree)
                myParams.Add(pTaxPercent)
                myParams.Add(pTaxAmt)
                myParams.Add(pcst_rt)
                myParams.Add(pgross_amt)
                myParams.Add(pNCCDPercent)
                myParams.Add(pNCCDAmt)
                myParams.Add(pCessPercent)
                myParams.Add(pTradeRaat)
                myParams.Add(pNetTradeRaat)
                myParams.Add(pNetRate)
                myParams.Add(pPrevRate)
                myParams.Add(pTaxableAmt)
                myParams.Add(pNetAmt)
                myParams.Add(pBinID)
                myParams.Add(pdr_side)
                myParams.Add(pcreate_user)
                myParams.Add(pis_memo)
                myParams.Add(pCessAmt)
                myParams.Add(premarks)
                myParams.Add(pReferance)
                myParams.Add(pisvalid)
                myParams.Add(pitemType)
                myParams.Add(pExcise)
                myParams.Add(pEDamt)
                myParams.Add(pMultiMRP)
                myParams.Add(pAddlCessRt)
                myParams.Add(pAddlCessAmt)
                oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, myParams)


                ' After the call, the collection's first entry is read as a SqlBoolean. When it is
                ' False, the third entry's value is shown as a message and no further action is
                ' taken for that row.
                If CType(myParams(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                    MessageBox.Show(myParams(2).Value.ToString)
                Else
                End If

            Catch ex As Exception
                Call ShowError(ex)
            End Try
        Next

        ' The grid is reloaded from the ledger view by journal GUID and ordered by hID. This
        ' includes the rows just inserted, so the grid and navigator can then be moved to the
        ' bottom.
        DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
        RecNavigator1.GotoBottom()
        DataGridView1.GoRowBottom()
        ' Focus returns to the Add button, ready for the next entry.
        btnAdd.Select()
        btnAdd.Focus()


    End Sub

    ''' <summary>
    ''' Only the N key triggers the conversion. Any other key leaves the box as typed.
    ''' </summary>
    Private Sub TxtExtraDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtExtraDiscount.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                txtBillRate.Focus()
                ' The box's value is treated as a percentage of the taxable amount and replaced by
                ' the resulting amount. For example, a taxable amount of 1000 with 5 entered
                ' becomes 50. Pressing N again would treat 50 as a percentage.
                TxtExtraDiscount.Text = (TxtTaxableAmt.Value * TxtExtraDiscount.Value) * 0.01
                ' koto runs after the discount box holds the amount, not the percentage.
                koto()
            End If
        Catch ex As Exception
            Call ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
