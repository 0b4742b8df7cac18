' Holds the discount-chart saving, pop-up filling and item-picking logic for frmMfgInput, all
' scoped to the customer in _myCustomerID and the item selected in obs1. The two InsertUpdate
' methods update or insert a discount percent, choosing the table from a mode value. showPopUp and
' ShowDgvPreviousSales read the current data connection first and fall back to the previous-year
' connection in oOPTION1. frmMfgInput_Shown computes the customer's available credit and sets
' IsPageOpen. oAEM1_BeforeAdd checks IsPageOpen and cancels new rows while it is false.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Saves the item-level discount percent from txtIDiscPer for this customer and the obs1 item
    ''' into item_discount. It writes only when myItemDisc is 2; 1 and any other value leave the
    ''' table untouched. Nothing runs without the EditDiscountChart permission.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try
            ' VB Select Case does not fall through, so the empty Case 1 exits the Select without
            ' reaching the Case 2 code.
            Select Case myItemDisc

                Case 1
                Case 2

                    Dim ssql As Object
                    ' The row count picks update or insert: a count of 1 updates the existing row
                    ' and 0 inserts a new one. If GetValue yields Nothing, neither path runs.
                    ssql = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not ssql Is Nothing Then
                        If ssql > 0 Then
                            Dim oUp As New sUpdateSQL
                            oUp.TABLEc = "item_discount"
                            ' The update passes the raw textbox text to oLIB.GetExpr, while the
                            ' insert path below converts the text with Val.
                            oUp.SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString)
                            oUp.WHEREc = "customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(oUp.GetSql)

                            Catch ex As Exception
                                ' These inner handlers show the message and stack trace and
                                ' swallow the error, so SQL failures never reach the outer
                                ' MyError.ViewSingle.
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim table As String = "item_discount"
                            Dim fields As String = "customerid,itemID,idiscPercent"
                            ' Val reads the leading number, so blank text becomes 0 and "12.5x"
                            ' becomes 12.5. The invariant culture makes the decimal separator a
                            ' period whatever the machine locale.
                            Dim values As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & Val(txtIDiscPer.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(table, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If

                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Saves the hidden discount percent from TxtHiddenDiscount, with myHiddenDisc choosing the
    ''' scope. Mode 2 writes the item row in item_discount, 3 writes the row for the item's mfgID in
    ''' mfg_discount, and 4 writes one row per customer in Hidden_discount. Mode 1 and unknown
    ''' values do nothing.
    ''' </summary>
    Private Sub InsertUpdateHiddenDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try
            Select Case myHiddenDisc

                Case 1
                Case 2

                    Dim ssql As Object
                    ssql = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not ssql Is Nothing Then
                        If ssql > 0 Then
                            Dim oUp As New sUpdateSQL
                            oUp.TABLEc = "item_discount"
                            oUp.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString)
                            ' The WHERE clause repeats the key from the count query, so the update
                            ' reaches exactly the row that was counted.
                            oUp.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(oUp.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim table As String = "item_discount"
                            Dim fields As String = "customerid,itemID,HiddenDiscPercent"
                            Dim values As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & Val(TxtHiddenDiscount.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(table, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If

                Case 3
                    Dim MyitemID As Integer = 0
                    ' The mfgID stored on the selected Items row becomes the key for both the
                    ' count and the write into mfg_discount.
                    MyitemID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim ssql As Object
                    ssql = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & MyitemID.ToString, eConnString.BussinessOrData)
                    If Not ssql Is Nothing Then
                        If ssql > 0 Then
                            Dim oUp As New sUpdateSQL
                            oUp.TABLEc = "mfg_discount"
                            oUp.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString)
                            oUp.WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & MyitemID.ToString
                            Try
                                oSQL.Run.UpdateCommand(oUp.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim table As String = "mfg_discount"
                            Dim fields As String = "customerid,mfgID,HiddenDiscPercent"
                            Dim values As String = _myCustomerID.ToString & "," & MyitemID.ToString & "," & Val(TxtHiddenDiscount.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(table, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 4

                    Dim ssql As Object
                    ' Hidden_discount is keyed by customerid alone, so this rate covers the
                    ' customer regardless of the selected item.
                    ssql = oSQL.Run.GetValue("SELECT count(customerid) FROM Hidden_discount WHERE customerid= " & _myCustomerID.ToString, eConnString.BussinessOrData)

                    If ssql > 0 Then
                        Dim oUp As New sUpdateSQL
                        oUp.TABLEc = "Hidden_discount"
                        oUp.SETc = oLIB.GetExpr("HiddenDiscPercent", TxtHiddenDiscount.Text.ToString)
                        oUp.WHEREc = "customerid= " & _myCustomerID.ToString
                        Try
                            oSQL.Run.UpdateCommand(oUp.GetSql)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally
                        End Try
                    Else
                        ' The customer has no Hidden_discount row yet, so this branch creates one
                        ' holding only the customer id and the percent.
                        Dim table As String = "Hidden_discount"
                        Dim fields As String = "customerid,HiddenDiscPercent"
                        Dim values As String = _myCustomerID.ToString & "," & Val(TxtHiddenDiscount.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        Try
                            oSQL.Run.InsertCommand(table, fields, values, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally
                        End Try
                    End If

                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Sets the disabled-state back colour from the sign of the gross profit: -0.01 shows red,
    ''' while 0 or more shows yellow-green.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As Object, e As System.EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Reads the due limit (N2 in accDetails) and the present NetBalance. The available limit is
    ''' their difference: a limit of 50000 and a balance of 32000 give 18000.
    ''' </summary>
    Private Sub frmMfgInput_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue
            ' IsPageOpen is set only after both lookups succeed; if either throws, it keeps its
            ' earlier value.
            IsPageOpen = True
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try


        ' Binds obs1 to the ItemsList row for the current line's itemID. With no lines, WHERE 1 =
        ' 0 returns the column layout with no rows, so the bindings still resolve.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
        End If
    End Sub
#Region "Custom_Control_Events"

#End Region
    ''' <summary>
    ''' Fills the batch, rate and expiry fields from the item's current purchase batch ledger row.
    ''' It fills the discount fields from the customer's latest sale of the item. The batch lookup
    ''' uses obs1.Current("hID") while the sales queries use the form's tmpItemID, so both should
    ''' point at the same item when this runs.
    ''' </summary>
    Private Sub showPopUp()
        Try
            Dim batchID As Integer = 0

            ' The ledger row id comes from lookList_CurrentPurchaseBatch, given the item, the
            ' current myBatch and 3, and loads a single row into obsItemLedger.
            batchID = oLookList1.lookList_CurrentPurchaseBatch(obs1.Current("hID"), myBatch, 3)
            obsItemLedger.DataSource = oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE hID = " & batchID.ToString, eConnString.BussinessOrData)

            Dim tmpCount As Integer = 0
            Dim tmpCount1 As Integer = 0
            ' CrAccID set to the customer with dr_side = 0 selects sale lines to this customer in
            ' the current data.
            tmpCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")

            Dim ITranID As Integer = 0
            If tmpCount > 0 Then
                ITranID = oLookList1.lookList_CurrentSales(_myCustomerID, tmpItemID, 6) 'If no available batch than pls dont pass batch to get a ledger according to qty

                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & ITranID.ToString, eConnString.BussinessOrData)
            Else
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData)
                ' Falls back to the previous-year connection only when one is configured
                ' (non-blank after Trim).
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    tmpCount1 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If tmpCount1 > 0 Then
                        Dim tmpCoID As String = ""
                        tmpCoID = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        ' The previous-year lookup runs only for a company code of exactly three
                        ' characters; otherwise obsItemTran keeps the empty result bound above.
                        If Len(tmpCoID.Trim) = 3 Then
                            ITranID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, tmpCoID, 6) 'If no available batch than pls dont pass batch to get a ledger according to qty

                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & ITranID.ToString, oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear)
                    End If
                End If
            End If

            ' Copying the ledger batch into myBatch replaces the batch passed to the lookup on the
            ' next call. The quantity comes from BatchStock saleQty for this item and batch.
            If obsItemLedger.Count > 0 Then
                myBatch = obsItemLedger.Current("batch")
                txtBatch.Text = myBatch
                txtMyBatch.Text = myBatch
                txtQty.Text = oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND batch = " & oLIB.Strings.ToSave(myBatch))
                txtBillRate.Text = obsItemLedger.Current("TradeRate")
                txtMrpAll.Text = obsItemLedger.Current("mrpall")
                PurchaseED = obsItemLedger.Current("EDamt")
                TxtPrate.Text = obsItemLedger.Current("Prate")
                ' A NULL expiry date is replaced by oLIB.Dates.DateNull so the date picker always
                ' gets a value.
                dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                txtIdisP.Text = obsItemLedger.Current("IdiscPercent")
                txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
            Else
                ' "." marks that no batch ledger row was found.
                txtBatch.Text = "."
            End If
            ' The discount boxes change only when a previous sale row was loaded; otherwise they
            ' keep whatever they held.
            If obsItemTran.Count > 0 Then
                txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Opens the stock grid picker modally and returns its myChoice. The result stays 0 if an
    ''' exception occurs before the assignment.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Dim result As Integer
        Try

            Dim frm As New frmItemListsStockGrid
            frm.ShowDialog()
            frm.Dispose()
            result = frm.myChoice
        Catch ex As Exception

            MyError.ViewSingle(ex)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Passes the previous item and journal date into the picker and returns a list holding the
    ''' chosen item at index 0 and its quantity at index 1. On an exception before the Adds, the
    ''' list comes back empty.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim result As New ArrayList
        Try

            Dim frm As New frmItemListsStockGrid()
            frm.myPrevItem = tmpPrevItem
            frm.myJournal_Dt = myJournal_Dt
            frm.ShowDialog()
            frm.Dispose()
            result.Add(frm.myChoice)
            result.Add(frm.myChoiceQty)
        Catch ex As Exception

            MyError.ViewSingle(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Shows up to five of this customer's sales of the item, newest journal_dt first, from the
    ''' current data or else the previous year. The WHERE 1 = 0 queries keep the grid columns while
    ''' showing no rows. The parameter tmpItemID and the local tmpPrevItem hide the form members of
    ''' the same names, so this method leaves those members unchanged.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try

            Dim PrevItem As Integer = 0
            Dim tmpPrevItem As Integer = 0
            PrevItem = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            If PrevItem > 0 Then
                dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", eConnString.BussinessOrData)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    tmpPrevItem = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If tmpPrevItem > 0 Then
                        ' Clears the grid before the company-code check, so a code other than
                        ' three characters leaves it empty rather than showing earlier rows.
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData)
                        Dim tmpCoID As String = ""
                        tmpCoID = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        If Len(tmpCoID.Trim) = 3 Then
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear)
                    End If
                Else
                    dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData)
                End If
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Cancels a new row when IsPageOpen is false or the grid already has max_bill rows or more;
    ''' with max_bill 20 and 20 rows, it shows "Max Item Reached" and cancels. The two checks are
    ''' independent, so the message can appear even when the add is already cancelled.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If Not IsPageOpen Then e.Cancel = True
            If Not DataGridView1.RowCount < (oOPTION1.max_bill) Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
            If obs.Count > 0 Then
                ' Remembers the current line's item before the add; ShowItemListArray later passes
                ' it to the picker as myPrevItem.
                tmpPrevItem = obs.Current("ItemID")
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Opens the purchase form modally and dims this form to 10% opacity while it is open, then
    ''' restores full opacity and focus.
    ''' </summary>
    Private Sub btnPurchase_Click(sender As System.Object, e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim frmPurch As New frmPurchaseMedicineWholesale
            Me.Opacity = 0.10
            frmPurch.ShowDialog()
            frmPurch.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub



    ''' <summary>
    ''' Returns the stored idiscPercent for the given customer and item, or 0 when no row exists
    ''' (rows with NULL are filtered out). It uses its parameters rather than the form fields. If
    ''' the query throws, the error is shown and the function ends without Return, giving the
    ''' Decimal default of 0.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, myitemID As Integer) As Decimal
        Dim myDiscPercent As Decimal = 0
        Try
            Using rd As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL")
                If rd.Rows.Count > 0 Then
                    ' Val on the text form turns the stored value into a number; only the first
                    ' matching row is read.
                    myDiscPercent = Val(rd.Rows(0).Item("idiscPercent").ToString)
                End If
            End Using
            Return myDiscPercent
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Function
End Class
End Namespace
