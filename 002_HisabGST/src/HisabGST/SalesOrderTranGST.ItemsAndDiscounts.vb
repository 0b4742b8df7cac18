' Fills and guards the line-item part of a sales order form. showPopUp takes the item selected in
' obs1 and the customer in _myCustomerID and finds a matching purchase ledger row and a prior
' sales row, from the previous-year database if needed. It copies their batch, stock, rates and
' discounts into the entry boxes. TagItemDiscount and TagTradeDiscount only compute percentages
' from the discount tables and do not touch the form. The remarks codes and the N and W keys on
' the bill rate rewrite the entry fields and then call koto. Form-level fields such as myBatch,
' tmpItemID and tmpPrevItem carry state between these handlers.
Option Explicit On

Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class SalesOrderTranGST
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Fills obsItemLedger with the purchase rows for the current batch and obsItemTran with a
    ''' prior sales row for this customer and item. It then copies values from their current rows
    ''' into the entry controls.
    ''' </summary>
    Private Sub showPopUp()
        Try
            'OPEN TRANSACTION FROM ITEM. Open in Items i.e. obs1
            Dim xPurchaseID As Integer = 0

            ' The purchase header ID comes from oLookList1, using the item's hID and the current
            ' myBatch. The rows of that header then become obsItemLedger.
            xPurchaseID = oLookList1.lookList_CurrentPurchaseBatch(CInt(obs1.Current("hID")), myBatch,
                                                                   3)
            'DESCRIBE ITEM LEDGER (ITEM TRAN) AVAILABLE ON THAT PURCHASE
            obsItemLedger.DataSource = oSQL.openQuery(
                "SELECT * FROM SalesOrderItemTran WHERE hID = " & xPurchaseID.ToString(), eConnString.BussinessOrData)

            'DESCRIBE SALES ITEMTRAN
            Dim IsValue As Integer
            Dim MaxItem As Integer

            ' Counts credit-side rows (dr_side = 0) for this item and customer. A nonzero count
            ' means the sales row is taken from the current-year data. Otherwise the previous-year
            ' path below is tried.
            IsValue = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM SalesOrderItemTran WHERE ItemID = " _
                                                   & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0"))
            Dim xSalesID As Integer = 0

            'FIND IF STOCK EXISTS IN CURRENT YEAR DB
            If IsValue > 0 Then
                xSalesID = CInt(oLookList1.lookList_CurrentSales(CInt(_myCustomerID), tmpItemID, 6))
                '2. ADDED   20 MARCH 2013
                obsItemTran.DataSource = oSQL.openQuery( _
                  "SELECT * FROM SalesOrderItemTran WHERE hID =" & xSalesID.ToString(), eConnString.BussinessOrData)
            Else
                ' Previous-year fallback: the connection string must be non-blank, the item must
                ' have rows there, and PreviousCompany must give a code. Each failed step loads a
                ' "WHERE 1=0" query instead. That gives an empty table, so obsItemTran.Count is 0
                ' and the discount boxes are left alone.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    'FIND STOCK IN PRIOR YEAR DB?
                    MaxItem = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM SalesOrderItemTran WHERE ItemID  = " _
                      & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear))

                    If MaxItem > 0 Then
                        Dim bk As String = ""

                        ' The company code is read with the default connection, not the
                        ' previous-year one.
                        bk = _
                          CStr(oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany"))

                        ' Only a code whose trimmed length is exactly three is used. For example,
                        ' a blank or two-character value falls through to the empty query.
                        If Len(bk.Trim) = 3 Then
                            xSalesID = _
                              oLookList1.lookList_PreviousSales(CInt(_myCustomerID), tmpItemID, bk, 6)

                            obsItemTran.DataSource = oSQL.openQuery( _
                              "SELECT * FROM SalesOrderItemTran WHERE hID =" & xSalesID.ToString(), oOPTION1.ConnPreviousYear, Nothing)

                        Else
                            obsItemTran.DataSource = oSQL.openQuery( _
                              "SELECT * FROM SalesOrderItemTran WHERE 1=0", oOPTION1.ConnPreviousYear, Nothing)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery( _
                          "SELECT * FROM SalesOrderItemTran WHERE 1=0", oOPTION1.ConnPreviousYear, Nothing)
                    End If
                Else
                    ' No previous-year connection is configured here, so the empty placeholder
                    ' table is opened on the default connection.
                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM SalesOrderItemTran WHERE 1=0")
                End If
            End If

            ' With no ledger row, only the batch box changes (to "."). Quantity, rates and expiry
            ' keep whatever they showed before.
            If obsItemLedger.Count > 0 Then
                '8.3.2013
                myBatch = CStr(obsItemLedger.Current("batch"))

                txtBatch.Text = myBatch
                txtMyBatch.Text = myBatch ''' UPDATED 12.10.2013

                ' Quantity is the saleQty held in BatchStock for this item and batch.
                ' oLIB.Strings.ToSave formats the batch text for the SQL string.
                txtQty.Text = _
                  CStr(oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemID = " & _
                    tmpItemID.ToString & " AND batch = " & oLIB.Strings.ToSave(myBatch)))

                txtBillRate.Text = CStr(obsItemLedger.Current("TradeRate"))
                txtMrpAll.Text = CStr(obsItemLedger.Current("mrpall"))
                PurchaseED = CDec(obsItemLedger.Current("EDamt"))

                ' A null expiry is replaced by oLIB.Dates.DateNull, because the date picker cannot
                ' take DBNull.
                dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))


            Else
                txtBatch.Text = "."
            End If

            ' Discount percentages are copied only when a sales row was found. Otherwise the boxes
            ' keep their earlier values.
            If obsItemTran.Count > 0 Then
                txtIDiscPer.Text = CStr(obsItemTran.Current("idiscPercent"))
                txtTDiscPer.Text = CStr(obsItemTran.Current("TradeDiscPercent"))
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the item grid modally in "Purchase" mode and returns its myChoice after disposal. If
    ''' an exception is caught, the function ends without Return, so it yields 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim frm As New frmItemListGrid
            frm.myEntryMode = "Purchase"
            frm.ShowDialog()
            frm.Dispose()
            Return frm.myChoice
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Function


    '----PROTOCOLS FOR ADD EDIT ----------------------------------

    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' Both checks run on their own. A closed page cancels the add, and so does a grid already
        ' at oOPTION1.max_bill rows (for example, 20 rows with max_bill 20).
        Try
            If IsPageOpen = False Then
                e.Cancel = True
            End If
            If DataGridView1.RowCount >= ModuleMain1.oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If

            ' Records the ItemID of the row that was current before the new row is added.
            If obs.Count > 0 Then
                tmpPrevItem = CInt(obs.Current("ItemID"))
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the purchase entry form modally and dims this form to 10% opacity meanwhile. Full
    ''' opacity and focus are restored once it closes.
    ''' </summary>
    Private Sub btnPurchase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim frm As New frmPurchaseMedicineWholesale
            Me.Opacity = 0.1
            frm.ShowDialog()
            frm.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the customer's item-level discount percent from the first matching item_discount
    ''' row, or 0 when there is none. Val parses the leading number of the text. After an exception
    ''' is shown, the result is 0.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) _
      As Decimal
        Try
            Dim lnIDiscount As Decimal = 0
            Using dt As DataTable = oSQL.openQuery( _
              "SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString _
              & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL")
                If dt.Rows.Count > 0 Then
                    lnIDiscount = CDec(Val(dt.Rows(0)("idiscPercent").ToString))
                End If
            End Using
            Return lnIDiscount
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Function
    ''' <summary>
    ''' Resolves the trade discount in three levels, and the first level that has a row wins. The
    ''' levels are: item_discount for this item and customer, then mfg_discount for the item's
    ''' manufacturer and this customer, then trade_discount for the customer alone. For example,
    ''' with no item row and a manufacturer row of 5, it returns 5 and never reads trade_discount.
    ''' If no level matches, it returns 0.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) _
      As Decimal
        Try
            Dim ltDiscount As Decimal = 0
            Dim myRowCount As Boolean = False


            Dim qry As String = String.Concat( _
                    "SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = ", myitemID.ToString, _
                    " AND customerID= ", myCustomerID.ToString)

            ' A Nothing or empty-text result counts as "no row", so myRowCount stays False and the
            ' manufacturer level is tried.
            Dim obj As Object = oSQL.Run.GetValue(qry, eConnString.BussinessOrData)

            If IsNothing(obj) = True Then
                ltDiscount = 0
                myRowCount = False
            Else
                If Len(obj.ToString) > 0 Then
                    myRowCount = True
                    ltDiscount = CDec(obj)
                End If
            End If


            'CHECK MANUFACTURER DISCOUNT FOR THE ITEM
            If myRowCount = False Then
                Dim mfg_ID As Integer = 0

                ' The item's manufacturer ID is the key for the second level.
                mfg_ID = CInt(oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " _
                                                & myitemID.ToString, eConnString.BussinessOrData))

                Using dt As DataTable = oSQL.openQuery( _
                  "SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT " _
                  & "NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & _
                  mfg_ID.ToString)

                    ' Setting myRowCount here stops the customer-wide level from overriding the
                    ' manufacturer discount.
                    If dt.Rows.Count > 0 Then
                        myRowCount = True
                        ltDiscount = CDec(Val(dt.Rows(0)("TradeDiscPercent").ToString))
                    End If
                End Using
            End If

            'CHECK CUSTOMER TRADE DISCOUNT
            If myRowCount = False Then
                Using dt As DataTable = oSQL.openQuery( _
                  "SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS " _
                  & "NOT NULL AND customerID= " & myCustomerID.ToString)

                    ' This last level does not need to set myRowCount, because nothing follows it.
                    If dt.Rows.Count > 0 Then
                        ltDiscount = CDec(Val(dt.Rows(0)("TradeDiscPercent").ToString))
                    End If
                End Using
            End If

            Return ltDiscount

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Function

    ''' <summary>
    ''' Cancels a delete when the line grid's source has no rows.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A quantity of zero or less puts focus back on the box. e.Cancel is not set, so validation
    ''' itself still completes.
    ''' </summary>
    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The remarks codes "R" and "F" are matched trimmed and in any case, then stored in uppercase.
    ''' Both codes move the entered quantity into the free quantity and zero the quantity and all
    ''' three discounts before calling koto. Only "R" also switches the tax combo to value 38 and
    ''' takes its percent.
    ''' </summary>
    Private Sub txtRemarks_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        Try
            If txtRemarks.Text.Trim.ToUpper = "R" Then
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text
                txtQty.Text = CStr(0)
                txtIDiscPer.Text = CStr(0)
                txtTDiscPer.Text = CStr(0)
                TxtExtraDiscount.Text = CStr(0)
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = CStr(0)
                TxtTaxPercent.Text = CStr(Val(cboTaxPercent.Text))
                koto()
            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then
                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text
                txtQty.Text = CStr(0)
                txtIDiscPer.Text = CStr(0)
                txtTDiscPer.Text = CStr(0)
                TxtExtraDiscount.Text = CStr(0)
                TxtTaxPercent.Text = CStr(Val(cboTaxPercent.Text))
                koto()

            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets per-item state before a new entry: no item, a conversion ratio of 1 and an empty
    ''' reference.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right click opens the item ledger report for a period the user picks. Opening value and
    ''' quantity are the sums of all ledger rows dated before the period start. These are passed to
    ''' the report together with the period bounds.
    ''' </summary>
    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button() = System.Windows.Forms.MouseButtons.Right Then
                If CDec(obs.Current("itemID")) > 0 Then
                    Dim ldtFrom As Date
                    Dim ldtTo As Date

                    Dim lnBalanceQty As Decimal
                    Dim lnBalanceVal As Decimal
                    Dim obj As Object

                    HisabSys.ZENVAREX.DialogTo.Periodx(ldtFrom, ldtTo, HisabSys.ePeriodSpan.OpenToClose, eSpanRestrict.RestrictDate1)

                    'TILL DATE
                    obj = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " _
                                                 & _
                                                 obs.Current("itemID").ToString & " AND journal_dt < " _
                                                 & oLIB.Dates.ToSaveSql(ldtFrom))
                    ' A null or empty SUM (no earlier rows) leaves the balance at its default of
                    ' 0.
                    If obj IsNot Nothing Then
                        If obj.ToString.Length > 0 Then
                            lnBalanceVal = CDec(obj)
                        End If
                    End If

                    obj = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " _
                                                & _
                                                obs.Current("itemID").ToString & " AND journal_dt < " _
                                                & oLIB.Dates.ToSaveSql(ldtFrom))
                    If obj IsNot Nothing Then
                        If obj.ToString.Length > 0 Then
                            lnBalanceQty = CDec(obj)
                        End If
                    End If


                    'CALL ITEM LEDGER REPORT
                    Dim myc As New ArrayList
                    myc.Add(ldtFrom)
                    myc.Add(ldtTo)
                    myc.Add(lnBalanceVal)
                    myc.Add(lnBalanceQty)

                    Dim mycReportAtt As HisabSys.sCrystalAttribs
                    mycReportAtt.SetDefault()    'INITIATE DEFAULT
                    mycReportAtt.WinTitle = "ITEMS LEDGER"
                    mycReportAtt.DisplayGroupTree = False
                    mycReportAtt.ShowGroupTreeButton = False

                    ' The record filter limits the report to this item and to journal dates within
                    ' the chosen period, both ends included.
                    HisabSAP.Reports.Preview("ReportItemsLedger.rpt", mycReportAtt, _
                      "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" _
                      & oLIB.Dates.ToSaveSql(ldtFrom) & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql( _
                      ldtTo) & ")", myc, Nothing)

                    Me.Focus()
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub lblBillRate_DoubleClick(sender As Object, e As EventArgs) Handles lblBillRate.DoubleClick
        ' The bill rate box can be unlocked only in add or edit mode. Double-clicking outside
        ' those modes locks it again.
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            txtBillRate.Enabled = True
        Else
            txtBillRate.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Same rule for the remarks box: it is editable only while adding or editing.
    ''' </summary>
    Private Sub lblRemarks_DoubleClick(sender As Object, e As EventArgs) Handles lblRemarks.DoubleClick
        If (oAEM1.addmode = True Or oAEM1.editmode = True) Then
            txtRemarks.Enabled = True
        Else
            txtRemarks.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' N treats the entered rate as tax-inclusive and strips tax and cess from it: rate × 100 /
    ''' (100 + tax% + cess%). For example, 118 with 18% tax and 0% cess gives 118 × 100 / 118 = 100.
    ''' Discounts are cleared first.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                txtMyBatch.Focus()

                'MAKE THE DISCOUNT BLANK
                txtIDiscPer.Text = CStr(0)
                txtTDiscPer.Text = CStr(0)
                TxtExtraDiscount.Text = CStr(0)

                txtBillRate.Text =
                 CStr(((txtBillRate.Value * CDec(100)) / (CDec(100) + TxtTaxPercent.Value +
                 txtCessPercent.Value)))

                'THIS IS REQUIRED 26.6.2013
                koto()
            End If

            ' W replaces the rate with rate2 from PriceList for the selected item, clears the
            ' discounts and calls koto. This happens only when rate2 is present and positive.
            If e.KeyCode = Keys.W Then
                Dim obj As Object
                obj =
                    oSQL.Run.GetValue("SELECT rate2 FROM PriceList WHERE itemID = " &
                                      obs1.Current("hID").ToString, eConnString.BussinessOrData)

                If obj IsNot Nothing Then
                    If obj > 0 Then
                        txtMyBatch.Focus()

                        txtIDiscPer.Text = CStr(0)
                        txtTDiscPer.Text = CStr(0)
                        TxtExtraDiscount.Text = CStr(0)

                        txtBillRate.Text = CStr(obj)

                        'This is required 26.6.2013
                        koto()
                    End If
                End If
            End If


        Catch ex As Exception
            ' Errors in this handler are reported through HisabError.clsCommon.ShowError instead
            ' of MyError.ViewSingle.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub


End Class
End Namespace
