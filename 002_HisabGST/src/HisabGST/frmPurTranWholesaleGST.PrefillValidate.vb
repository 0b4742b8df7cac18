' Prefills and validates one purchase line on the wholesale GST purchase form through the oAEM1
' add/edit events. On add, it either repeats the last item and ItemTran row when chkAddSame is
' ticked, or lets the user pick an item and seeds batch, rates, MRP, trade discount and expiry
' from that item's latest purchase, searching the current year first and then the previous-year
' database. On edit it reloads the item's conversion ratio, which BeforeSave uses to check that
' lowering the quantity still leaves enough stock. lnItemID, tmpHID and lnConversionRatio are form
' state shared across these handlers.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase

#Region "Declarations"

#End Region


    ''' <summary>
    ''' Runs when a line enters add or edit mode; the add branch fills the line controls, and the
    ''' edit branch only reloads item data for the later stock check.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        If oAEM1.addmode Then

            ' Repeat-same path: reuses lnItemID and tmpHID as they already stand (the other add
            ' branch assigns both) and copies every stored field of that ItemTran row into the
            ' controls.
            If chkAddSame.Checked Then

                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit " _
                                                 & "FROM ItemsList WHERE hID = " & lnItemID.ToString)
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
                ' Expiry default depends on the purchase screen option; e.g. DefaultExpiry 180
                ' gives today plus 180 days, while RestConfig fixes a far date and hides the
                ' picker so validation never meets an empty or short expiry.
                dtExpDt.Value = Nothing
                If oOPTION1.PurchaseDetailsScreen = enumPurchaseDetails.ScreenWithExpiry Then
                    dtExpDt.Value = Now.AddDays(oOPTION1.DefaultExpiry)
                ElseIf oOPTION1.PurchaseDetailsScreen = enumPurchaseDetails.RestConfig Then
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


                Dim lnRetVal As Integer = 0
                ' A positive return is the chosen item's hID; zero or less means no item was
                ' picked.
                lnRetVal = ShowItemList()
                If lnRetVal > 0 Then
                    obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol" _
                                                     & ",unitID,SaleUnit FROM ItemsList WHERE hID = " & lnRetVal.ToString)
                    lnItemID = lnRetVal
                    tagItems()
                Else
                    ' An empty result keeps obs1's columns bound while holding no row, and
                    ' lnItemID is zeroed before the add is cancelled.
                    obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol" _
                                                     & ",unitID,SaleUnit FROM ItemsList WHERE 1 = 0")
                    lnItemID = 0
                    oAEM1.PerformCancel()
                End If

                ' Discounts come from the vendor and item pair; with lnItemID 0 they are looked up
                ' for no item.
                txtIDiscPer.Text = TagItemDiscount(_myVendorID, lnItemID).ToString
                txtTDiscPer.Text = TagTradeDiscount(_myVendorID, lnItemID).ToString

                Dim v_currentBatch As String = ""
                Dim lnRowCount As Integer = 0
                Dim lnRowCount1 As Integer = 0
                Dim lnRowCount2 As Integer = 0
                Dim lnRowCount3 As Integer = 0

                ' Counts current-year purchase debits for this item (EntryType NULL counts as a
                ' purchase) to decide whether a latest purchase row exists here.
                lnRowCount = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran " _
                                               & " WHERE (EntryType='Purchase' OR EntryType IS NULL)" _
                                               & " AND dr_side=1  AND ItemID = " & lnItemID.ToString)
                If lnRowCount > 0 Then
                    ' tmpHID becomes the hID of that latest purchase row and is kept for a later
                    ' repeat-same add.
                    tmpHID = oLookList1.lookList_CurrentPurchaseItemGUID(lnItemID, enumItemType.GoodsItem)
                    obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran" _
                                                            & " WHERE hID =" & tmpHID.ToString, HisabSys.eConnString.BussinessOrData)
                    v_currentBatch = obsItemTran.Current("batch")
                Else
                    ' Previous-year lookup only runs when a previous-year connection is
                    ' configured; otherwise the empty query leaves nothing to prefill.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then

                        lnRowCount1 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran" _
                                                        & " WHERE dr_side=1 AND ItemID  = " & lnItemID.ToString, oOPTION1.ConnPreviousYear)
                        If lnRowCount1 > 0 Then
                            Dim tempCode As String = ""
                            tempCode = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                            ' The previous-year row is looked up only for a three-character
                            ' company code; with any other length tmpHID keeps its earlier value
                            ' for the query below.
                            If Len(tempCode.Trim) = 3 Then
                                tmpHID = oLookList1.lookList_PreviousYearPurchase(lnItemID, enumItemType.GoodsItem, tempCode)
                            End If
                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran" _
                                                                    & " WHERE hID =" & tmpHID.ToString, oOPTION1.ConnPreviousYear)
                            v_currentBatch = obsItemTran.Current("batch")
                        Else
                            obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran" _
                                                                    & " WHERE 1 = 0", oOPTION1.ConnPreviousYear)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT hID,batch,BillRate,tradeRate,mrpall,TradeDiscPercent,expdt,idiscPercent FROM CurrentItemTran" _
                                                                & " WHERE 1 = 0", HisabSys.eConnString.BussinessOrData)
                    End If

                End If
                ' Prefill only when a purchase row was found, whichever year it came from.
                If obsItemTran.Count > 0 Then
                    txtBatch.Text = v_currentBatch.Trim
                    txtBillRate.Text = obsItemTran.Current("BillRate")
                    txtTradeRate.Text = obsItemTran.Current("tradeRate")
                    txtMrpAll.Text = obsItemTran.Current("mrpall")
                    ' A stored trade discount applies only if it is positive and the vendor/item
                    ' lookup gave zero, so a vendor discount wins; e.g. stored 5 with lookup 0
                    ' gives 5, lookup 3 stays 3.
                    If obsItemTran.Current("TradeDiscPercent") > 0 And txtTDiscPer.Value = 0 Then
                        txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    End If
                    ' A NULL stored expiry is shown as oLIB.Dates.DateNull instead of a database
                    ' null.
                    dtExpDt.Value = IIf(IsDBNull(obsItemTran.Current("expdt")) = True, oLIB.Dates.DateNull, obsItemTran.Current("expdt"))
                Else
                    ' With no purchase history the batch defaults to ".", the same placeholder
                    ' BeforeSave writes into a blank batch.
                    txtBatch.Text = "."
                End If

                CboBin.SelectedValue = 78
                txtHSN.Focus()
            End If
        End If

        ' Edit mode reloads the item from the grid row's itemID so lnConversionRatio matches the
        ' line being edited.
        If oAEM1.editmode And Not oAEM1.addmode Then
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit " _
                                             & "FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
            lnConversionRatio = obs1.Current("ConversionRatio")
            txtBatch.Focus()
        End If
        ' Discount totals restart at zero for every add or edit.
        myTradeDisc = 0
        myItemDisc = 0
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim v_save As Boolean = False
            ' A blank batch is stored as "." so the line never saves with an empty batch.
            If txtBatch.Text.Trim = "" Then txtBatch.Text = "."

            ' Net signed quantity for this item under the current reference; it is queried every
            ' time but only read in the edit-mode stock check.
            Dim v_stockAvailable As Object = oSQL.Run.GetValue("Select sum(SignedSaleQty) FROM ItemTran WHERE itemID = " & lnItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)
            ' Checks form one ElseIf chain, so only the first failure shows a message, and a
            ' confirmed short expiry saves without reaching the edit-mode stock check.
            If txtTotQty.Value <= 0 Then
                MessageBox.Show("Blank quantity")
                v_save = False
            ElseIf txtBillRate.Value <= 0 Then
                MessageBox.Show("Blank Rate")
                v_save = False
            ElseIf txtTradeRate.Value <= 0 Then
                MessageBox.Show("Blank Trade Rate")
                v_save = False
            ElseIf dtExpDt.IsEmpty Then
                MessageBox.Show("Expiry Date Blank")
                v_save = False
                dtExpDt.Focus()
            ElseIf dtExpDt.Value < DateAdd(DateInterval.Month, 1, Today) Then
                Dim ans As DialogResult = MessageBox.Show(Me, "This is a short expiry material. Yet want to purchase?", "Expiry", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If ans = Windows.Forms.DialogResult.No Then
                    v_save = False
                    dtExpDt.Focus()
                Else
                    v_save = True
                End If
            ElseIf oAEM1.editmode And Not oAEM1.addmode Then
                ' Reducing a line removes stock, scaled by the conversion ratio; e.g.
                ' StockBeforeEdit 10, new quantity 4, ratio 12 gives 120 - 48 = 72, which is
                ' refused if the available total is 50.
                If (StockBeforeEdit * lnConversionRatio) - (Me.txtTotQty.Value * lnConversionRatio) > v_stockAvailable Then
                    oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    v_save = False
                    txtQty.Focus()
                Else
                    v_save = True
                End If
            Else
                v_save = True
            End If

            ' Save continues only when a branch set v_save to True; every failure branch cancels
            ' it.
            e.Cancel = Not v_save
        Catch Ex As Exception
            clsCommon.ShowError(Ex)
        End Try
    End Sub
End Class
End Namespace
