' Picks a composite master item in a dialog, reads its child parts with their quantities, and
' prepares one sale line per part with its unit, tax data and stock batch. The batch is the
' earliest-expiring one with stock left, and the purchase rate comes from the latest ledger row
' for that batch reference. All lines are prepared before any is saved, so a stock or lookup
' failure leaves the journal unchanged. Each line is then written through usp_InsertItemTran
' against the journal held in _myJournalID and _myHguid. Finally the grid is reloaded from the
' ledger view for that journal GUID.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Works in two phases: building DtComposit inside one Try, then saving its rows one by one. An
    ''' exception in the first phase ends the handler with nothing written, while a failure in the
    ''' second phase affects only the row being saved.
    ''' </summary>
    Private Sub btnFillItems_Click(sender As Object, e As EventArgs)

        ' DtComposit holds the prepared lines that the save loop reads, and dtCompositeD holds the
        ' raw child rows of the chosen master item.
        Dim DtComposit As New DataTable, dr As DataRow
        Dim dtCompositeD As New DataTable
        'first read main item
        dtCompositeD.Clear()
        Dim myFrm As New frmManufactItemList

        ' ShowDialog blocks until the list closes, and myChoice is read afterwards. When it is 0
        ' or less, no child rows are read, both loops run zero times and only the grid refresh at
        ' the end takes effect.
        myFrm.ShowDialog()
        myFrm.Dispose()
        Try
            If myFrm.myChoice > 0 Then
                ' Returns one row per child part of the chosen master, with the trimmed name, the
                ' quantity per master and the child item ID.
                dtCompositeD = DataMaster.oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & myFrm.myChoice.ToString, eConnString.BussinessOrData, -100)
            End If

            ' Each column here is read by name in the save loop, so a rename must be made in both
            ' places. TaxRate holds the batch trade rate, not a percentage.
            DtComposit.Columns.Add("ItemName", GetType(String))
            DtComposit.Columns.Add("JournalID", GetType(Integer))
            DtComposit.Columns.Add("JournalGUID", GetType(String))
            DtComposit.Columns.Add("ItemID", GetType(Integer))
            DtComposit.Columns.Add("qty", GetType(Decimal))
            DtComposit.Columns.Add("SaleUnitID", GetType(Integer))

            DtComposit.Columns.Add("TaxID", GetType(Integer))
            DtComposit.Columns.Add("TaxPercent", GetType(Decimal))
            DtComposit.Columns.Add("referance", GetType(String))
            DtComposit.Columns.Add("batch", GetType(String))
            DtComposit.Columns.Add("TaxRate", GetType(Decimal))
            DtComposit.Columns.Add("MRP", GetType(Decimal))
            DtComposit.Columns.Add("TaxAmt", GetType(Decimal))
            DtComposit.Columns.Add("Prate", GetType(Decimal))
            For Each r As DataRow In dtCompositeD.Rows
                dr = DtComposit.NewRow
                dr("ItemName") = r("nm").ToString.Trim
                ' Every part is tied to the journal ID and GUID already held by the form.
                dr("JournalID") = _myJournalID
                dr("JournalGUID") = _myHguid
                dr("ItemID") = r("ChildItemHID")
                dr("qty") = r("qty")
                ' Item master data for the child. When no row comes back, SaleUnitID, TaxID and
                ' TaxPercent stay DBNull in the prepared line.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & r("ChildItemHID").ToString, -100)
                If obs1.Count > 0 Then
                    dr("SaleUnitID") = obs1.Current("SaleUnitID")
                    dr("TaxID") = obs1.Current("TaxID")
                    dr("TaxPercent") = obs1.Current("taxpercent")
                End If
                'to calculate batch sequence 
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " &
                                                                   r("ChildItemHID").ToString & " ORDER BY ExpDt", -100)
                    ' Only the single earliest-expiring batch with SaleQty above zero is checked.
                    ' For example, if 5 units are needed and that batch holds 3, the fill stops
                    ' even when later batches have more.
                    If dt.Rows.Count > 0 AndAlso CDec(dt.Rows(0)("SaleQty")) >= CDec(r("qty")) Then
                        dr("referance") = dt.Rows(0)("referance").ToString
                        dr("batch") = dt.Rows(0)("batch").ToString
                        ' The batch trade rate is stored as TaxRate and later feeds billRate,
                        ' TradeRate, NetTradeRate, PrevRate and the amount calculations.
                        dr("TaxRate") = dt.Rows(0)("TradeRate").ToString
                        dr("MRP") = dt.Rows(0)("mrpall").ToString
                        ' Tax for the whole quantity. For example, a trade rate of 50, qty 4 and
                        ' 12 percent give 50 × 4 × 12 / 100 = 24.
                        dr("TaxAmt") = dt.Rows(0)("TradeRate") * r("qty") * obs1.Current("taxpercent") / 100

                        ' The purchase rate is taken from the most recent dr_side=1 ledger row
                        ' with the same batch reference and item. If there is none, Prate stays
                        ' DBNull.
                        Using dtP As DataTable = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(dt.Rows(0)("referance").ToString) &
                                                     " AND itemID =" & r("ChildItemHID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                            If dtP.Rows.Count > 0 Then
                                dr("Prate") = dtP.Rows(0)("Prate").ToString
                            End If
                        End Using

                    Else
                        ' Exit Sub leaves the whole handler, so any lines already prepared are
                        ' dropped and the save loop never runs.
                        MessageBox.Show("Adiquote stock not available for " & r("nm").ToString.Trim)
                        Exit Sub
                    End If
                End Using
                ' A line is added only after it has passed the stock check.
                DtComposit.Rows.Add(dr)
            Next
        Catch ex As Exception
            ' After an error here, the fill ends and none of the parts are saved.
            HisabGST.HisabError.clsCommon.ShowError(ex)
            Exit Sub
        End Try

        'save each item  in trans


        Const proc = "usp_InsertItemTran"
        ' Each row has its own Try, so an error shows a message and the loop moves on. Rows saved
        ' earlier stay in the journal.
        For Each r As DataRow In DtComposit.Rows
            Try
                Dim mySaveParam As List(Of SqlClient.SqlParameter)
                ' The list starts with entries that are read back after the call: position 0 as a
                ' success flag and position 2 as a message.
                mySaveParam = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, r("ItemID"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, r("batch").ToString, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, r("batch").ToString, ParameterDirection.Input))
                ' No expiry date is sent, even though the batch query read ExpDt.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, r("SaleUnitID"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, r("SaleUnitID"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, r("TaxRate"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, r("TaxRate"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, r("Prate"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, r("MRP"), ParameterDirection.Input))

                ' Strips tax out of the MRP. For example, an MRP of 112 at 12 percent gives 112 ×
                ' 100 / 112 = 100.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, r("MRP") * 100 / (100 + r("TaxPercent")), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, r("TaxID"), ParameterDirection.Input))
                ' Both flags come from the global sales options rather than from the item.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, r("TaxPercent"), ParameterDirection.Input))

                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, r("TaxAmt"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                ' Gross amount is rate times qty, so 50 × 4 = 200 in the earlier example.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, r("TaxRate") * r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input))

                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, r("TaxRate"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, r("TaxRate"), ParameterDirection.Input))
                ' TaxAmt is for the whole qty, so it is divided by qty before it is added to the
                ' unit rate here.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, r("TaxRate") + r("TaxAmt") / r("qty"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, r("TaxRate"), ParameterDirection.Input))
                ' The taxable amount equals the gross amount, because every discount parameter is
                ' sent as 0.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, r("TaxRate") * r("qty"), ParameterDirection.Input))
                ' Net amount adds the tax to the taxable amount, so 200 + 24 = 224.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, r("TaxRate") * r("qty") + r("TaxAmt"), ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input))
                ' Lines are written with dr_side 0, unlike the dr_side=1 rows that supplied the
                ' purchase rate.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input))
                ' The creating user is taken from oLIB.update_by.
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, r("referance").ToString, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input))
                mySaveParam.Add(DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input))

                DataMaster.oSQL.Paramertic.RunStored(proc, eConnString.BussinessOrData, mySaveParam, -100)
                ' A false flag only shows the returned message. The loop still continues to the
                ' next row.
                If CType(mySaveParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(mySaveParam(2).Value.ToString)
                End If
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
        Next

        ' Reloads every line of this journal ordered by hID, so the newly inserted parts appear
        ' last.
        DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)

        ' The navigator and the grid are both moved to the bottom to show the added rows.
        RecNavigator1.GotoBottom()
        DataGridView1.GoRowBottom()
        ' Focus returns to the add button for the next entry.
        btnAdd.Select()
        btnAdd.Focus()
    End Sub

End Class
End Namespace
