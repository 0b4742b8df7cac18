' Fills the item-entry fields of the manufacturing output form when the add/edit manager starts an
' add or an edit, and checks the entry before it is saved. On a fresh add the user picks an item,
' and its last purchase row from the current year (or else the previous year's database) supplies
' batch, rates, MRP and expiry. On an "add same" entry, the item and transaction row already held
' in lnItemID and tmpHID are copied back into the fields. In edit mode, BeforeSave's stock check
' relies on the item's conversion ratio loaded here, along with StockBeforeEdit and myReferance.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmMfgOutput
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' There are three paths: an add that repeats the last entry, a fresh add, and an edit.
    ''' Remaining expense is recalculated before any of them.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        RecalculateRemainingTotalExpense()
        If oAEM1.addmode Then
            ' Only the batch is left for the user. All other fields are copied from the earlier
            ' ItemTran row, so lnItemID and tmpHID must already hold the previous entry's IDs.
            If chkAddSame.Checked Then
                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & lnItemID.ToString)
                tagItems()
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM ItemTran WHERE hID =" & tmpHID.ToString)
                txtProductName.Text = obs1.Current("nm")
                dtExpDt.Value = obsItemTran.Current("expdt")
                txtBillRate.Text = obsItemTran.Current("billRate")
                CboBin.SelectedValue = obsItemTran.Current("BinID")
                cboTaxPercent.SelectedValue = obsItemTran.Current("TaxID")
                txtNccdPercent.Text = obsItemTran.Current("NCCDPercent")
                txtCessPercent.Text = obsItemTran.Current("CessPercent")

                txtIDiscPer.Text = obsItemTran.Current("idiscPercent")
                txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                txtSplDiscAmt.Text = obsItemTran.Current("SplDiscAmt")
                txtTradeRate.Text = obsItemTran.Current("TradeRate")
                txtMrpAll.Text = obsItemTran.Current("mrpall")
                TxtTaxPercent.Text = obsItemTran.Current("TaxPercent")
                txtPreviousRate.Text = obsItemTran.Current("PrevRate")
                txtNetRate.Text = obsItemTran.Current("NetRate")
                txtPrate.Text = obsItemTran.Current("prate")
                txtTaxSuff.Text = obsItemTran.Current("cst_rt")


                txtHSN.Text = obs1.Current("hsn")
                lblUnit.Text = obs1.Current("UnitSymbol")

                txtBatch.Select()
            Else
                ' The expiry default depends on PurchaseDetailsScreen. Mode 2 uses a fixed
                ' far-future date and hides the control. Any other value gives today plus
                ' DefaultExpiry days, so a DefaultExpiry of 30 gives an expiry 30 days ahead.
                dtExpDt.Value = Nothing
                If oOPTION1.PurchaseDetailsScreen = 1 Then
                    dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
                ElseIf oOPTION1.PurchaseDetailsScreen = 2 Then
                    dtExpDt.Value = New Date(2099, 1, 1)
                    dtExpDt.Enabled = False
                    lblExpDt.Visible = False
                    dtExpDt.Visible = False
                Else
                    dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
                End If
                txtBatch.Text = ""
                txtBillRate.Text = 0
                txtTradeRate.Text = 0

                txtMrpAll.Text = 0
                txtNccdPercent.Text = 0


                Dim myResult As Integer = 0
                ' A result above zero is the picked item's hID.
                myResult = ShowItemList()

                If myResult > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & myResult.ToString)
                    lnItemID = myResult
                    tagItems()
                Else
                    ' "1 = 0" returns an empty set with the same columns, so bound controls stay
                    ' valid. The lines after PerformCancel still execute, using the cleared item
                    ' ID.
                    obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0")
                    lnItemID = Nothing
                    oAEM1.PerformCancel()

                End If
                ' Default discounts come from the vendor and item pair, before any purchase
                ' history is applied.
                txtIDiscPer.Text = TagItemDiscount(_myVendorID, lnItemID).ToString
                txtTDiscPer.Text = TagTradeDiscount(_myVendorID, lnItemID).ToString

                Dim tmpBatch = ""
                Dim previousStock As Integer = 0
                Dim rowCount = 0


                ' Counts this year's debit-side purchase rows for the item; EntryType NULL is
                ' counted as a purchase too.
                rowCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran  WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1  AND ItemID = " & lnItemID.ToString)

                If rowCount > 0 Then
                    tmpHID = oLookList1.lookList_CurrentPurchaseItemGUID(lnItemID, 6)
                    obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & tmpHID.ToString, HisabSys.eConnString.BussinessOrData)
                    tmpBatch = obsItemTran.Current("batch")

                Else
                    ' The previous year is searched only when its connection string is non-blank.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then

                        previousStock = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE dr_side=1 AND ItemID  = " & lnItemID.ToString, oOPTION1.ConnPreviousYear)

                        If previousStock > 0 Then
                            Dim tmpCoCode2 As String = ""
                            tmpCoCode2 = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                            ' The lookup runs only for a three-character company code; otherwise
                            ' tmpHID keeps whatever value it already had.
                            If Len(tmpCoCode2.Trim) = 3 Then
                                tmpHID = oLookList1.lookList_PreviousYearPurchase(lnItemID, 6, tmpCoCode2)
                            End If
                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE hID =" & tmpHID.ToString, oOPTION1.ConnPreviousYear)

                            tmpBatch = obsItemTran.Current("batch")

                        Else
                            ' This is an empty result, so the Count check below sees no history.
                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear)

                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran WHERE 1 = 0", HisabSys.eConnString.BussinessOrData)
                    End If
                End If

                ' A found row fills batch, rates and MRP. The historical trade discount is used
                ' only when the vendor/item default is zero: with a history of 5 and a default of
                ' 0, the field becomes 5; with a default of 2, it stays 2.
                If obsItemTran.Count > 0 Then
                    txtBatch.Text = tmpBatch.Trim
                    txtBillRate.Text = obsItemTran.Current("BillRate")
                    txtTradeRate.Text = obsItemTran.Current("tradeRate")
                    txtMrpAll.Text = obsItemTran.Current("mrpall")
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If
                    ' A missing expiry becomes oLIB.Dates.DateNull rather than DBNull.
                    dtExpDt.Value = IIf(IsDBNull(obsItemTran.Current("expdt")), oLIB.Dates.DateNull, obsItemTran.Current("expdt"))
                Else
                    ' "." marks "no batch", the same placeholder BeforeSave applies to a blank
                    ' batch.
                    txtBatch.Text = "."
                End If
                CboBin.SelectedValue = 78
                txtHSN.Focus()
            End If
        End If
        ' Reloading the item from the edited row sets lnConversionRatio, which the stock check in
        ' BeforeSave multiplies by.
        If oAEM1.editmode And Not oAEM1.addmode Then
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
            lnConversionRatio = obs1.Current("ConversionRatio")
            txtBatch.Focus()
        End If

        ' Both discount holders are cleared at the end of every path.
        myTradeDisc = Nothing
        myItemDisc = Nothing
    End Sub
    ''' <summary>
    ''' The checks run in order, and only the first one that fails shows a message. The result
    ''' reaches the manager through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave


        Try
            Dim blnSave As Boolean = False 'pre declare with fail

            If txtBatch.Text.Trim = "" Then
                txtBatch.Text = "."
            End If

            Dim rowStock As Object


            ' This is the net signed sale quantity for this item under the current reference. It
            ' is compared against in edit mode only.
            rowStock = oSQL.Run.GetValue("Select sum(SignedSaleQty) FROM ItemTran WHERE itemID = " & lnItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)
            If txtTotQty.Value <= 0 Then
                MessageBox.Show("Blank quantity")
                blnSave = False
            ElseIf txtBillRate.Value <= 0 Then
                MessageBox.Show("Blank Rate")
                blnSave = False
            ElseIf txtTradeRate.Value <= 0 Then
                MessageBox.Show("Blank Trade Rate")
                blnSave = False
            ElseIf dtExpDt.IsEmpty Then
                MessageBox.Show("Expiry Date Blank")
                blnSave = False
                dtExpDt.Focus()
            ElseIf dtExpDt.Value < DateAdd(DateInterval.Month, 1, Today) Then
                Dim DialogResult As DialogResult
                DialogResult = MessageBox.Show(Me, "This is a short expiry material. Yet want to purchase?", "Expiry", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If DialogResult = Windows.Forms.DialogResult.Yes Then
                    blnSave = True
                    'The code here will execute when Yes button and accepted and will do the desired change in system.
                Else
                    blnSave = False
                    dtExpDt.Focus()
                End If
            ElseIf oAEM1.editmode And Not oAEM1.addmode Then
                ' Lowering an edited quantity removes stock in base units. For example, with
                ' StockBeforeEdit 10, a new quantity of 4 and a ratio of 12, 72 units are removed,
                ' which is refused if rowStock is 50.
                If (StockBeforeEdit * lnConversionRatio) - (txtTotQty.Value * lnConversionRatio) > rowStock Then
                    oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, 3)
                    blnSave = False
                    txtQty.Focus()
                Else
                    blnSave = True
                End If
            Else
                blnSave = True
            End If
            ' The save goes ahead only when one branch set blnSave to True.
            e.Cancel = Not blnSave
        Catch ex As Exception
            ' On an exception, the handler shows the error and leaves e.Cancel unchanged.
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
