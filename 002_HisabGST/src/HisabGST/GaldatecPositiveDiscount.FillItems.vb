' Adds the components of a chosen composite item to the current journal as item transactions. A
' modal dialog supplies the master item, CompositeItems gives its components and quantities, and
' each component is priced from ItemsList and from its earliest-expiring batch that has sale
' stock, then staged in an in-memory table. Only after every component passes the stock check does
' a second loop insert one row per staged component through usp_InsertItemTran, tagged with the
' form's _myJournalID and _myHguid. The grid is then reloaded from ItemLedgerForSalePurchaseGrid
' by journal GUID, so it shows what the database holds rather than the staged table.
Imports DevExpress.XtraReports.UI
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports HisabSys
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports System.Xml.Serialization
Imports HisabSys.tLEDGER
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Work runs in two phases, staging and then inserting, so a stock shortage or read error on
    ''' any component stops the fill before anything is written.
    ''' </summary>
    Private Sub btnFillItems_Click(sender As Object, e As EventArgs)
        'Show Form for Item Group
        'Then fill datatable

        Dim SDT1, SDT3 As New DataTable
        Dim DR1 As DataRow

        SDT3.Clear()

        Dim f As New frmManufactItemList
        ' The dialog is modal, so myChoice is read only after the user has closed it.
        f.ShowDialog()
        f.Dispose()

        Try

            ' A choice of zero or less leaves SDT3 empty, so nothing is staged or inserted, but
            ' the grid is still reloaded at the end.
            If CDbl(f.myChoice) > 0 Then
                ' qty is the component quantity as stored for the master item and is used
                ' unchanged as the quantity to take from stock.
                SDT3 = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & f.myChoice.ToString, eConnString.BussinessOrData, -100)
            End If

            ' These column names are the keys the insert loop reads back, so renaming one means
            ' renaming it in both loops.
            SDT1.Columns.Add("ItemName", GetType(String))
            SDT1.Columns.Add("JournalID", GetType(Integer))
            SDT1.Columns.Add("JournalGUID", GetType(String))
            SDT1.Columns.Add("ItemID", GetType(Integer))
            SDT1.Columns.Add("qty", GetType(Decimal))
            SDT1.Columns.Add("SaleUnitID", GetType(Integer))
            SDT1.Columns.Add("TaxID", GetType(Integer))
            SDT1.Columns.Add("TaxPercent", GetType(Decimal))
            SDT1.Columns.Add("referance", GetType(String))
            SDT1.Columns.Add("batch", GetType(String))
            SDT1.Columns.Add("TaxRate", GetType(Decimal))
            SDT1.Columns.Add("MRP", GetType(Decimal))
            SDT1.Columns.Add("TaxAmt", GetType(Decimal))
            SDT1.Columns.Add("Prate", GetType(Decimal))

            For Each DR4 As DataRow In SDT3.Rows
                DR1 = SDT1.NewRow
                DR1("ItemName") = DR4("nm").ToString.Trim
                DR1("JournalID") = _myJournalID
                DR1("JournalGUID") = _myHguid

                DR1("ItemID") = DR4("ChildItemHID")
                DR1("qty") = DR4("qty")

                ' obs1 is rebound to the component's ItemsList row; when no row is found,
                ' SaleUnitID, TaxID and TaxPercent stay DBNull in the staged row.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & DR4("ChildItemHID").ToString, -100)
                If obs1.Count > 0 Then
                    DR1("SaleUnitID") = obs1.Current("SaleUnitID")
                    DR1("TaxID") = obs1.Current("TaxID")
                    DR1("TaxPercent") = obs1.Current("taxpercent")
                End If

                ' Only one batch is considered, the one with the earliest ExpDt among those with
                ' SaleQty above zero; stock in later batches is not combined, so a component
                ' needing 5 is rejected when that batch holds 3, even if a later batch holds 10.
                Using SDT2 As DataTable = oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & DR4("ChildItemHID").ToString & " ORDER BY ExpDt", -100)
                    If SDT2.Rows.Count > 0 AndAlso CDec(SDT2.Rows(0)("SaleQty")) >= CDec(DR4("qty")) Then
                        DR1("referance") = SDT2.Rows(0)("referance").ToString
                        DR1("batch") = SDT2.Rows(0)("batch").ToString
                        ' The TaxRate column holds the batch's trade rate; the insert loop passes
                        ' it as the bill, trade, net-trade and previous rate and bases the amounts
                        ' on it.
                        DR1("TaxRate") = SDT2.Rows(0)("TradeRate").ToString
                        DR1("MRP") = SDT2.Rows(0)("mrpall").ToString
                        ' Example: trade rate 100, qty 2 and 18 percent tax give 100 × 2 × 18 /
                        ' 100 = 36.
                        DR1("TaxAmt") = SDT2.Rows(0)("TradeRate") * DR4("qty") * obs1.Current("taxpercent") / 100
                        ' The purchase rate comes from the newest ledger row with dr_side=1 for
                        ' the same reference and item; with no such row Prate stays DBNull.
                        Using SDT5 As DataTable = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & oLIB.Strings.ToSave(SDT2.Rows(0)("referance").ToString) & " AND itemID =" & DR4("ChildItemHID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                            If SDT5.Rows.Count > 0 Then
                                DR1("Prate") = SDT5.Rows(0)("Prate").ToString
                            End If
                        End Using
                    Else
                        ' Leaving here inserts nothing at all, because inserts start only after
                        ' this loop, and any components already staged are discarded.
                        MessageBox.Show("Adiquote stock not available for " & DR4("nm").ToString.Trim)
                        Exit Sub
                    End If
                End Using

                ' A row is staged only after its batch has passed the stock check and been priced.
                SDT1.Rows.Add(DR1)

            Next

        Catch ex As Exception
            ' Any exception while reading or staging also ends the handler before the insert loop
            ' runs.
            clsCommon.ShowError(ex)
            Exit Sub
        End Try

        ' Each staged row is inserted on its own; an exception on one row is shown and the loop
        ' moves on, so rows already inserted stay written.
        For Each DR As DataRow In SDT1.Rows

            Try
                ' Parameters are built fresh for every row, so no values carry over between
                ' components.
                Dim pam2 = oSQL.Paramertic.MkParam3Collection(100)
                Dim param2_0 = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
                Dim param2_0a = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
                Dim param2_1 = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, DR("ItemID"), ParameterDirection.Input)
                Dim param2_2 = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
                Dim param2_3 = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, DR("batch").ToString, ParameterDirection.Input)
                Dim param2_3a = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, DR("batch").ToString, ParameterDirection.Input)
                ' No expiry date is passed; the batch is identified by @batch, @mybatch and
                ' @referance.
                Dim param2_4 = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
                Dim param2_5 = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, DR("qty"), ParameterDirection.Input)
                Dim param2_6 = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_7 = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, DR("qty"), ParameterDirection.Input)
                Dim param2_8 = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, DR("qty"), ParameterDirection.Input)
                Dim param2_9 = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, DR("SaleUnitID"), ParameterDirection.Input)
                Dim param2_10 = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, DR("qty"), ParameterDirection.Input)
                Dim param2_11 = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, DR("SaleUnitID"), ParameterDirection.Input)
                Dim param2_12 = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, DR("TaxRate"), ParameterDirection.Input)
                Dim param2_12a = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, DR("TaxRate"), ParameterDirection.Input)
                Dim param2_13 = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, DR("Prate"), ParameterDirection.Input)
                Dim param2_14 = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, DR("MRP"), ParameterDirection.Input)
                ' Strips tax out of the MRP: MRP 118 with 18 percent tax gives 118 × 100 / (100 +
                ' 18) = 100.
                Dim param2_14a = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, ((DR("MRP") * 100) / (100 + DR("TaxPercent"))), ParameterDirection.Input)
                ' All discount parameters are zero, so gross and taxable amounts below are simply
                ' rate times quantity.
                Dim param2_15 = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_15a = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_15b = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_16 = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, DR("TaxID"), ParameterDirection.Input)
                ' The tax-after-discount and tax-on-free flags come from the sales options in
                ' oOPTION1 rather than from the staged row.
                Dim param2_17 = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
                Dim param2_18 = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
                Dim param2_19 = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, DR("TaxPercent"), ParameterDirection.Input)
                Dim param2_20 = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, DR("TaxAmt"), ParameterDirection.Input)
                Dim param2_21 = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                ' Example: rate 100 and qty 2 give a gross amount of 200.
                Dim param2_23 = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, DR("TaxRate") * DR("qty"), ParameterDirection.Input)
                Dim param2_24 = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_25 = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_26 = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_27 = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, DR("TaxRate"), ParameterDirection.Input)
                Dim param2_28 = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, DR("TaxRate"), ParameterDirection.Input)
                ' Rate including tax: 100 + 100 × 18 / 100 = 118.
                Dim param2_29 = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, DR("TaxRate") + (DR("TaxRate") * DR("TaxPercent") / 100), ParameterDirection.Input)
                Dim param2_30 = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, DR("TaxRate"), ParameterDirection.Input)
                Dim param2_31 = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, DR("TaxRate") * DR("qty"), ParameterDirection.Input)
                ' Taxable amount plus the staged tax: 200 + 36 = 236.
                Dim param2_32 = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, (DR("TaxRate") * DR("qty")) + DR("TaxAmt"), ParameterDirection.Input)
                Dim param2_33 = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
                Dim param2_34 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
                Dim param2_35 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
                Dim param2_36 = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
                Dim param2_37 = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_38 = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "", ParameterDirection.Input)
                Dim param2_39 = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, DR("referance").ToString, ParameterDirection.Input)
                Dim param2_40 = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
                Dim param2_41 = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
                Dim param2_43 = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim param2_45 = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)

                pam2.Add(param2_0)
                pam2.Add(param2_0a)
                pam2.Add(param2_1)
                pam2.Add(param2_2)
                pam2.Add(param2_3)
                pam2.Add(param2_3a)
                pam2.Add(param2_4)
                pam2.Add(param2_5)
                pam2.Add(param2_6)
                pam2.Add(param2_7)
                pam2.Add(param2_8)
                pam2.Add(param2_9)
                pam2.Add(param2_10)
                pam2.Add(param2_11)
                pam2.Add(param2_12)
                pam2.Add(param2_12a)
                pam2.Add(param2_13)
                pam2.Add(param2_14)
                pam2.Add(param2_14a)
                pam2.Add(param2_15)
                pam2.Add(param2_15a)
                pam2.Add(param2_15b)
                pam2.Add(param2_16)
                pam2.Add(param2_17)
                pam2.Add(param2_18)
                pam2.Add(param2_19)
                pam2.Add(param2_20)
                pam2.Add(param2_21)
                pam2.Add(param2_23)
                pam2.Add(param2_24)
                pam2.Add(param2_25)
                pam2.Add(param2_26)
                pam2.Add(param2_27)
                pam2.Add(param2_28)
                pam2.Add(param2_29)
                pam2.Add(param2_30)
                pam2.Add(param2_31)
                pam2.Add(param2_32)
                pam2.Add(param2_33)
                pam2.Add(param2_34)
                pam2.Add(param2_35)
                pam2.Add(param2_36)
                pam2.Add(param2_37)
                pam2.Add(param2_38)
                pam2.Add(param2_39)
                pam2.Add(param2_40)
                pam2.Add(param2_41)
                pam2.Add(param2_43)
                pam2.Add(param2_45)

                oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, pam2, -100)

                ' The outcome is read by position: a false SqlBoolean in the collection's first
                ' entry counts as failure and the third entry's value is shown as the message, so
                ' the order of entries in pam2 matters.
                If CType(pam2(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                    MessageBox.Show(pam2(2).Value.ToString)
                Else
                    '--Leave Empty, Tran is okay

                End If

            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        Next
        ' The grid is reloaded from the database for this journal GUID, ordered by hID so the
        ' newest rows come last, which the navigation to the bottom below relies on.
        DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
        RecNavigator1.GotoBottom()
        DataGridView1.GoRowBottom()
        ' Focus moves to btnAdd so the user can carry on entering items after the fill.
        btnAdd.Select()
        btnAdd.Focus()

    End Sub


End Class
End Namespace
