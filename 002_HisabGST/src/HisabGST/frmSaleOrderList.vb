' Lists sales orders that have not yet been converted (is_memo = 0) in a grid and lets the user
' either turn the selected ones into sales entries or delete them. For conversion,
' btnSaveDetails_Click collects the selected voucher numbers and passes each order first to
' AddToSales. AddToSales creates a sales header through usp_SalesOrderToSales and leaves the new
' header GUID in MyjournalGUID. AddToSaleDetails then inserts one item line per order line through
' usp_INSERTItemTran, pricing each line with Calculation and the discounts from TagItemDiscount
' and TagTradeDiscount. It then totals the lines, works out TCS and round-off, marks the order as
' converted and calls EditSales to write those totals back onto the header. The methods pass
' almost everything through form-level fields rather than parameters, so the order of calls
' matters: each field must be filled by the earlier step before a later step reads it.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Public Class frmSaleOrderList
    ''' <summary>
    ''' Grid data source, replaced on every reload. It holds one row per order, taken with DISTINCT
    ''' from SalesOrderItemTran where is_memo = 0.
    ''' </summary>
    Dim SalesOrder As New DataTable
    ''' <summary>
    ''' Lines of the order being converted, keyed by the order's journalGUID and loaded in
    ''' AddToSaleDetails.
    ''' </summary>
    Dim mySalesOrderDetailsDT As DataTable = Nothing
    ''' <summary>
    ''' Header row that AddToSales has just created, read back in AddToSaleDetails to get its GUID,
    ''' ID, customer and date.
    ''' </summary>
    Dim mySaleDetailsDT As DataTable = Nothing
    ''' <summary>
    ''' First line of the order, set by AddToSales. EditSales reads it again later to build the
    ''' remarks text, so AddToSales must run first for the same order.
    ''' </summary>
    Dim mySalesOrderData As DataTable = Nothing
    ''' <summary>
    ''' GUID of the sales header returned by usp_SalesOrderToSales. An empty value means no header
    ''' was created, and btnSaveDetails_Click then skips the detail step for that order.
    ''' </summary>
    Private MyjournalGUID As String = ""
    Private myHguid As String = ""
    Private myJournalID As Integer = 0
    Private myCustomerID As Integer = 0
    Private myJournal_Dt As Date = Now
    Private myReferance As String = ""
    ''' <summary>
    ''' This field and the tax, cess and discount fields below are overwritten for each order line
    ''' before Calculation reads them.
    ''' </summary>
    Private lnConversionRatio As Decimal = 0D
    Private myTaxID As Integer = 0
    Private myTaxPercent As Decimal = 0D
    Private MyCessPercent As Decimal = 0D
    Private MyIdiscPercent As Decimal = 0D
    Private MyTdiscPercent As Decimal = 0D
    Private myExpDt As Date = Now
    ''' <summary>
    ''' Outputs of Calculation for the current line, sent as parameters to usp_INSERTItemTran.
    ''' </summary>
    Private MyBillAmount As Decimal = 0D
    Private MyTradeDiscAmt As Decimal = 0D
    Private MyIdiscAmt As Decimal = 0D
    Private MyTaxAmt As Decimal = 0D
    Private MyGrossAmt As Decimal = 0D
    Private MyNettAmt As Decimal = 0D
    Private MyNettTradeRate As Decimal = 0D
    Private MyNettRate As Decimal = 0D
    Private MyQty As Decimal = 0D
    ''' <summary>
    ''' Header totals, worked out in AddToSaleDetails from the inserted lines and sent to the header
    ''' by EditSales.
    ''' </summary>
    Dim BeforeRound As Decimal = 0D
    Dim AfterRound As Decimal = 0D
    Dim TcsAmount As Decimal = 0D
    Dim RoundOffAmt As Decimal = 0D
    Dim TotGross As Decimal = 0D
    Dim TotGST As Decimal = 0D
    Dim TotCess As Decimal = 0D
    Dim TotAddlCess As Decimal = 0D
    ''' <summary>
    ''' Raw T6 value from CustomerList. Only a value that is "Y" after trimming and upper-casing
    ''' turns TCS on.
    ''' </summary>
    Dim TcsElegible As Object
    Private myItemName As String = ""
    Private DifferentMrpStock As String = ""
    Dim obs As New BindingSource
    ''' <summary>
    ''' obs1 holds the ItemsList row of the current item. obsItemLedger holds the chosen ledger row
    ''' for its batch, and obsTotal holds the totals of the new sales entry.
    ''' </summary>
    Dim obs1 As New BindingSource
    Dim obsItemLedger As New BindingSource
    Dim obsItemTran As New BindingSource
    Dim obsTotal As New BindingSource
    Dim obsJournalDetails As New BindingSource
    Dim obsPurchaseDetails As New BindingSource
    Dim obsOldrate As New BindingSource
    ''' <summary>
    ''' Supplies the batch reference that decides which ledger row, and therefore which rate and
    ''' batch, each line uses.
    ''' </summary>
    Dim oLookList1 As New oLookList
    Private Sub frmSaleOrderList_DE() Handles MyBase.DE
        Try
            ' CancelButton makes the Esc key click btnExit.
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmSaleOrderList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SalesOrder.Clear()
            Dim strSQL As String = ""
            ' The view returns one row per item line, as AddToSaleDetails relies on, so DISTINCT
            ' over header columns collapses each order to one grid row. The button handlers read
            ' voucher_no from these rows.
            strSQL = "select DISTINCT journal_dt,voucher_no,voucher_id,GrossAmt,T1,Route,journalID from SalesOrderItemTran where is_memo = 0"
            SalesOrder = oSQL.openQuery(strSQL, eConnString.BussinessOrData)
            GridControl1.DataSource = SalesOrder
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts every selected order. Cancel and Delete are disabled for the duration so another
    ''' action cannot start halfway through.
    ''' </summary>
    Private Sub btnSaveDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDetails.Click
        btnCancel.Enabled = False
        btnDelete.Enabled = False
        Dim tmpVoucherList As New List(Of String)
        Dim rowIndex As Integer() = GridView1.GetSelectedRows()
        For Each i As Integer In rowIndex
            ' GetSelectedRows can return negative handles for group rows, which carry no
            ' voucher_no, so only handles of 0 or more are used.
            If i >= 0 Then
                Dim tmpVoucherNo = GridView1.GetRowCellValue(i, "voucher_no")
                ' The entries are joined with commas into the IN clause below, so each one is the
                ' ToSave form of one voucher number.
                tmpVoucherList.Add(oLIB.Strings.ToSave(tmpVoucherNo.ToString()))
            End If
        Next
        Dim tmpSalesOrder As DataTable = Nothing
        ' With nothing selected, no query runs and tmpSalesOrder stays Nothing. The loop is then
        ' skipped, but the completion message still appears.
        If tmpVoucherList.Count > 0 Then
            tmpSalesOrder = oSQL.openQuery("select * from SalesOrder where voucher_no in(" & String.Join(",", tmpVoucherList) & ")")
        End If
        If tmpSalesOrder Is Nothing Then
        Else
            If tmpSalesOrder.Rows.Count > 0 Then
                For Each tmpRow As DataRow In tmpSalesOrder.Rows
                    ' The field is reset before each order because AddToSales leaves it untouched
                    ' on failure. Without the reset, the next order's lines would be added to the
                    ' previous order's header.
                    MyjournalGUID = ""
                    AddToSales(tmpRow("journalGUID"))
                    If MyjournalGUID <> "" Then AddToSaleDetails(tmpRow("journalGUID"), MyjournalGUID)
                Next
                tmpSalesOrder.Clear()
            End If
        End If
        ' Shown once after the loop. Each order that failed has already shown its own message.
        MessageBox.Show("Completed successfully")
        GC.Collect()
        Try
            ' Converted orders now have is_memo = 1, so this reload drops them from the grid.
            SalesOrder.Clear()
            Dim strSQL As String = ""
            strSQL = "select DISTINCT journal_dt,voucher_no,voucher_id,GrossAmt,T1,Route,journalID from SalesOrderItemTran where is_memo = 0"
            SalesOrder = oSQL.openQuery(strSQL, eConnString.BussinessOrData)
            GridControl1.DataSource = SalesOrder
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        btnCancel.Enabled = True
        btnDelete.Enabled = True
    End Sub

    ''' <summary>
    ''' Creates the sales header for one order from the order's first line. The customer, ID1, T1
    ''' and T11 come from that line, and the date is SystemData.Master.Default_dt rather than the
    ''' order date. Every amount is sent as 0 because the real totals are only known after the lines
    ''' are inserted, and EditSales fills them in.
    ''' </summary>
    Private Sub AddToSales(ByVal journalGUID As String)
        mySalesOrderData = oSQL.openQuery("select top 1 * from SalesOrderItemTran where journalGUID = " & oLIB.Strings.ToSave(journalGUID))
        ' An order with no lines creates no header, so MyjournalGUID stays empty.
        If mySalesOrderData.Rows.Count > 0 Then
            Try
                Dim alParaList As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
                alParaList.Add(oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, CDate(SystemData.Master.Default_dt).ToLongDateString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, "Sales from online order no " & mySalesOrderData.Rows(0)("voucher_id").ToString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, mySalesOrderData.Rows(0)("CrAccID").ToString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, mySalesOrderData.Rows(0)("ID1"), ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, mySalesOrderData.Rows(0)("T1").ToString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, mySalesOrderData.Rows(0)("T11").ToString, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input))
                alParaList.Add(oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                oSQL.Paramertic.RunStored("usp_SalesOrderToSales", eConnString.BussinessOrData, alParaList)
                ' Result convention of this stored-procedure helper: item 0 of the collection is
                ' read as a success flag, and item 2 as either the error text or, on success, the
                ' new header GUID.
                If alParaList.Item(0).SqlValue = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(alParaList.Item(2).Value.ToString)
                    ' Leaving here keeps MyjournalGUID empty, so the caller skips AddToSaleDetails
                    ' for this order.
                    Exit Sub
                Else
                    MyjournalGUID = alParaList.Item(2).Value.ToString
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' journalGUID identifies the sales order and tmpjournalGUID the sales header just created for
    ''' it. Lines are read by the first and written against the second.
    ''' </summary>
    Private Sub AddToSaleDetails(ByVal journalGUID As String, ByVal tmpjournalGUID As String)
        mySaleDetailsDT = oSQL.openQuery("select * from journal where dr_side=0 AND entryScreen='Sales' " & " AND EntryType='Sales' and journalGUID = " & oLIB.Strings.ToSave(tmpjournalGUID))
        ' This expects the header that AddToSales just created. With no row, the method returns
        ' without converting the order.
        If mySaleDetailsDT.Rows.Count = 0 Then Exit Sub
        ' These header values are shared by every line inserted below. myJournal_Dt also fixes the
        ' date used for the batch lookup.
        myHguid = CStr(mySaleDetailsDT.Rows(0)("journalGUID"))
        myJournalID = CInt(mySaleDetailsDT.Rows(0)("hID"))
        myCustomerID = CInt(mySaleDetailsDT.Rows(0)("CrAccID"))
        myJournal_Dt = CDate(mySaleDetailsDT.Rows(0)("journal_dt"))
        mySalesOrderDetailsDT = oSQL.openQuery("select * from SalesOrderItemTran where journalGUID = " & oLIB.Strings.ToSave(journalGUID))
        Dim itemID As Integer = 0
        Dim TaxType As String = ""
        Dim str1 As String = ""
        Dim expDt As Date = Now
        If mySalesOrderDetailsDT.Rows.Count > 0 Then
            For Each tmpRow As DataRow In mySalesOrderDetailsDT.Rows
                ' The ItemID text is converted implicitly to Integer, and that value is embedded
                ' in the item, ledger and discount queries.
                itemID = tmpRow("ItemID").ToString
                MyQty = CDec(tmpRow("qty"))
                ' Both discounts depend on the customer-and-item pair. They are looked up again
                ' for every line, even when an item repeats.
                MyIdiscPercent = TagItemDiscount(myCustomerID, itemID)
                MyTdiscPercent = TagTradeDiscount(myCustomerID, itemID)
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & itemID)
                Try
                    lnConversionRatio = CDec(obs1.Current("ConversionRatio"))
                    myTaxID = obs1.Current("TaxID")
                    myTaxPercent = obs1.Current("taxpercent")
                    myItemName = CStr(obs1.Current("nm"))
                    ' A NULL cess on the item means no cess, so the cess amount added in
                    ' Calculation is 0.
                    If IsDBNull(obs1.Current("cess")) Then
                        MyCessPercent = 0D
                    Else
                        MyCessPercent = CDec(obs1.Current("cess"))
                    End If
                Catch ex As Exception
                    MyError.ViewSingle(ex, Nothing)
                End Try
                ' Chooses the batch reference to sell from for this item as of the header date.
                ' The ledger query below depends on it.
                myReferance = oLookList1.lookList_SalableBatchStockDetailsforSalesOrder(obs1.Current("hID"), myJournal_Dt, obs1.Current("nm"))
                ' Takes the newest inward row (dr_side = 1) for that reference and item, ordered
                ' by journal_dt descending. This row supplies batch, expiry, TradeRate, Prate,
                ' mrpall and the available qty.
                obsItemLedger.DataSource = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE " & " dr_side=1 AND referance = " & oLIB.Strings.ToSave(myReferance) & " AND itemID =" & itemID.ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData)
                ' With no ledger row, the line is skipped without a message. The order is still
                ' marked converted further down.
                If obsItemLedger.Count > 0 Then
                    ' A NULL expiry is replaced by oLIB.Dates.DateNull so that the Date parameter
                    ' always receives a value.
                    expDt = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                    ' Calculation reads MyQty, both discount percents, the cess percent, obsItemLedger.Current and
                    ' obs1.Current. All of these must already hold this line's values.
                    Calculation()
                    DifferentMrpStock = IsThereDifferentMrpStock(itemID)
                    Try
                        Dim alParaList As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
                        alParaList.Add(oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, myJournalID, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myHguid, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, itemID, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, obsItemLedger.Current("batch"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, obsItemLedger.Current("mybatch"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, expDt, ParameterDirection.Input))
                        ' @qty is the smaller of the ordered qty and the ledger row's qty. For
                        ' example, ordering 12 against a row with qty 8 sends 8, while @totqty,
                        ' @billqty and @totSaleQty still use 12 and the amounts from Calculation
                        ' still use MyQty.
                        If tmpRow("qty") > obsItemLedger.Current("qty") Then
                            alParaList.Add(oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, obsItemLedger.Current("qty"), ParameterDirection.Input))
                        Else
                            alParaList.Add(oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, tmpRow("qty"), ParameterDirection.Input))
                        End If
                        alParaList.Add(oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, tmpRow("qty"), ParameterDirection.Input))
                        ' The ordered qty is scaled by the item's conversion ratio. For example, a
                        ' ratio of 12 and a qty of 5 give 60.
                        alParaList.Add(oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, lnConversionRatio * tmpRow("qty"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, tmpRow("qty"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, obsItemLedger.Current("TradeRate"), ParameterDirection.Input))
                        ' The tax base rate is the trade rate itself, before discounts.
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, obsItemLedger.Current("TradeRate"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, obsItemLedger.Current("Prate"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, obsItemLedger.Current("mrpall"), ParameterDirection.Input))
                        ' Removes tax from the MRP. For example, an mrpall of 118 at 18% gives 118
                        ' × 100 / 118 = 100.
                        alParaList.Add(oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, obsItemLedger.Current("mrpall") * 100 / (100 + obs1.Current("taxpercent")), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, MyIdiscPercent, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, MyTdiscPercent, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, obs1.Current("TaxID"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, obs1.Current("taxpercent"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, MyTaxAmt, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, MyGrossAmt, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, MyCessPercent, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, obsItemLedger.Current("TradeRate"), ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, MyNettTradeRate, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, MyNettRate, ParameterDirection.Input))
                        ' The previous rate gets the same net trade rate, and the taxable amount
                        ' below equals the gross after both discounts.
                        alParaList.Add(oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, MyNettTradeRate, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, MyGrossAmt, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, MyNettAmt, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
                        ' The same cess formula as in Calculation. For example, a gross of 465.50
                        ' at 1% cess gives 4.655.
                        alParaList.Add(oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, MyGrossAmt * MyCessPercent * 0.01D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, DifferentMrpStock, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        alParaList.Add(oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0D, ParameterDirection.Input))
                        oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, alParaList)
                        ' Return leaves the whole method, so the order is not marked converted and
                        ' EditSales does not run. The header and any lines already inserted
                        ' remain.
                        If alParaList.Item(0).SqlValue = SqlTypes.SqlBoolean.False Then
                            MessageBox.Show(alParaList.Item(2).Value.ToString)
                            Return
                        End If
                    Catch ex As Exception
                        MyError.ViewSingle(ex, Nothing)
                    End Try
                End If
            Next
            mySalesOrderDetailsDT.Clear()
            ' Totals are read back from the lines actually stored under the new header, not summed
            ' from the loop, so skipped lines do not count.
            obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(tmpjournalGUID))
            If obsTotal.Count > 0 Then
                ' A NULL total is read as 0.
                TotGross = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                TotGST = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                TotCess = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                TotAddlCess = IIf(IsDBNull(obsTotal.Current("TotAddlCess")), 0, obsTotal.Current("TotAddlCess"))
                TcsElegible = oSQL.Run.GetValue("SELECT T6 FROM CustomerList WHERE hID = " & myCustomerID.ToString)
                ' TCS and round-off are only recalculated when the sal_round option is on.
                If oOPTION1.sal_round Then
                    TcsAmount = 0D
                    If TcsElegible IsNot Nothing Then
                        If Len(TcsElegible.ToString.Trim) > 0 Then
                            If TcsElegible.ToString.Trim.ToUpper = "Y" Then
                                ' TCS is charged on gross plus GST plus cess. For example, 1000 +
                                ' 180 + 0 at a TCSpercent of 0.1 gives 1.18.
                                TcsAmount = ((TotGross + TotGST + TotCess) * (oOPTION1.TCSpercent) * 0.01)
                            End If
                        End If
                    Else
                        TcsAmount = 0D
                    End If
                    ' For example, 1181.18 rounds to 1181, giving a round-off of −0.18. Math.Round
                    ' on a Decimal rounds halves to even, so 1180.5 becomes 1180.
                    BeforeRound = TotGross + TotGST + TotCess + TcsAmount
                    AfterRound = Math.Round(BeforeRound)
                    RoundOffAmt = AfterRound - BeforeRound
                End If
            End If
        End If
        ' Marks the order converted so it leaves the list. This runs whether or not any line was
        ' inserted.
        oSQL.Run.NonQuery("Update SalesOrder set is_memo = 1 where journalGUID = " & oLIB.Strings.ToSave(journalGUID))
        ' EditSales uses the form field MyjournalGUID, which holds the same GUID as
        ' tmpjournalGUID.
        EditSales(MyjournalGUID)
        Try
            ' Refreshes the grid after each order. btnSaveDetails_Click reloads it once more after
            ' the loop.
            SalesOrder.Clear()
            Dim strSQL As String = ""
            strSQL = "select DISTINCT journal_dt,voucher_id,GrossAmt,T1,Route,journalID from SalesOrderItemTran where is_memo = 0"
            SalesOrder = oSQL.openQuery(strSQL, eConnString.BussinessOrData)
            GridControl1.DataSource = SalesOrder
            GridControl1.Refresh()
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worked example: qty 10 at TradeRate 50 gives bill 500. Item discount 2% gives 10. Trade
    ''' discount 5% applies to the remaining 490 and gives 24.50. Gross is 465.50, tax at 18% is
    ''' 83.79 and net is 549.29. The net trade rate is 46.55 and the net rate is 54.929. The two
    ''' discounts compound rather than add. A MyQty of 0 gives a net trade rate and net rate of
    ''' 0.
    ''' </summary>
    Private Sub Calculation()
        MyBillAmount = MyQty * obsItemLedger.Current("TradeRate")
        MyIdiscAmt = MyBillAmount * MyIdiscPercent * 0.01
        MyTradeDiscAmt = (MyBillAmount - MyIdiscAmt) * MyTdiscPercent * 0.01
        MyGrossAmt = MyBillAmount - MyIdiscAmt - MyTradeDiscAmt
        MyTaxAmt = MyGrossAmt * obs1.Current("taxpercent") * 0.01
        MyNettAmt = MyGrossAmt + MyTaxAmt + MyGrossAmt * MyCessPercent * 0.01D
        If MyQty <> 0D Then
            MyNettTradeRate = MyGrossAmt / MyQty
            MyNettRate = MyNettAmt / MyQty
        Else
            MyNettTradeRate = 0D
            MyNettRate = 0D
        End If
    End Sub

    ''' <summary>
    ''' Returns the item-level discount percent for this customer and item from item_discount, or 0
    ''' when there is no row. Val parses the text, and Math.Abs turns a stored negative such as −2
    ''' into 2.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim myDiscount As Decimal = 0D
        Try
            Using dt As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL")
                If dt.Rows.Count > 0 Then
                    myDiscount = Val(dt.Rows(0)("idiscPercent").ToString)
                End If
            End Using
            Return Math.Abs(myDiscount)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Looks for the trade discount percent at three levels and stops at the first that has one:
    ''' the item for this customer, then the item's manufacturer for this customer, then the
    ''' customer's general trade_discount. For example, with no item row and a manufacturer row of
    ''' 3, the result is 3. The result is always returned as a positive value through Math.Abs.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim myDiscount As Decimal = 0D
        Try
            Dim isfound As Boolean = False
            Dim AnyValue As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            ' When GetValue returns Nothing, or a value whose text is empty, the item-level
            ' discount is treated as not found and the lookup falls through to the manufacturer
            ' level.
            If IsNothing(AnyValue) Then
                myDiscount = 0D
                isfound = False
            Else
                If Len(AnyValue.ToString) > 0 Then
                    isfound = True

                    myDiscount = AnyValue
                End If
            End If

            If Not isfound Then
                Dim tmpItemType As Integer = 0
                ' The item's mfgID selects the row in mfg_discount.
                tmpItemType = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & tmpItemType.ToString)
                    If dt.Rows.Count > 0 Then
                        isfound = True
                        myDiscount = Val(dt.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            If Not isfound Then
                ' This is the last fallback, so no match at any level leaves the discount at 0.
                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString)
                    If dt.Rows.Count > 0 Then
                        myDiscount = Val(dt.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If
            Return Math.Abs(myDiscount)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the header created by AddToSales with the totals from AddToSaleDetails: TotGross as
    ''' dr_amt, TotGST as tax, TotCess, TotAddlCess, TCS and round-off. The date, voucher, route and
    ''' billing name and address come from the first row of ItemLedgerForSaleBillPrint for the
    ''' header. The remarks text still comes from mySalesOrderData, set earlier in AddToSales.
    ''' </summary>
    Private Sub EditSales(ByVal MyjournalGUID As String)
        Dim singleTable As DataTable = Nothing
        singleTable = oSQL.openQuery("select top 1 * from ItemLedgerForSaleBillPrint where journalGUID = " & oLIB.Strings.ToSave(MyjournalGUID))
        Try
            Dim alParaList As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            ' Reads row 0 directly, so the header must already appear in
            ' ItemLedgerForSaleBillPrint.
            alParaList.Add(oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, singleTable.Rows(0)("journal_dt").ToLongDateString, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, singleTable.Rows(0)("voucher_id"), ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, "Sales from online order no " & mySalesOrderData.Rows(0)("voucher_id").ToString, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, myCustomerID, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, TotGross, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, RoundOffAmt, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, TotGST, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, singleTable.Rows(0)("RouteID"), ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, singleTable.Rows(0)("NameAtBill"), ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, singleTable.Rows(0)("AddressAtBill"), ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, TotCess, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, MyjournalGUID, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, TcsAmount, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input))
            alParaList.Add(oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, TotAddlCess, ParameterDirection.Input))
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, alParaList)
            ' Item 0 of the result collection is the success flag and item 2 the error text, as
            ' with the other stored procedures here.
            If alParaList.Item(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(alParaList.Item(2).Value.ToString)
                Return
            Else
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Groups this item's batch stock by mrpall, keeping only groups whose SaleQty sums above 0.
    ''' More than one such group returns "A" and otherwise an empty string, and the result is passed
    ''' on as the line's remarks.
    ''' </summary>
    Private Function IsThereDifferentMrpStock(ByVal TmpitemID As Integer) As String
        Dim myRemarks As String = ""
        Dim myQuery As String = "SELECT ItemID,mrpall" & vbCrLf & _
                                " FROM dbo.BatchStockDetails WITH (NOLOCK)" & vbCrLf & _
                                " WHERE ItemID = " & TmpitemID.ToString & vbCrLf & _
                                " GROUP BY ItemID,mrpall" & vbCrLf & _
                                " having SUM(SaleQty)>0"
        Using dt As DataTable = oSQL.openQuery(myQuery)
            If dt.Rows.Count > 1 Then
                myRemarks = "A"
            Else
                myRemarks = ""
            End If
        End Using
        Return myRemarks
    End Function

    ''' <summary>
    ''' Deletes the selected orders outright without converting them. Cancel and Save are disabled
    ''' while it runs.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        btnCancel.Enabled = False
        btnSaveDetails.Enabled = False
        Dim tmpVoucherList As New List(Of String)
        Dim rowIndex As Integer() = GridView1.GetSelectedRows()
        For Each i As Integer In rowIndex
            ' As in btnSaveDetails_Click, negative group-row handles are ignored.
            If i >= 0 Then
                Dim tmpVoucherNo = GridView1.GetRowCellValue(i, "voucher_no")
                tmpVoucherList.Add(oLIB.Strings.ToSave(tmpVoucherNo.ToString()))
            End If
        Next
        Dim tmpSalesOrder As DataTable = Nothing
        If tmpVoucherList.Count > 0 Then
            tmpSalesOrder = oSQL.openQuery("select * from SalesOrder where voucher_no in(" & String.Join(",", tmpVoucherList) & ")")
        End If
        If tmpSalesOrder Is Nothing Then
        Else
            If tmpSalesOrder.Rows.Count > 0 Then
                For Each tmpRow As DataRow In tmpSalesOrder.Rows
                    ' For each voucher, the detail rows are deleted before its header row.
                    oSQL.Run.NonQuery("delete from SalesOrderDetails where voucher_no = " & oLIB.Strings.ToSave(tmpRow("voucher_no").ToString))
                    oSQL.Run.NonQuery("delete from SalesOrder where voucher_no = " & oLIB.Strings.ToSave(tmpRow("voucher_no").ToString))
                Next
                tmpSalesOrder.Clear()
            End If
        End If
        ' Shown even when nothing was selected or no rows matched.
        MessageBox.Show("Deleted successfully")
        Try
            ' Reloads the grid so deleted orders no longer appear.
            SalesOrder.Clear()
            Dim strSQL As String = ""
            strSQL = "select DISTINCT journal_dt,voucher_no,voucher_id,GrossAmt,T1,Route,journalID from SalesOrderItemTran where is_memo = 0"
            SalesOrder = oSQL.openQuery(strSQL, eConnString.BussinessOrData)
            GridControl1.DataSource = SalesOrder
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        btnCancel.Enabled = True
        btnSaveDetails.Enabled = True
    End Sub
End Class
End Namespace
