' Finds stock that has expired by a chosen date and records one ItemTran entry for each stock row
' found, copying prices and taxes from an existing ItemTran row with the same reference. On load,
' the expiry date defaults to a number of days ahead taken from the options. Search fills the
' shared Stock table from ExpiryStockAll joined to items and reveals the grid and the save button.
' Save optionally resolves a PurchaseReturn journal from the voucher ID, then calls InsertItemTran
' once per Stock row, and each call runs usp_InsertItemTran. Save depends on a prior Search,
' because Stock has no rows until then and the loop would write nothing.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabGST.HisabError.clsCommon

Namespace HisabGST
Public Class frmExpiryAdjustmant
    Public Property DateFrom As String = ""
    Public Property DateTo As String = ""
    ''' <summary>
    ''' Holds the journal lookup made during save; after a fresh DataSource is assigned, Current is
    ''' its first row.
    ''' </summary>
    Dim tmpJournalBs As New BindingSource
    ''' <summary>
    ''' Starts as an empty table with the ItemTran schema, because WHERE 1 = 0 matches no rows, so
    ''' InsertItemTran can test Rows.Count before any real lookup has been made.
    ''' </summary>
    Dim t1 As DataTable = oSQL.openQuery("SELECT * FROM ItemTran WHERE 1 = 0", -100)
    ''' <summary>
    ''' Result of the last search, bound to the grid and read row by row by the save handler.
    ''' </summary>
    Dim Stock As New DataTable
    ''' <summary>
    ''' Lets the Escape key activate btnExit.
    ''' </summary>
    Private Sub frmExpiryAdjustmant_DE() Handles Me.DE
        Try
            Me.CancelButton = Me.btnExit
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid and the save button stay hidden until a search has produced data to act on.
    ''' </summary>
    Private Sub frmExpiryAdjustmant_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GridControl1.Visible = False
            btnSaveDetails.Visible = False
            dtExpDt.Value = Nothing
            ' The default cut-off is today plus DefaultExpiry days; with a value of 30, the search
            ' lists stock expiring within the next 30 days or already expired.
            dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
            dtExpDt.Focus()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' With an empty voucher ID, tmp_hID stays 0 and the GUID stays empty, and every row is written
    ''' with those values. A voucher ID that matches nothing stops the save before any row is
    ''' written.
    ''' </summary>
    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click

        ' Cancel is disabled while rows are being written and is re-enabled only on the
        ' voucher-not-found path, because success closes the form.
        btnCancel.Enabled = False
        Dim tmp_hID As Integer = 0
        Dim tmpJournalGUID As String = ""
        Dim myReferance As String = ""
        Dim myQty As Decimal = 0D
        WaitWind.Start()
        If txtVoucherID.Text.Trim <> "" Then
            ' Only the credit side (dr_side = 0) of a PurchaseReturn entry is matched, so the hID
            ' and GUID come from that journal line.
            tmpJournalBs.DataSource = oSQL.openQuery("select * from journal where EntryType = 'PurchaseReturn' and dr_side = 0 and voucher_id = " & oLIB.Strings.ToSave(txtVoucherID.Text.ToString.Trim), -100)
            If tmpJournalBs.Count > 0 Then
                tmp_hID = tmpJournalBs.Current("hID")
                tmpJournalGUID = tmpJournalBs.Current("journalGUID")
            Else
                WaitWind.Stop(Nothing)
                MessageBox.Show("Voucher not found")
                btnCancel.Enabled = True
                Return
            End If
        End If
        ' Each Stock row contributes its own referance and SaleQty, so the quantity written equals
        ' the expiring quantity the search showed.
        If Stock.Rows.Count > 0 Then
            For Each dr As DataRow In Stock.Rows
                myReferance = dr("referance").ToString
                myQty = dr("SaleQty")
                InsertItemTran(tmp_hID, tmpJournalGUID, myReferance, myQty)
            Next
        End If

        ' The completion message appears even if some rows failed, because InsertItemTran catches
        ' and reports its own errors, and the loop carries on with the next row.
        WaitWind.Stop(Nothing)
        MessageBox.Show("Completed successfully")
        GC.Collect()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Uses the first ItemTran row with the given reference as a template: item, batch, units,
    ''' rates and tax fields are copied from it, while all four quantity fields take myQty and the
    ''' free quantity is 0. If no row matches, t1.Rows(0) throws, ShowError reports it, and that
    ''' stock row is skipped.
    ''' </summary>
    Private Sub InsertItemTran(ByVal tmpJournalID As Integer, ByVal tmpJournalGUID As String, ByVal myReferance As String, ByVal myQty As Decimal)
        ' Empties the previous template before it is replaced by the lookup for this reference.
        If t1.Rows.Count > 0 And t1 IsNot Nothing Then t1.Clear()
        t1 = oSQL.openQuery("SELECT TOP 1 * FROM ItemTran WHERE referance = " & oLIB.Strings.ToSave(myReferance), -100)

        Try

            ' The result check after the stored procedure reads params(0) as a boolean and
            ' params(2) as a message, so it relies on entries this collection already holds before
            ' the parameters below are appended.
            Dim params As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim pJournalID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, tmpJournalID, ParameterDirection.Input)
            Dim pjournalGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, tmpJournalGUID, ParameterDirection.Input)
            Dim pitemID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, t1.Rows(0)("ItemID").ToString, ParameterDirection.Input)
            Dim pbarcodeID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, t1.Rows(0)("barcodeID").ToString, ParameterDirection.Input)
            Dim mybatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, t1.Rows(0)("batch").ToString, ParameterDirection.Input)
            Dim pmybatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, t1.Rows(0)("mybatch").ToString, ParameterDirection.Input)
            ' The expiry date is read late-bound from the template row and passed as long-date
            ' text to a Date parameter.
            Dim pexpdt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, t1.Rows(0)("expdt").ToLongDateString, ParameterDirection.Input)
            Dim pqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, myQty, ParameterDirection.Input)
            Dim pfreeqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ptotqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, myQty, ParameterDirection.Input)
            Dim ptotSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, myQty, ParameterDirection.Input)
            ' From here on, rates and amounts such as TaxAmt, TaxableAmt and NetAmt are the
            ' template's stored values and are not recomputed for myQty; a template line for 10
            ' units keeps its amounts even when myQty is 3.
            Dim pSaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, t1.Rows(0)("SaleUnitID"), ParameterDirection.Input)
            Dim pbillqty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, myQty, ParameterDirection.Input)
            Dim pbillUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, t1.Rows(0)("billUnitID"), ParameterDirection.Input)
            Dim pbillRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, t1.Rows(0)("billRate"), ParameterDirection.Input)
            Dim pTaxRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, t1.Rows(0)("TaxRate"), ParameterDirection.Input)
            Dim pprate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, t1.Rows(0)("prate"), ParameterDirection.Input)
            Dim pmrpall As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, t1.Rows(0)("mrpall"), ParameterDirection.Input)
            Dim pmrpbeforetax As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, t1.Rows(0)("mrpbeforetax"), ParameterDirection.Input)
            Dim pidiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, t1.Rows(0)("idiscPercent"), ParameterDirection.Input)
            Dim pTradeDiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, t1.Rows(0)("TradeDiscPercent"), ParameterDirection.Input)
            Dim pSplDiscAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, t1.Rows(0)("SplDiscAmt"), ParameterDirection.Input)
            Dim pTaxID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, t1.Rows(0)("TaxID"), ParameterDirection.Input)
            ' Both tax flags come from the sales options instead of the template row, so they
            ' follow current settings.
            Dim pTaxAfterDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim pTaxonFree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim pTaxPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, t1.Rows(0)("TaxPercent"), ParameterDirection.Input)
            Dim pTaxAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, t1.Rows(0)("TaxAmt"), ParameterDirection.Input)
            Dim pcst_rt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, t1.Rows(0)("cst_rt"), ParameterDirection.Input)
            Dim pgross_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, t1.Rows(0)("gross_amt"), ParameterDirection.Input)
            Dim pNCCDPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, t1.Rows(0)("NCCDPercent"), ParameterDirection.Input)
            Dim pNCCDAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, t1.Rows(0)("NCCDAmt"), ParameterDirection.Input)
            Dim pCessPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, t1.Rows(0)("CessPercent"), ParameterDirection.Input)
            Dim pTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, t1.Rows(0)("TradeRate"), ParameterDirection.Input)
            Dim pNetTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, t1.Rows(0)("NetTradeRate"), ParameterDirection.Input)
            Dim pNetRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, t1.Rows(0)("NetRate"), ParameterDirection.Input)
            Dim pPrevRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, t1.Rows(0)("PrevRate"), ParameterDirection.Input)
            Dim pTaxableAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, t1.Rows(0)("TaxableAmt"), ParameterDirection.Input)
            Dim pNetAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, t1.Rows(0)("NetAmt"), ParameterDirection.Input)
            ' BinID, dr_side, is_memo, itemtype, Excise and EDamt are fixed for every expiry
            ' entry, whatever the template holds.
            Dim pBinID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim pdr_side As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim pcreate_user As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim pis_memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim pCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, t1.Rows(0)("CessAmt"), ParameterDirection.Input)
            ' Every row written here is tagged "Expiry" in remarks.
            Dim premarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, "Expiry", ParameterDirection.Input)
            ' The new row carries the same reference as its template, which ties it to the stock
            ' line found in the search.
            Dim preferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim pisvalid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, t1.Rows(0)("isvalid"), ParameterDirection.Input)
            Dim pitemtype As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim pExcise As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim pEDamt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim pAddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, t1.Rows(0)("AddlCessRt"), ParameterDirection.Input)
            Dim pAddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, t1.Rows(0)("AddlCessAmt"), ParameterDirection.Input)

            params.Add(pJournalID)
            params.Add(pjournalGUID)
            params.Add(pitemID)
            params.Add(pbarcodeID)
            params.Add(mybatch)
            params.Add(pmybatch)
            params.Add(pexpdt)
            params.Add(pqty)
            params.Add(pfreeqty)
            params.Add(ptotqty)
            params.Add(ptotSaleQty)
            params.Add(pSaleUnitID)
            params.Add(pbillqty)
            params.Add(pbillUnitID)
            params.Add(pbillRate)
            params.Add(pTaxRate)
            params.Add(pprate)
            params.Add(pmrpall)
            params.Add(pmrpbeforetax)
            params.Add(pidiscPercent)
            params.Add(pTradeDiscPercent)
            params.Add(pSplDiscAmt)
            params.Add(pTaxID)
            params.Add(pTaxAfterDisc)
            params.Add(pTaxonFree)
            params.Add(pTaxPercent)
            params.Add(pTaxAmt)
            params.Add(pcst_rt)
            params.Add(pgross_amt)
            params.Add(pNCCDPercent)
            params.Add(pNCCDAmt)
            params.Add(pCessPercent)
            params.Add(pTradeRate)
            params.Add(pNetTradeRate)
            params.Add(pNetRate)
            params.Add(pPrevRate)
            params.Add(pTaxableAmt)
            params.Add(pNetAmt)
            params.Add(pBinID)
            params.Add(pdr_side)
            params.Add(pcreate_user)
            params.Add(pis_memo)
            params.Add(pCessAmt)
            params.Add(premarks)
            params.Add(preferance)
            params.Add(pisvalid)
            params.Add(pitemtype)
            params.Add(pExcise)
            params.Add(pEDamt)
            params.Add(pAddlCessRt)
            params.Add(pAddlCessAmt)

            ' Runs against the business data connection, the same one the search queried.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, params, -100)
            ' A false status shows the procedure's message and returns normally, so the caller's
            ' loop moves on to the next row.
            If CType(params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(params(2).Value.ToString)
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without writing anything, even after a search.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the expiry query from the picker date and binds the result to the grid, replacing any
    ''' earlier search result.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            ' The date goes through short-date text and back, which drops the time of day before
            ' it is formatted as yyyy-MM-dd for the query.
            Dim myDateTo As String = dtExpDt.Value.toshortdatestring
            Dim stDate As DateTime = System.Convert.ToDateTime(myDateTo)
            Dim format As [String] = "yyyy-MM-dd"

            GridControl1.Visible = True
            btnSaveDetails.Visible = True
            ' Clearing first keeps old rows out of view if the query below throws, since the form
            ' then shows an emptied table instead of the earlier result.
            Stock.Clear()
            Dim SQL As String = ""
            ' Only stock with positive SaleQty that has expired on or before the chosen date is
            ' listed, sorted by item name. The referance and SaleQty columns selected here are the
            ' ones the save handler reads.
            SQL = "SELECT ExpiryStockAll.batch, ExpiryStockAll.mrpall, " & _
            " ExpiryStockAll.SaleQty, ExpiryStockAll.ExpDt, ExpiryStockAll.referance,items.nm, items.mfgID, ExpiryStockAll.ItemID" & vbCrLf & _
            "                            FROM   (ExpiryStockAll INNER JOIN items " & vbCrLf & _
            "                            ON ExpiryStockAll.ItemID=items.hID) WHERE SaleQty > 0 AND ExpDt <= " & oLIB.Strings.ToSave(stDate.ToString(format)) & " ORDER BY items.nm"
            WaitWind.Start()

            ' The query returns a new table that replaces Stock, and the grid is rebound to it, so
            ' Save writes exactly the rows shown.
            Stock = oSQL.openQuery(SQL, eConnString.BussinessOrData, -100)
            GridControl1.DataSource = Stock
            GridControl1.Focus()

            WaitWind.Stop(Nothing)
            ' Zero rows still shows the grid and the save button, but saving then writes nothing.
            lblRecords.Text = Stock.Rows.Count.ToString & " records"
        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

End Class
End Namespace
