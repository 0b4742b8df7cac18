' Turns a manufactured item chosen from a list into item lines on the current journal, one line
' per component, each booked against a single batch of stock. The fill button works in two phases:
' it first reads the components, item settings, batch and last purchase rate into a staged
' in-memory table, and only when every component has been staged does it call the insert procedure
' for each row. Both phases use the form's `_myJournalID` and `_myHguid`, and the grid is then
' reloaded from the ledger view by that GUID. The key handler on the extra-discount box turns a
' percentage typed there into an amount.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports HisabSys
Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

#Region "Module Level Variables"


#End Region

#Region "Cutom keyDown Handling"

#End Region

#Region "Form Level Validation"


#End Region


#Region "Button Click Handling"

#End Region

#Region "Voucher Totals"

#End Region

    ''' <summary>
    ''' Builds the staged table first and inserts afterwards, so an error or a stock shortage in the
    ''' first phase ends the method before any row reaches the database.
    ''' </summary>
    Private Sub btnFillItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillItems.Click
        Dim dtItems As New DataTable
        Dim newRow As DataRow
        Dim dtComponents As New DataTable
        dtComponents.Clear()
        Dim frmList As New frmManufactItemList
        ' The dialog is modal, so the chosen item is read only after the user closes the list.
        frmList.ShowDialog()
        frmList.Dispose()
        Try
            ' A choice of zero or below leaves `dtComponents` empty, so nothing is staged or
            ' inserted, yet the grid is still reloaded from the journal at the end. A choice that
            ' cannot be turned into a number throws here and is shown by the Catch below.
            If CDbl(frmList.myChoice) > 0 Then
                ' Returns one row per component of the chosen master item, with the child item's
                ' trimmed name, its quantity per master item and its ID.
                dtComponents = DataMaster.oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID" & vbCrLf & "                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & frmList.myChoice.ToString(), eConnString.BussinessOrData, -100)
            End If
            ' Staging columns that hold one prospective journal line per component; the insert
            ' loop below reads them by these names.
            dtItems.Columns.Add("ItemName", GetType(String))
            dtItems.Columns.Add("JournalID", GetType(Integer))
            dtItems.Columns.Add("JournalGUID", GetType(String))
            dtItems.Columns.Add("ItemID", GetType(Integer))
            dtItems.Columns.Add("qty", GetType(Decimal))
            dtItems.Columns.Add("SaleUnitID", GetType(Integer))
            dtItems.Columns.Add("TaxID", GetType(Integer))
            dtItems.Columns.Add("TaxPercent", GetType(Decimal))
            dtItems.Columns.Add("referance", GetType(String))
            dtItems.Columns.Add("batch", GetType(String))
            ' Despite the name, this column is filled from the batch's TradeRate, and the insert
            ' loop uses it as the bill, trade and net trade rate.
            dtItems.Columns.Add("TaxRate", GetType(Decimal))
            dtItems.Columns.Add("MRP", GetType(Decimal))
            dtItems.Columns.Add("TaxAmt", GetType(Decimal))
            dtItems.Columns.Add("Prate", GetType(Decimal))
            ' Each component becomes one staged row, and rows are added in the order the component
            ' query returns them.
            For Each compRow As DataRow In dtComponents.Rows
                newRow = dtItems.NewRow()
                newRow("ItemName") = compRow("nm").ToString().Trim()
                newRow("JournalID") = _myJournalID
                newRow("JournalGUID") = _myHguid
                newRow("ItemID") = compRow("ChildItemHID")
                newRow("qty") = compRow("qty")
                ' `obs1` is bound again for each component, so its `Current` row always belongs to
                ' the component being staged.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & compRow("ChildItemHID").ToString(), -100)
                ' When the item has no row in ItemsList, SaleUnitID, TaxID and TaxPercent stay
                ' empty and TaxAmt is not set below.
                If obs1.Count > 0 Then
                    newRow("SaleUnitID") = obs1.Current("SaleUnitID")
                    newRow("TaxID") = obs1.Current("TaxID")
                    newRow("TaxPercent") = obs1.Current("taxpercent")
                End If
                ' Only batches with SaleQty above zero are considered, earliest ExpDt first, and
                ' only the top one is taken. The whole component quantity is booked to that single
                ' batch, so it must cover it.
                Using dtBatch As DataTable = DataMaster.oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & compRow("ChildItemHID").ToString() & " ORDER BY ExpDt", -100)
                    ' A component with no batch having SaleQty above zero, or whose earliest batch
                    ' holds less than the component quantity, stops the whole fill with a message.
                    If dtBatch.Rows.Count > 0 AndAlso dtBatch.Rows(0)("SaleQty") >= compRow("qty") Then
                        newRow("referance") = dtBatch.Rows(0)("referance").ToString()
                        newRow("batch") = dtBatch.Rows(0)("batch").ToString()
                        newRow("TaxRate") = dtBatch.Rows(0)("TradeRate").ToString()
                        newRow("MRP") = dtBatch.Rows(0)("mrpall").ToString()
                        If obs1.Count > 0 Then
                            ' Tax on the trade value at the item's percentage; for example
                            ' TradeRate 50, qty 4 and taxpercent 12 give 50 × 4 × 12 / 100 = 24.
                            newRow("TaxAmt") = dtBatch.Rows(0)("TradeRate") * compRow("qty") * obs1.Current("taxpercent") / 100
                        End If
                        ' Looks up the latest debit-side ledger line for this batch reference and
                        ' item, by journal date, to take its purchase rate.
                        Using dtLedger As DataTable = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(dtBatch.Rows(0)("referance").ToString()) & " AND itemID =" & compRow("ChildItemHID").ToString() & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                            ' With no such ledger line, Prate is left empty for this row.
                            If dtLedger.Rows.Count > 0 Then
                                newRow("Prate") = dtLedger.Rows(0)("Prate").ToString()
                            End If
                        End Using
                    Else
                        MessageBox.Show("Adiquote stock not available for " & compRow("nm").ToString().Trim())
                        ' Leaves the method before the insert loop, so components staged earlier
                        ' are dropped too.
                        Exit Sub
                    End If
                End Using
                ' A row is added only after its batch check has passed.
                dtItems.Rows.Add(newRow)
            Next
        Catch ex As Exception
            ' After an error in the lookups, the error is shown and nothing staged is inserted.
            HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try
        ' Each staged row is inserted on its own; a failure shows its error, and the loop goes on
        ' with the next row, so some rows may be saved and others not.
        For Each itemRow As DataRow In dtItems.Rows
            Try
                ' Parameters built below are appended after whatever entries this call puts in the
                ' list; the result is read back by list position after the call.
                Dim prm As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                Dim pJournalID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
                Dim pJournalGUID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
                ' Each row is linked to the form's journal by both its ID and its GUID, and the
                ' GUID is what the grid reload below filters on.
                Dim pItemID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, itemRow("ItemID"), ParameterDirection.Input)
                Dim pBarcodeID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
                Dim pBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, itemRow("batch").ToString(), ParameterDirection.Input)
                Dim pMyBatch As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, itemRow("batch").ToString(), ParameterDirection.Input)
                ' No expiry date is sent; the batch's ExpDt only decided which batch was picked.
                Dim pExpDt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
                Dim pQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, itemRow("qty"), ParameterDirection.Input)
                Dim pFreeQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
                ' The component quantity is sent as quantity, total quantity, sale quantity and
                ' bill quantity alike, because free quantity is always zero here.
                Dim pTotQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, itemRow("qty"), ParameterDirection.Input)
                Dim pTotSaleQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, itemRow("qty"), ParameterDirection.Input)
                Dim pSaleUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, itemRow("SaleUnitID"), ParameterDirection.Input)
                Dim pBillQty As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, itemRow("qty"), ParameterDirection.Input)
                Dim pBillUnitID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, itemRow("SaleUnitID"), ParameterDirection.Input)
                Dim pBillRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, itemRow("TaxRate"), ParameterDirection.Input)
                Dim pTaxRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, itemRow("TaxRate"), ParameterDirection.Input)
                Dim pPRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, itemRow("Prate"), ParameterDirection.Input)
                Dim pMrpAll As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, itemRow("MRP"), ParameterDirection.Input)
                ' Takes tax out of the MRP; for example MRP 112 at 12 percent gives 112 × 100 /
                ' 112 = 100.
                Dim pMrpBeforeTax As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, itemRow("MRP") * 100 / (100 + itemRow("TaxPercent")), ParameterDirection.Input)
                Dim pIDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTradeDiscPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pSplDiscAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTaxID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, itemRow("TaxID"), ParameterDirection.Input)
                ' Both tax flags come from the sales options of ModuleMain1, not from the staged
                ' row.
                Dim pTaxAfterDisc As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
                Dim pTaxOnFree As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
                Dim pTaxPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, itemRow("TaxPercent"), ParameterDirection.Input)
                Dim pTaxAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, itemRow("TaxAmt"), ParameterDirection.Input)
                Dim pCstRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                ' Gross and taxable amounts are both rate × qty, because every discount sent is
                ' zero; for example 50 × 4 = 200.
                Dim pGrossAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, itemRow("TaxRate") * itemRow("qty"), ParameterDirection.Input)
                Dim pNCCDPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pNCCDAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pCessPercent As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, itemRow("TaxRate"), ParameterDirection.Input)
                Dim pNetTradeRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, itemRow("TaxRate"), ParameterDirection.Input)
                ' The trade rate with tax added; for example 50 at 12 percent gives 50 × 112 / 100
                ' = 56.
                Dim pNetRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, itemRow("TaxRate") * (100 + itemRow("TaxPercent")) / 100, ParameterDirection.Input)
                Dim pPrevRate As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, itemRow("TaxRate"), ParameterDirection.Input)
                Dim pTaxableAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, itemRow("TaxRate") * itemRow("qty"), ParameterDirection.Input)
                ' The taxable amount plus the staged tax; with the figures above, 200 + 24 = 224.
                Dim pNetAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, itemRow("TaxRate") * itemRow("qty") + itemRow("TaxAmt"), ParameterDirection.Input)
                ' Bin, side, memo, item type and the zeroed rates below are fixed values, the same
                ' for every inserted row.
                Dim pBinID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
                Dim pDrSide As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
                Dim pCreateUser As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
                Dim pIsMemo As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
                Dim pCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pRemarks As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
                Dim pReferance As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, itemRow("referance").ToString(), ParameterDirection.Input)
                Dim pIsValid As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
                Dim pItemType As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
                Dim pExcise As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pEDAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim pMultiMRP As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input)
                ' The additional cess values are read from the form's boxes as they stand, and
                ' each component row gets the same values.
                Dim pAddlCessRt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
                Dim pAddlCessAmt As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)
                prm.Add(pJournalID)
                prm.Add(pJournalGUID)
                prm.Add(pItemID)
                prm.Add(pBarcodeID)
                prm.Add(pBatch)
                prm.Add(pMyBatch)
                prm.Add(pExpDt)
                prm.Add(pQty)
                prm.Add(pFreeQty)
                prm.Add(pTotQty)
                prm.Add(pTotSaleQty)
                prm.Add(pSaleUnitID)
                prm.Add(pBillQty)
                prm.Add(pBillUnitID)
                prm.Add(pBillRate)
                prm.Add(pTaxRate)
                prm.Add(pPRate)
                prm.Add(pMrpAll)
                prm.Add(pMrpBeforeTax)
                prm.Add(pIDiscPercent)
                prm.Add(pTradeDiscPercent)
                prm.Add(pSplDiscAmt)
                prm.Add(pTaxID)
                prm.Add(pTaxAfterDisc)
                prm.Add(pTaxOnFree)
                prm.Add(pTaxPercent)
                prm.Add(pTaxAmt)
                prm.Add(pCstRt)
                prm.Add(pGrossAmt)
                prm.Add(pNCCDPercent)
                prm.Add(pNCCDAmt)
                prm.Add(pCessPercent)
                prm.Add(pTradeRate)
                prm.Add(pNetTradeRate)
                prm.Add(pNetRate)
                prm.Add(pPrevRate)
                prm.Add(pTaxableAmt)
                prm.Add(pNetAmt)
                prm.Add(pBinID)
                prm.Add(pDrSide)
                prm.Add(pCreateUser)
                prm.Add(pIsMemo)
                prm.Add(pCessAmt)
                prm.Add(pRemarks)
                prm.Add(pReferance)
                prm.Add(pIsValid)
                prm.Add(pItemType)
                prm.Add(pExcise)
                prm.Add(pEDAmt)
                prm.Add(pMultiMRP)
                prm.Add(pAddlCessRt)
                prm.Add(pAddlCessAmt)
                ' Runs the insert procedure on the business connection with the full list built
                ' above.
                DataMaster.oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, prm, -100)
                ' The first list entry is read as a success flag; when it is false, the value of
                ' the third entry is shown as the message for this row.
                If CType(prm(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                    MessageBox.Show(prm(2).Value.ToString())
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        Next
        ' Reloads every line of this journal, inserted here or earlier, ordered by hID, so the
        ' newest rows come last.
        DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
        ' Moves the navigator and the grid to the last row, then sends focus to the Add button for
        ' the next entry.
        RecNavigator1.GotoBottom()
        DataGridView1.GoRowBottom()
        btnAdd.Select()
        btnAdd.Focus()
    End Sub
    ''' <summary>
    ''' Pressing N in the extra-discount box converts the percentage typed there into an amount of
    ''' the taxable value; other keys are left alone.
    ''' </summary>
    Private Sub TxtExtraDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtExtraDiscount.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                ' Focus moves to the bill rate box before the box's text is replaced with the
                ' amount.
                txtBillRate.Focus()
                ' For example, a taxable amount of 500 and 10 typed in the box give 500 × 10 ×
                ' 0.01 = 50, which replaces the 10.
                TxtExtraDiscount.Text = TxtTaxableAmt.Value * TxtExtraDiscount.Value * 0.01
                ' `koto` runs only after the discount box holds the amount, not the percentage.
                koto()
            End If

        Catch ex As Exception
            ' An error from the conversion or from `koto` is shown, and the key press is not
            ' handled any further here.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
