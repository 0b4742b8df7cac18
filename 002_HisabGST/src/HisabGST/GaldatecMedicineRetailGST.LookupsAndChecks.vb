' Drives a medicine retail sale entry form: it loads the customer's credit headroom, fills batch,
' rate and discount fields for the chosen item, works out bill rates from MRP and tax, and looks
' up default discounts. Most methods share the form's fields _myCustomerID, tmpItemID and myBatch,
' and the binding sources obs (bill lines) and obs1 (the current item row). IsPageOpen is set only
' after the credit lookups in the Shown handler succeed, and oAEM1_BeforeAdd refuses new lines
' until then. Item lookups try the current year's data first. When that has no matching sale, they
' fall back to the previous-year connection, if one is configured.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB

Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits HisabSys.oFormBase


    Private Sub GaldatecMedicineRetailGST_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The available limit is the configured due limit minus the current ledger balance.
            ' For example, a limit of 50000 with 12000 outstanding leaves 38000. If either lookup
            ' throws, IsPageOpen stays False.
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue
            IsPageOpen = True
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        ' With no bill lines, obs1 gets an empty result that still carries the ItemsList columns,
        ' so later code that binds to it finds its fields.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If
    End Sub

    Private Sub showPopUp()
        Try
            Dim tmpBatchHID As Integer = 0
            ' The batch header is resolved from the current item row and the batch last held in
            ' myBatch. The ledger row loaded here then supplies the batch, rates and expiry below.
            tmpBatchHID = oLookList1.lookList_CurrentPurchaseBatch(obs1.Current("hID"), myBatch, 3)
            obsItemLedger.DataSource = oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE hID = " & tmpBatchHID.ToString, eConnString.BussinessOrData, -100)

            Dim RecCount As Integer = 0
            Dim RecCount1 As Integer = 0
            ' The last-sale history is keyed on tmpItemID and the customer, not on obs1. The
            ' previous-year connection is tried only when the current year has no such sale.
            RecCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            Dim tmpPrevSaleID As Integer = 0
            If RecCount > 0 Then
                tmpPrevSaleID = oLookList1.lookList_CurrentSales(_myCustomerID, tmpItemID, 6)
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & tmpPrevSaleID.ToString, eConnString.BussinessOrData, -100)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    RecCount1 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If RecCount1 > 0 Then
                        Dim strCo_Code As String
                        strCo_Code = ""
                        strCo_Code = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")

                        ' The previous-year lookup needs a company code of exactly three
                        ' characters. Otherwise obsItemTran is emptied.
                        If Len(strCo_Code.Trim) = 3 Then
                            tmpPrevSaleID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, strCo_Code, 6)
                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & tmpPrevSaleID.ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                    Else
                        ' If the previous year has no sale of this item to this customer,
                        ' obsItemTran is bound to an empty result, so the discount copy further
                        ' down is skipped.
                        obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If
                Else
                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
                End If
            End If

            If obsItemLedger.Count > 0 Then

                ' The batch found in the ledger replaces myBatch, so the next call to showPopUp
                ' looks up from this batch.
                myBatch = obsItemLedger.Current("batch")
                txtBatch.Text = myBatch
                txtMyBatch.Text = myBatch
                ' The quantity box starts at the saleQty held in BatchStock for this item and
                ' batch.
                txtQty.Text = oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND batch = " & ToSave(myBatch))
                txtBillRate.Text = obsItemLedger.Current("TradeRate")
                txtMrpAll.Text = obsItemLedger.Current("mrpall")
                PurchaseED = obsItemLedger.Current("EDamt")
                TxtPrate.Text = obsItemLedger.Current("Prate")
                ' A null expiry date is shown as oLIB.Dates.DateNull, because a date picker cannot
                ' hold a database null.
                dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")) = True, oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))
                txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                txtIdisP.Text = obsItemLedger.Current("IdiscPercent")
                txtLotP.Text = obsItemLedger.Current("LotPercentTxt")
            Else
                ' With no ledger row, "." marks the batch field and the other fields keep their
                ' earlier values.
                txtBatch.Text = "."
            End If

            If obsItemTran.Count > 0 Then
                ' Discount percentages are copied from the customer's most recent sale of the
                ' item, whether it comes from the current or the previous year.
                txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Function ShowItemList() As Integer
        Try
            Dim frmP As New frmItemListsStockGrid
            frmP.ShowDialog()
            frmP.Dispose()
            ' The chosen value is read after the dialog is closed. If an exception is caught, the
            ' function returns Integer's default of 0.
            ShowItemList = frmP.myChoice
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns a list whose index 0 is the picked item and index 1 its quantity. If the dialog
    ''' throws before both are added, the list has fewer entries.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim arrayItem As New ArrayList
        Try
            Dim frmP As New frmItemListsStockGrid
            ' tmpPrevItem is recorded by oAEM1_BeforeAdd, so the picker can start from the item of
            ' the previous line.
            frmP.myPrevItem = tmpPrevItem
            frmP.myJournal_Dt = myJournal_Dt
            frmP.ShowDialog()
            frmP.Dispose()
            arrayItem.Add(frmP.myChoice)
            arrayItem.Add(frmP.myChoiceQty)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        Return arrayItem

    End Function

    ''' <summary>
    ''' Fills dgvPreviousSales with at most the five latest sales of the item to this customer,
    ''' newest first. It uses the same current-year then previous-year order as showPopUp.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try
            Dim RecCount As Integer = 0
            Dim RecCount1 As Integer = 0
            RecCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            If RecCount > 0 Then
                dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                                             "FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", eConnString.BussinessOrData, -100)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    RecCount1 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If RecCount1 > 0 Then
                        Dim strCo_Code As String
                        strCo_Code = ""
                        strCo_Code = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")

                        If Len(strCo_Code.Trim) = 3 Then
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                                             "FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear, Nothing, -100)
                        Else
                            ' The empty "WHERE 1 = 0" queries keep the same column list, so the
                            ' grid shows its headers with no rows instead of losing its layout.
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                    Else
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                                         "FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If

                Else
                    dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                                         "FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            ' Both checks run even after the first one cancels. So once the Shown lookups have
            ' failed, a full bill still shows the limit message.
            If IsPageOpen = False Then
                e.Cancel = True
            End If
            ' Adding stops once the grid holds oOPTION1.max_bill rows. For example, with a limit
            ' of 20, the 21st line is refused.
            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If

            If obs.Count > 0 Then
                tmpPrevItem = obs.Current("ItemID")
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub btnPurchase_Click(sender As Object, e As EventArgs) Handles btnPurchase.Click
        Try
            Dim frmP As New frmPurchaseMedicineWholesale
            ' The form is dimmed while the modal purchase form is open and restored after it
            ' closes.
            Me.Opacity = 0.1
            frmP.ShowDialog()
            frmP.Dispose()
            Me.Opacity = 1
            Me.Focus()

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first non-null item discount set for this customer and item, parsed with Val. It
    ''' gives 0 when there is no row or when an exception is caught.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim mydisc As Decimal
        mydisc = 0
        Try
            Using dtTable As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL", -100)
                If dtTable.Rows.Count > 0 Then
                    mydisc = Val(dtTable.Rows(0).Item("idiscPercent").ToString)

                End If
            End Using
            TagItemDiscount = mydisc
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Resolves the trade discount in three steps, stopping at the first one that gives a value:
    ''' the item-level rate for this customer, then the rate for the item's manufacturer, then the
    ''' customer-wide rate. If none is found, it returns 0.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim mydisc As Decimal
        mydisc = 0
        Try
            Dim myFlag As Boolean = False

            Dim retValue As Object
            retValue = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(retValue) = True Then
                mydisc = 0
                myFlag = False
            ElseIf Len(retValue.ToString) > 0 Then
                myFlag = True
                mydisc = CDec(retValue)
            End If
            If myFlag = False Then
                Dim mfgID As Integer = 0
                ' The item's mfgID selects the manufacturer discount row for this customer.
                mfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Using dtTable As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & mfgID.ToString, -100)
                    If dtTable.Rows.Count > 0 Then
                        myFlag = True
                        mydisc = Val(dtTable.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            If myFlag = False Then
                Using dtTable As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dtTable.Rows.Count > 0 Then
                        mydisc = Val(dtTable.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            TagTradeDiscount = mydisc

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
            Exit Function
        End Try
    End Function

    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' Deleting is refused when the bill has no lines.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub txtQty_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A quantity of zero or less pulls focus back to the box. e.Cancel is not set, so
            ' validation itself still passes.
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Typing R or F in remarks turns the line into a free one. The entered quantity moves to
    ''' txtFree, and the quantity and all discounts become 0.
    ''' </summary>
    Private Sub txtRemarks_Validated(sender As Object, e As System.EventArgs) Handles txtRemarks.Validated
        Try
            If txtRemarks.Text.Trim.ToUpper = "R" Then
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' Only the R case forces the tax combo to a fixed entry before its text is parsed
                ' into TxtTaxPercent. The F case keeps the chosen tax entry.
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
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the per-item state before a new line. The conversion ratio goes back to 1, not 0.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""


        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub


    Private Sub lblBillRate_DoubleClick(sender As Object, e As System.EventArgs) Handles lblBillRate.DoubleClick
        ' The bill rate can be edited by hand only while a line is being added or edited.
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            txtBillRate.Enabled = True
        Else
            txtBillRate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the bill rate from MRP, tax and conversion ratio. For example, MRP 118 with 18% tax and
    ''' ratio 1 gives 118*100/1/118 = 100, and ratio 10 gives 10. Sale rate types other than 2 and 5
    ''' leave the bill rate as it was.
    ''' </summary>
    Private Sub CalculateTrade()
        If txtMrpAll.Value > 0 Then
            If oOPTION1.SaleRateType = 2 Then
                ' If lnConversionRatio1 differs from the item's stored ratio, the bill rate is
                ' divided by lnConversionRatio1 instead.
                If lnConversionRatio1 <> obs1.Current("ConversionRatio") Then
                    txtBillRate.Text = (((txtMrpAll.Value * 100) / lnConversionRatio1)) / (100 + TxtTaxPercent.Value)
                Else
                    txtBillRate.Text = (txtMrpAll.Value * 100) / obs1.Current("ConversionRatio") / (100 + TxtTaxPercent.Value)
                End If
            ElseIf oOPTION1.SaleRateType = 5 Then
                If txtIDiscPer.Value > 0 Then
                    Dim lnIDisc As Decimal = 0
                    ' Type 5 first takes the item discount off MRP. For example, MRP 118 less 10%
                    ' is 106.2, giving 106.2*100/1/118 = 90 at 18% tax and ratio 1.
                    lnIDisc = txtMrpAll.Value - (txtMrpAll.Value * 0.01 * txtIDiscPer.Value)
                    txtBillRate.Text = (lnIDisc * 100) / obs1.Current("ConversionRatio") / (100 + TxtTaxPercent.Value)
                Else
                    txtBillRate.Text = (txtMrpAll.Value * 100) / obs1.Current("ConversionRatio") / (100 + TxtTaxPercent.Value)
                End If
            End If
        Else
            ' A zero or missing MRP gives a bill rate of 0.
            txtBillRate.Text = 0
        End If

    End Sub


    Private Sub btnItem_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            ' Business types 4 and 9 open the full item ledger print form. All other types open
            ' the standard one.
            If oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 9 Then
                Dim fItemD As New frmPrintItemLedgerFull
                fItemD.ShowDialog()
                fItemD.Dispose() : fItemD = Nothing
            Else
                Dim fItemD As New frmPrintItemLedger
                fItemD.ShowDialog()
                fItemD.Dispose() : fItemD = Nothing
            End If


        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try


    End Sub

End Class

End Namespace
