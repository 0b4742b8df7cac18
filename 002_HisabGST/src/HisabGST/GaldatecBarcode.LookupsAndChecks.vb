' Supports a sales-entry form by looking up and checking data for the current customer
' (_myCustomerID) and item. It loads the customer's credit figures and the current item row when
' the form is shown, and shows that customer's recent sales of an item. It resolves item and trade
' discount percentages, saves an item discount, guards adding and deleting lines, and reacts to
' field edits. Rows are shared through two binding sources: obs holds the entry rows, with itemID,
' and obs1 holds the matching item, with hID. IsPageOpen is set in Shown and read by BeforeAdd, so
' lines cannot be added until Shown has finished its credit lookups.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB

Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Saves the percent in txtIDiscPer as this customer's discount for the item in obs1, updating
    ''' the item_discount row when one exists and inserting one otherwise.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()

        ' The empty Then branch means nothing is saved at all when the role lacks
        ' EditDiscountChart.
        If LocalUsrRole.EditDiscountChart = False Then
        Else
            Try
                ' Only mode 2 writes; mode 1 and any other value leave the table untouched.
                Select Case myItemDisc
                    Case 1

                    Case 2
                        ' If the count comes back as Nothing, neither the update nor the insert
                        ' runs.
                        Dim count As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString(), eConnString.BussinessOrData)
                        If count IsNot Nothing Then
                            ' A count above zero updates every row matching customer and item;
                            ' zero falls through to the insert.
                            If count > 0 Then
                                Dim myUpdateSql As New sUpdateSQL
                                myUpdateSql.TABLEc = "item_discount"
                                myUpdateSql.SETc = GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                                myUpdateSql.WHEREc = "customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString
                                ' Failures here show the message and the stack trace in two
                                ' separate boxes instead of going through ShowError.
                                Try
                                    oSQL.Run.UpdateCommand(myUpdateSql.GetSql())
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally

                                End Try
                            Else
                                Dim myTable As String = "item_discount"
                                Dim myFields As String = "customerid,itemID,idiscPercent"
                                ' The values are joined as raw text; for example, customer 12,
                                ' item 340 and percent 5 give "12,340,5".
                                Dim myValues As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtIDiscPer.Text.ToString
                                Try
                                    oSQL.Run.InsertCommand(myTable, myFields, myValues, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            End If
                        End If
                End Select
            Catch ex As Exception
                Call HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Red marks a negative gross profit and yellow-green marks zero or more; only DisabledColors
    ''' is set, so the colour shows while the box is disabled.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If
        Catch ex As System.Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub GaldatecGeneralWholeSaleGST_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' N2 of the customer's account is used as the due limit.
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            ' The available limit is the due limit minus the present balance; for example, 50000 −
            ' 12000 gives 38000.
            lnAvailableLimit = lnDueLimit - lnPresentDue
            ' This is reached only if both lookups succeed; if either throws, IsPageOpen is left
            ' unchanged and BeforeAdd will keep cancelling.
            IsPageOpen = True
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try


        ' obs1 follows the item of the current entry row; with no rows, the "1 = 0" query binds
        ' the same columns with no data.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If
    End Sub

    ''' <summary>
    ''' Returns the picker's myChoice, read after the dialog is disposed; if an exception occurs,
    ''' the function ends without a Return and yields 0.
    ''' </summary>
    Private Function ShowItemList() As Int32
        Try
            Dim myForm As New frmItemListsStockGrid

            myForm.ShowDialog()
            myForm.Dispose()
            Return myForm.myChoice
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a two-item list: the chosen item at index 0 and its quantity at index 1. After an
    ''' exception the list may be empty or hold only the first entry.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim myChoiceList As New ArrayList
        Try
            Dim myForm As New frmItemListsStockGrid
            ' Gives the picker the journal date.
            myForm.myJournal_Dt = myJournal_Dt
            myForm.ShowDialog()
            myForm.Dispose()
            myChoiceList.Add(myForm.myChoice)
            myChoiceList.Add(myForm.myChoiceQty)
            Return myChoiceList
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
        Return myChoiceList
    End Function

    ''' <summary>
    ''' Fills dgvPreviousSales with the five latest sales (dr_side = 0) of the item to this
    ''' customer, taken from the current data when any exist. Otherwise it uses the previous-year
    ''' connection, and it falls back to an empty result with the same columns.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)

        Try
            Dim myCount As Integer = 0
            Dim myCountPrevious As Integer = 0

            ' The count decides whether the current data has any rows before the grid query runs.
            myCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            If myCount > 0 Then
                dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", eConnString.BussinessOrData, -100)
            Else
                ' An empty or blank previous-year connection string skips the previous-year lookup
                ' entirely.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    myCountPrevious = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If myCountPrevious > 0 Then
                        Dim myConnectionPreviousCompany As String = ""
                        ' co_code1 is read through the default connection, not the previous-year
                        ' one.
                        myConnectionPreviousCompany = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        ' Previous-year rows are loaded only when co_code1 trims to exactly 3
                        ' characters; otherwise the grid is emptied.
                        If Len(myConnectionPreviousCompany.Trim) = 3 Then
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear, Nothing, -100)
                        Else
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                    Else
                        ' The previous year has no such sales, so the grid gets the columns with
                        ' no rows.
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                Else
                    ' There is no previous-year connection, so the query runs on the current data
                    ' and returns no rows.
                    dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels adding a line when the form is not yet open or the grid already holds max_bill rows;
    ''' for example, with max_bill 20 and 20 rows, adding is refused.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            ' No exit here, so the row-count check below still runs and may show its message too.
            If Not IsPageOpen Then e.Cancel = True
            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPurchase_Click(sender As Object, e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim myForm As New frmPurchaseMedicineWholesale
            Me.Opacity = 0.1
            myForm.ShowDialog()
            myForm.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first non-null idiscPercent for this customer and item, or 0 when none exists;
    ''' Val reads the leading number of the text.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Int32, ByVal myitemID As Int32) As Decimal
        Dim myPercent As Decimal = 0
        Try
            Using dtTmp = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL", -100)
                If dtTmp.Rows.Count > 0 Then
                    myPercent = Val(dtTmp.Rows(0)("idiscPercent").ToString)
                End If
            End Using
            ' If an exception occurs, this Return is skipped and the function yields 0.
            Return myPercent
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Resolves the trade discount by falling back through three tables and keeping the first value
    ''' found: item-level in item_discount, then manufacturer-level in mfg_discount, then
    ''' customer-wide in trade_discount. For example, with no item row and a manufacturer row of
    ''' 7.5, it returns 7.5 and trade_discount is not read.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Int32, ByVal myitemID As Int32) As Decimal
        Dim myPercent As Decimal = 0
        Try
            Dim IsItemDisc As Boolean = False
            Dim tmpValue As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(tmpValue) Then
                myPercent = 0
                IsItemDisc = False
            Else
                ' A value that converts to empty text leaves IsItemDisc False, so the lookup falls
                ' through to the manufacturer level.
                If Len(tmpValue.ToString) > 0 Then
                    IsItemDisc = True
                    myPercent = tmpValue
                End If
            End If
            If IsItemDisc = False Then
                Dim tmpMfgID As Int32 = 0
                ' The item's mfgID links it to the manufacturer discount row.
                tmpMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dtTmp = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & tmpMfgID.ToString, -100)
                    If dtTmp.Rows.Count > 0 Then
                        IsItemDisc = True
                        myPercent = Val(dtTmp.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            ' IsItemDisc is also set by the manufacturer branch, so the customer-wide table is
            ' read only when both earlier levels found nothing.
            If IsItemDisc = False Then
                Using dtTmp = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dtTmp.Rows.Count > 0 Then
                        ' With no customer-wide row either, the result stays 0.
                        myPercent = Val(dtTmp.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If
            Return myPercent
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Cancels deletion when the binding source has no rows.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A quantity of zero or less only moves focus back to the box; e.Cancel is left
            ' untouched.
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entering R or F in remarks (any case, surrounding spaces ignored) turns the line into a free
    ''' line. The letter is stored in upper case and the quantity moves to free. Quantity and all
    ''' discounts are zeroed, the tax percent is taken from the combo, and koto is called.
    ''' </summary>
    Private Sub txtRemarks_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        Try

            If txtRemarks.Text.Trim.ToUpper = "R" Then
                txtRemarks.Text = "R"
                ' Free must be copied before quantity is zeroed; for example, quantity 10 becomes
                ' free 10 and quantity 0.
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' R also selects the combo entry with value 38 before the tax percent is read from
                ' the combo's text; F keeps whatever the combo shows.
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = 0
                ' Val takes the leading number of the combo text, so "5%" gives 5.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                Call koto()
            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then
                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                Call koto()
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the item-selection state: no item, a conversion ratio of 1 and an empty reference.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right click on the item button opens the item ledger report for the current entry's item
    ''' over a period picked in a dialog. The opening trade value and quantity are summed from
    ''' ledger rows dated before the period starts.
    ''' </summary>
    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If obs.Current("itemID") > 0 Then
                    Dim myFromDate As DateTime, myToDate As DateTime
                    Dim myOpeningTradeValue As Decimal
                    Dim myOpeningQty As Decimal
                    ' The dialog fills myFromDate and myToDate through its arguments.
                    Call ZENVAREX.DialogTo.Periodx(myFromDate, myToDate, ePeriodSpan.OpenToClose, 0, True, True)
                    Dim oProdVal As Object
                    ' SUM yields no value when there are no earlier rows; the length check then
                    ' leaves the opening value at 0.
                    oProdVal = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(myFromDate))
                    If Not oProdVal Is Nothing Then
                        If (oProdVal.ToString.Length > 0) Then myOpeningTradeValue = CDec(oProdVal)
                    End If

                    '-- signed quantity of item :-
                    Dim oSignedQty As Object
                    oSignedQty = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(myFromDate))

                    If Not oSignedQty Is Nothing Then
                        If (oSignedQty.ToString.Length > 0) Then myOpeningQty = CDec(oSignedQty)
                    End If

                    ' The values go to the report in this order: from date, to date, opening
                    ' value, opening quantity.
                    Dim uArray As New System.Collections.ArrayList
                    uArray.Add(myFromDate)
                    uArray.Add(myToDate)
                    uArray.Add(myOpeningTradeValue)
                    uArray.Add(myOpeningQty)

                    Dim sca As New HisabSys.sCrystalAttribs
                    sca.SetDefault()
                    sca.WinTitle = "ITEMS LEDGER"
                    sca.DisplayGroupTree = False
                    sca.ShowGroupTreeButton = False

                    ' The selection formula includes both the from date and the to date.
                    HisabSAP.Reports.Preview("ReportItemsLedger.rpt", sca, _
                   "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(myFromDate) & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(myToDate) & ")", uArray, Nothing)
                    Me.Focus()
                End If
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
