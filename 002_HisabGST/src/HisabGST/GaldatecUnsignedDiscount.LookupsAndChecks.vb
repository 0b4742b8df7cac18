' Event handlers and helpers for a sales entry form that checks a customer's credit headroom,
' looks up discounts and shows past sales and item ledgers. When the form is shown it reads the
' customer's limit and balance and sets IsPageOpen, which the add handler then checks before it
' allows new rows. All data comes from SQL built with the current customer and item IDs, and the
' history and discount lookups fall back to other sources when the first one returns nothing. Most
' handlers catch their own exceptions and report them through ShowError instead of rethrowing.
Imports System.ComponentModel

Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oDev.Validate
Imports HisabSys.oLIB
Imports HisabSys.oLIB.DJV
Imports HisabSys.oLIB.XRpt

Imports HisabGST.HisabError
Imports HisabSAP
Imports Newtonsoft.Json

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase

    Private Sub GaldatecUnsignedDiscount_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        Try
            ' The limit comes from column N2 of the customer's account row and the balance from
            ' its ledger net balance. The difference is the headroom: a limit of 50000 with a
            ' balance of 32000 gives 18000 available.
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue

            ' This is reached only if all three reads succeed, so a failed read leaves IsPageOpen
            ' False and BeforeAdd keeps cancelling new rows.
            IsPageOpen = True
        Catch ex As Exception
            ShowError(ex)
        End Try

        ' The second binding source gets the ItemsList row of the current line's item. With no
        ' lines, the always-false filter still binds the table's columns with zero rows.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & (obs.Current("itemID")).ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)

        End If

    End Sub

    ''' <summary>
    ''' Shows the stock picker modally and returns its chosen item. If anything throws, the error is
    ''' shown and the function ends with Integer's default of 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim myitmlist As New frmItemListsStockGrid
            myitmlist.ShowDialog()
            myitmlist.Dispose()
            Return myitmlist.myChoice
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the picker's item choice at index 0 and its quantity at index 1. The picker gets the
    ''' journal date first. If an exception occurs before both are added, the list comes back
    ''' shorter than two items.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList


        Dim myAray As New ArrayList
        Try
            Dim myitmlist As New frmItemListsStockGrid
            myitmlist.myJournal_Dt = myJournal_Dt
            myitmlist.ShowDialog()
            myitmlist.Dispose()

            myAray.Add(myitmlist.myChoice)
            myAray.Add(myitmlist.myChoiceQty)


        Catch ex As Exception
            ShowError(ex)
        End Try

        Return myAray


    End Function

    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try
            Dim sqlRows As Integer = 0
            Dim sqlRowsPrev As Integer = 0

            ' Counts this customer's sales of the item (dr_side = 0) in the current data. If there
            ' are none, the previous-year connection is tried.
            sqlRows = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            If sqlRows > 0 Then
                ' Shows the five most recent sales, newest first.
                dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate," &
                 "idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran " &
                 "WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ",
                 eConnString.BussinessOrData, -100)
            Else
                ' A blank previous-year connection string means there is no earlier year to
                ' search, so the last branch clears the grid.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    sqlRowsPrev = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    Dim tmpCocode As String = ""
                    ' The company code is read only when the earlier year holds matching sales.
                    ' Otherwise it stays empty and fails the length test below.
                    If sqlRowsPrev > 0 Then tmpCocode = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                    ' History is loaded only when the item has sales there and the stored code is
                    ' exactly three characters after trimming. Otherwise the grid is emptied.
                    If Len(tmpCocode.Trim) = 3 Then
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate," &
                         "idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran " &
                         "WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear, Nothing, -100)
                    Else
                        ' Both empty queries keep the same column list as the history queries, so
                        ' the grid keeps its layout when it has no rows.
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate," &
                          "idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran " &
                          "WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                Else
                    dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate," &
                        "idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran " &
                        "WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeAdd(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If IsPageOpen = False Then
                e.Cancel = True
            End If
            ' The two checks are separate. A row is refused while the page is not open, and it is
            ' also refused once the grid holds max_bill rows: with max_bill = 10, the eleventh add
            ' is cancelled.
            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub btnPurchase_Click(sender As System.Object, e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim fmAcc As New frmPurchaseMedicineWholesale
            ' The form is nearly hidden while the purchase dialog is modal. Its full opacity and
            ' focus are restored once the dialog closes.
            Me.Opacity = 0.1
            fmAcc.ShowDialog()
            fmAcc.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the item-level percentage stored for this customer and item, or 0 when there is no
    ''' such row. Val reads the leading numeric part of the stored text. On an exception the error
    ''' is shown and the function returns Decimal's default of 0.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim myDiscount As Decimal = 0
        Try


            Using dt = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " &
                                      myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL",
                                      -100)
                If dt.Rows.Count > 0 Then
                    myDiscount = Val(dt.Rows(0)("idiscPercent").ToString)
                End If
            End Using

            Return myDiscount
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Looks for a trade discount in three places in turn: per item, then per manufacturer of the
    ''' item, then per customer. The first level that yields a value wins. For example, with no item
    ''' row and a manufacturer row of 5, it returns 5 and never queries trade_discount.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal

        Dim myDiscount As Decimal = 0
        Try
            Dim blGo As Boolean = False
            Dim myDis = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(myDis) Then
                myDiscount = 0
                blGo = False
            Else
                ' A result whose text is empty counts as no value, so the manufacturer level is
                ' tried next.
                If Len(myDis.ToString) > 0 Then
                    blGo = True
                    myDiscount = myDis
                End If
            End If

            If blGo = False Then
                Dim mMfgid As Integer = 0
                ' The item's manufacturer ID keys the second level.
                mMfgid = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dt3 = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " &
                                           myCustomerID.ToString & " AND mfgID = " & mMfgid.ToString, -100)
                    If dt3.Rows.Count > 0 Then
                        blGo = True
                        myDiscount = Val(dt3.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If
            If blGo = False Then
                ' This is the last fallback, so no flag is set. With no row here the result stays
                ' 0.
                Using dt2 = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " &
                                           myCustomerID.ToString, -100)
                    If dt2.Rows.Count > 0 Then
                        myDiscount = Val(dt2.Rows(0)("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            Return myDiscount
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' Deleting is refused when the binding source has no rows.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A zero or negative quantity only moves the focus back to the box. The event is not
            ' cancelled, so validation still completes.
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub txtRemarks_Validated(sender As Object, e As System.EventArgs) Handles txtRemarks.Validated
        Try
            ' The remark is trimmed and upper-cased before comparing, so " r " matches and is
            ' stored back as "R". In both the R and F cases the entered quantity moves to the free
            ' box and the quantity and all discounts are zeroed.
            If txtRemarks.Text.Trim.ToUpper = "R" Then
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text

                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' Only the R case forces this combo selection. The tax percent box is then filled
                ' from the numeric part of the combo's displayed text.
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = 0

                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()

            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then
                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text

                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0

                ' The F case keeps whatever tax rate is selected and copies it the same way.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)

                koto()
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub
    Private Sub InitiateVariable()
        Try
            ' Resets the per-item state: no item, a conversion ratio of 1 and an empty reference.
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub btnItem_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown

        ' Only a right click opens the ledger. Other buttons do nothing in this handler.
        If e.Button = Windows.Forms.MouseButtons.Right Then


            Try

                ' Runs only when the current line has a positive item ID.
                If obs.Current("itemID") > 0 Then

                    Dim lnFDate As Date
                    Dim lnTDate As Date
                    Dim lnOpValue As Decimal
                    Dim lnOpQty As Decimal
                    ' The period dialog fills the from-date and to-date through its arguments.
                    ZENVAREX.DialogTo.Periodx(lnFDate, lnTDate)

                    ' The opening value sums every ledger movement before the from-date. A null or
                    ' empty sum leaves it at 0.
                    Dim iop = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lnFDate))
                    If Not IsNothing(iop) Then
                        If iop.ToString.Length > 0 Then lnOpValue = iop
                    End If

                    ' The opening quantity is built the same way from signed sale quantities.
                    Dim iopQty = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lnFDate))
                    If Not IsNothing(iopQty) Then
                        If iopQty.ToString.Length > 0 Then lnOpQty = iopQty
                    End If

                    ' The report receives its parameters in a fixed order: from-date, to-date,
                    ' opening value, opening quantity.
                    Dim id As New ArrayList
                    id.Add(lnFDate)
                    id.Add(lnTDate)
                    id.Add(lnOpValue)
                    id.Add(lnOpQty)

                    Dim crAttrib As New sCrystalAttribs
                    crAttrib.SetDefault()
                    crAttrib.WinTitle = "ITEMS LEDGER"
                    crAttrib.DisplayGroupTree = False
                    crAttrib.ShowGroupTreeButton = False

                    ' The selection formula limits the report to this item with dates inside the
                    ' period, both ends included.
                    Reports.Preview("ReportItemsLedger.rpt", crAttrib, "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & Dates.ToSaveSql(lnFDate) & ") AND {ItemLedger.journal_dt} <= DateTime(" & Dates.ToSaveSql(lnTDate) & ")", id)
                    Focus()
                End If

            Catch ex As Exception
                ShowError(ex)
            End Try
            Exit Sub
        End If
    End Sub

End Class
End Namespace
