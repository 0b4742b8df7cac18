' Maintains per-customer discount charts and loads the credit and sales history shown while items
' are added to a sales bill. The discount writers count matching rows and then either update the
' existing row or insert a new one, choosing item, manufacturer or customer-wide tables by a mode
' number. Shown computes the credit figures and sets IsPageOpen, which BeforeAdd checks before it
' allows a new row, so _myCustomerID must be set before the form is shown. showPopUp and
' ShowDgvPreviousSales read sales from the current-year database and fall back to the
' previous-year connection when the current year has none. Shared fields such as obs1, myBatch,
' tmpItemID and tmpPrevItem carry the selected item between these handlers.
Imports HisabSys.oOrderMaster
Imports HisabSys.odt
Imports HisabSys.MyCrystalReportViewer
Imports HisabSys.DataMaster
Imports HisabGST.GSTfuncLooks
Imports HisabSys
Imports HisabSys.MyError
Imports HisabSys.oLIB

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits oFormBase

    ''' <summary>
    ''' Passed to the item list dialog in ShowItemListArray so the stock grid can work from the
    ''' bill's journal date.
    ''' </summary>
    Public Property myJournal_Dt As Date

    '--For Credit Control

    Public Property myCustomerID As Integer
        Get
            ' The discount, credit and sales queries read _myCustomerID directly, so a value set
            ' through this property is what they all use.
            Return _myCustomerID
        End Get
        Set(value As Integer)
            _myCustomerID = value
        End Set
    End Property

    ''' <summary>
    ''' Saves txtIDiscPer as the item discount for the current customer and the item in obs1, but
    ''' only when myItemDisc is 2. Mode 1 and any other value write nothing.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        ' Users whose role lacks EditDiscountChart leave the chart unchanged, and no message is
        ' shown.
        If LocalUsrRole.EditDiscountChart = False Then
            Return
        End If

        Try
            Select Case myItemDisc
                Case 1  'No effect or from all independent totally 
                Case 2  'Individual Customer
                    ' The row count decides between update and insert, so each customer and item
                    ' pair keeps a single row as long as rows are only added here.
                    Dim obj = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " &
                                   _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If obj IsNot Nothing Then
                        If obj > 0 Then
                            Dim sq As New sUpdateSQL
                            sq.TABLEc = "item_discount"
                            ' GetExpr builds the SET clause with the percent treated as numeric.
                            sq.SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                            sq.WHEREc = "customerid= " &
                                   _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(sq.GetSql)
                            Catch ex As Exception
                                ' Failures are shown in two message boxes and are not rethrown, so
                                ' the outer handler only sees errors from the count query or from
                                ' reading obs1.
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim SqlTableName As String = "item_discount"
                            Dim SqlFieldNames As String = "customerid,itemID,idiscPercent"
                            ' Values are joined with commas and are not quoted, so the textbox
                            ' must hold a plain number for the insert to succeed.
                            Dim SqlFieldValues As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtIDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(SqlTableName, SqlFieldNames, SqlFieldValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If       'obj exists
                    End If          'if obj is not nothing
            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves TxtHiddenDiscount by mode. Mode 2 keys the row on customer and item in item_discount,
    ''' mode 3 on customer and manufacturer in mfg_discount, and mode 4 on the customer alone in
    ''' Hidden_discount. Mode 1 writes nothing.
    ''' </summary>
    Private Sub InsertUpdateHiddenDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then
            Return
        End If


        Try
            Select Case myHiddenDisc
                Case 1  'No effect or from all independent totally 

                Case 2  'Individual Customer
                    Dim obj = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " &
                                   _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If obj IsNot Nothing Then
                        If obj > 0 Then
                            Dim sq As New sUpdateSQL
                            sq.TABLEc = "item_discount"
                            ' This updates only HiddenDiscPercent on the shared item_discount row.
                            ' If this branch inserts the row first, a later item-discount save
                            ' finds it through the count and updates it instead of adding a second
                            ' row.
                            sq.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString, eDataType.Numeric)
                            sq.WHEREc = "customerid= " &
                                   _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(sq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim SqlTableName As String = "item_discount"
                            Dim SqlFieldNames As String = "customerid,itemID,HiddenDiscPercent"
                            Dim SqlFieldValues As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & TxtHiddenDiscount.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(SqlTableName, SqlFieldNames, SqlFieldValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If       'obj exists
                    End If          'if obj is not nothing

                Case 3  'Manufacturer Wise
                    Dim tmpMfgID As Integer = 0
                    ' The manufacturer comes from the item's own record. For example, if item 10
                    ' has mfgID 4, the row keyed on this customer and 4 holds one hidden discount
                    ' for all of that manufacturer's items.
                    tmpMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim obj = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " &
                                  _myCustomerID.ToString & " AND mfgID = " & tmpMfgID.ToString, eConnString.BussinessOrData)
                    If obj IsNot Nothing Then
                        If obj > 0 Then
                            Dim sq As New sUpdateSQL
                            sq.TABLEc = "mfg_discount"
                            sq.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString, eDataType.Numeric)
                            sq.WHEREc = "customerid= " &
                                   _myCustomerID.ToString & " AND mfgID = " & tmpMfgID.ToString
                            Try
                                oSQL.Run.UpdateCommand(sq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim SqlTableName As String = "mfg_discount"
                            Dim SqlFieldNames As String = "customerid,mfgID,HiddenDiscPercent"
                            Dim SqlFieldValues As String = _myCustomerID.ToString & "," & tmpMfgID.ToString & "," & TxtHiddenDiscount.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(SqlTableName, SqlFieldNames, SqlFieldValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If       'obj exists
                    End If          'if obj is not nothing


                Case 4  'Customer Specific
                    Dim obj = oSQL.Run.GetValue("SELECT count(customerid) FROM Hidden_discount WHERE customerid= " &
                                  _myCustomerID.ToString, eConnString.BussinessOrData)
                    ' Hidden_discount has no item or manufacturer column, so one percent applies
                    ' to the customer as a whole.
                    If obj > 0 Then
                        Dim sq As New sUpdateSQL
                        sq.TABLEc = "Hidden_discount"
                        sq.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString, eDataType.Numeric)
                        sq.WHEREc = "customerid= " &
                               _myCustomerID.ToString
                        Try
                            oSQL.Run.UpdateCommand(sq.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally
                        End Try
                    Else
                        Dim SqlTableName As String = "Hidden_discount"
                        Dim SqlFieldNames As String = "customerid,HiddenDiscPercent"
                        Dim SqlFieldValues As String = _myCustomerID.ToString & "," & TxtHiddenDiscount.Text.ToString
                        Try
                            oSQL.Run.InsertCommand(SqlTableName, SqlFieldNames, SqlFieldValues, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally
                        End Try
                    End If       'obj exists

            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the disabled-state background red for a negative gross profit. Zero and positive
    ''' values show YellowGreen.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As Object, e As EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Computes the available credit as the limit minus the present balance. For example, a limit
    ''' of 50000 with a balance of 32000 leaves 18000. IsPageOpen is set only after these queries
    ''' succeed, so a failure here keeps BeforeAdd cancelling every new row.
    ''' </summary>
    Private Sub GaldatecGST_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'For Credit Control
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue
            IsPageOpen = True
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        ' obs1 gets the ItemsList row for the item under the bill cursor. With no bill rows, WHERE
        ' 1 = 0 returns an empty table with the same columns, so bindings to obs1 still resolve.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery(
                "SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery(
                "SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If

    End Sub

    ''' <summary>
    ''' Fills the entry fields from the purchase batch ledger and the customer's last sale of the
    ''' item.
    ''' </summary>
    Private Sub showPopUp()
        Try
            Dim tmpBatch As Integer = 0
            ' The lookup receives obs1's item and the current myBatch, and it returns the hID of
            ' the ItemLedgerForSalePurchaseGrid row to load.
            tmpBatch = oLookList1.lookList_CurrentPurchaseBatch(obs1.Current("hID"), myBatch, 3)
            obsItemLedger.DataSource = oSQL.openQuery(
                "SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE hID = " & tmpBatch.ToString, eConnString.BussinessOrData)


            'Sale Detail
            Dim tmpCount As Integer = 0
            Dim tmpCountPreviousLink As Integer = 0
            ' This counts using the class-level tmpItemID, not obs1, so the caller must already
            ' have set tmpItemID to the item being shown.
            tmpCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " &
                                     tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")


            Dim tmpSaleTranID As Integer = 0
            ' Current-year sales win. Otherwise the previous-year connection is tried, but only
            ' when it is configured, and that path also needs a company code that is exactly three
            ' characters after trimming.
            If tmpCount > 0 Then
                tmpSaleTranID = oLookList1.lookList_CurrentSales(_myCustomerID, tmpItemID, 6)
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & tmpSaleTranID.ToString)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim()) > 0 Then
                    tmpCountPreviousLink = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " &
                                 tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)

                    If tmpCountPreviousLink > 0 Then
                        Dim co_code1 As String = ""
                        ' The company code is read through the current connection and then passed
                        ' to the previous-year sales lookup.
                        co_code1 = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        If Len(co_code1.Trim()) = 3 Then
                            tmpSaleTranID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, co_code1)
                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & tmpSaleTranID.ToString, oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        ' If previous-year sales exist but the code is not three characters,
                        ' neither branch assigns obsItemTran, so it keeps its earlier data.
                        obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear)
                    End If
                Else
                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0")
                End If

            End If


            'End Sale Detail

            If obsItemLedger.Count > 0 Then
                ' A null batch becomes an empty string. myBatch is written back here, so the next
                ' purchase-batch lookup starts from this batch.
                myBatch = IIf(IsDBNull(obsItemLedger.Current("batch")), "", obsItemLedger.Current("batch"))
                txtBatch.Text = myBatch
                txtMyBatch.Text = myBatch
                ' The quantity is read from BatchStock for this item and batch, with the batch
                ' text formatted by oLIB.Strings.ToSave.
                txtQty.Text = oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND batch = " & oLIB.Strings.ToSave(myBatch))
                txtBillRate.Text = obsItemLedger.Current("TradeRate")
                txtMrpAll.Text = obsItemLedger.Current("mrpall")
                PurchaseED = obsItemLedger.Current("EDamt")
                TxtPrate.Text = obsItemLedger.Current("Prate")
                ' A null expiry is shown as oLIB.Dates.DateNull.
                dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                txtIdisP.Text = obsItemLedger.Current("IdiscPercent")
                txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
            Else
                ' A dot marks that no purchase ledger row was found, and the other fields keep
                ' their earlier values.
                txtBatch.Text = "."
            End If

            ' Discounts from the last sale overwrite the textboxes. With no sale found, they keep
            ' whatever they held before.
            If obsItemTran.Count > 0 Then
                txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the stock grid modally and returns the chosen item. On an exception, control jumps to
    ''' the end label and the function returns the Integer default of 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim frm As New frmItemListsStockGrid
            frm.ShowDialog()
            frm.Dispose()
            Return frm.myChoice
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            GoTo line1
        End Try
line1:
    End Function

    ''' <summary>
    ''' Returns a list of two values: the chosen item, then the chosen quantity. On an exception the
    ''' list is returned empty, so callers should check Count before indexing.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim retArray As New ArrayList
        Try
            Dim frm As New frmItemListsStockGrid
            ' tmpPrevItem is the item recorded by BeforeAdd, which lets the dialog start from the
            ' last item on the bill.
            frm.myPrevItem = tmpPrevItem
            frm.myJournal_Dt = myJournal_Dt
            frm.ShowDialog()
            frm.Dispose()
            retArray.Add(frm.myChoice)
            retArray.Add(frm.myChoiceQty)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        Return retArray
    End Function


    ''' <summary>
    ''' Shows up to five of the customer's latest sales of the item, newest journal_dt first, using
    ''' the same current-year then previous-year fallback as showPopUp.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(tmpItemID As Integer)
        Try
            Dim tmpCount As Integer = 0
            Dim tmpCountPreviousLink As Integer = 0
            tmpCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " &
                                     tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            If tmpCount > 0 Then
                dgvPreviousSales.DataSource = oSQL.openQuery(
                "SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" &
                                    _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", eConnString.BussinessOrData, -100)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim()) > 0 Then
                    tmpCountPreviousLink = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " &
                                 tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)

                    If tmpCountPreviousLink > 0 Then
                        Dim co_code1 As String = ""
                        co_code1 = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        If Len(co_code1.Trim()) = 3 Then
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " &
                                _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                    Else
                        ' The empty WHERE 1 = 0 queries keep the same column list, so the grid
                        ' columns stay in place when there are no sales.
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                Else
                    dgvPreviousSales.DataSource = oSQL.openQuery(
                "SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks new bill rows until Shown has finished, and when the grid already holds max_bill
    ''' rows. For example, with max_bill 20 and 20 rows, a message is shown and the add is
    ''' cancelled.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If Not IsPageOpen Then e.Cancel = True

            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached") : e.Cancel = True
            End If

            ' This runs even when the add was cancelled above, so tmpPrevItem always follows the
            ' current bill row.
            If obs.Count > 0 Then tmpPrevItem = obs.Current("ItemID")
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dims this form to 0.1 opacity while the purchase form is open as a modal dialog, then
    ''' restores full opacity and focus.
    ''' </summary>
    Private Sub btnPurchase_Click(sender As Object, e As EventArgs) Handles btnPurchase.Click
        Try
            Dim fp As New frmPurchaseMedicineWholesale
            Me.Opacity = 0.1
            fp.ShowDialog()
            fp.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored item discount for the given customer and item. The local myItemDisc hides
    ''' the class member of the same name used by InsertUpdateItemDiscChart.
    ''' </summary>
    Private Function TagItemDiscount(myCustomerID As Integer, myitemID As Integer) As Decimal
        Dim myItemDisc As Decimal = 0D

        Try

            Using dt = oSQL.openQuery(
                "SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString &
                " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL", -100)
                ' Rows with a null percent are excluded by the query, so no row means 0. Val reads
                ' the leading number of the text.
                If dt.Rows.Count > 0 Then
                    myItemDisc = Val(dt.Rows(0).Item("idiscPercent").ToString)
                End If
            End Using

            Return myItemDisc
        Catch ex As Exception
            ' After the error is shown, the function ends without a Return and yields the Decimal
            ' default of 0.
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Function

End Class
End Namespace
