' Drives a barcode-based item entry screen for one journal. On DE, the form sets up the add/edit
' manager, applies option-driven control states and binds the entry boxes to obs, obs1 and
' obsTotal. On Load, it limits the navigator to the current journal and fills the item grid, the
' journal totals and the column layout of the previous-sales grid. Mode changes reset the discount
' holders. Add mode starts at an empty barcode box, while edit mode enables tax fields by option
' and pulls the item's latest ledger discounts. BeforeSave checks quantity, batch stock and credit
' limit, and cancels the save on any failure.
Imports HisabSys
Imports HisabSys.oLIB
Imports DevExpress


Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

    Private Sub GaldatecGeneralWholeSaleGST_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            ' The item and purchase buttons and the item grid are passed to setTagInvert. The add,
            ' edit, delete and exit buttons are handed to the manager together with the form.
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(Me.btnItem)
                .setTagInvert(Me.btnPurchase)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
            End With

            Me.PanelPurchase.Visible = False


            ' Only business types 4 and 10 show and enable the fill-items button. The same two
            ' types are the only ones that leave the tax combo editable further down.
            If oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 10 Then
                Me.btnFillItems.Visible = True
                Me.btnFillItems.Enabled = True
            Else
                Me.btnFillItems.Enabled = False
                Me.btnFillItems.Visible = False
            End If

            ' Quantity boxes take their decimal places from the quantity option, and the bill rate
            ' takes its decimal places from the amount option.
            Me.txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            Me.Panel1.Enabled = False
            ' The profit panel is shown only when the user's role allows viewing sales profit. It
            ' stays disabled, so it acts as a display only.
            Me.Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Me.Panel3.Enabled = False
            With Me.cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The tax list holds active ListMaster entries of group 8. It shows nm and stores
                ' hID. Setting SelectedIndex to -1 leaves nothing chosen until the taxID binding
                ' supplies a value.
                .DataSource = DataMaster.oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With
            Me.cboTaxPercent.Enabled = False
            If oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 10 Then Me.cboTaxPercent.Enabled = True

            ' The barcode box stays disabled until add mode enables it. Its visibility here
            ' follows the barcode-billing option.
            Me.txtBarcode.Enabled = False
            If oOPTION1.UseBarcodeBilling Then
                Me.txtBarcode.Visible = True
            Else
                Me.txtBarcode.Visible = False
            End If

            ' Product name, unit and bin come from obs1. Line-level quantities, rates, discounts
            ' and taxes come from obs. Journal totals come from obsTotal.
            Me.txtProductName.SetBind(obs1, "nm", False)
            Me.txtBatch.SetBind(obs, "batch", False)
            Me.txtQty.SetBind(obs, "qty", False)
            Me.txtFree.SetBind(obs, "freeqty", False)
            Me.txtTotQty.SetBind(obs, "totqty", False)
            Me.dtExpDt.SetBind(obs, "expdt", False)
            Me.txtBillRate.SetBind(obs, "billRate", False)
            Me.txtIDiscPer.SetBind(obs, "idiscPercent", False)
            Me.txtTDiscPer.SetBind(obs, "TradeDiscPercent", False)
            Me.lblUnit.SetBind(obs1, "SaleUnit", False)
            Me.lblBin.SetBind(obs1, "BinName", False)


            Me.TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False)
            Me.txtTaxAmt.SetBind(obs, "TaxAmt", False)
            Me.txtMrpAll.SetBind(obs, "mrpall", False)


            Me.txtGrossAmt.SetBind(obs, "gross_amt", False)
            ' The combo is bound through SelectedValue, so taxID holds the hID of the chosen tax
            ' entry rather than its display text.
            Me.cboTaxPercent.SetBind(obs, "taxID", "SelectedValue", False)
            Me.TxtTaxPercent.SetBind(obs, "TaxPercent", False)
            Me.TxtTaxableAmt.SetBind(obs, "TaxableAmt", False)
            Me.txtNetRate.SetBind(obs, "NetRate", False)
            Me.txtNetAmt.SetBind(obs, "NetAmt", False)
            Me.txtNetTradeRate.SetBind(obs, "NetTradeRate", False)
            Me.TxtPrate.SetBind(obs, "prate", False)
            Me.txtMyBatch.SetBind(obs, "mybatch", False)
            Me.txtRemarks.SetBind(obs, "remarks", False)

            Me.txtNccdPercent.SetBind(obs, "NCCDPercent", False)
            Me.txtCessPercent.SetBind(obs, "CessPercent", False)
            Me.txtTaxSuff.SetBind(obs, "cst_rt", False)
            Me.txtCessAmt.SetBind(obs, "CessAmt", False)
            Me.txtNccdAmt.SetBind(obs, "NCCDAmt", False)

            Me.txtTotMRP.SetBind(obsTotal, "TotMRP", False)
            Me.txtTotTrade.SetBind(obsTotal, "TotTrade", False)
            Me.txtTotNet.SetBind(obsTotal, "NetAmt", False)

            Me.txtTotPrate.SetBind(obsTotal, "TotPrate", False)
            Me.txtTotProfit.SetBind(obsTotal, "TotProfit", False)

            Me.txtAddlCessRt.SetBind(obs, "AddlCessRt", False)
            Me.txtAddlCessAmt.SetBind(obs, "AddlCessAmt", False)

            Me.txtBarcode.SetBind(obs, "barcodeID", False)
            ' DeRefresh runs before fillvalueOnNavigation, so the values are filled for the
            ' navigator's refreshed current record.
            With RecNavigator1
                .DeRefresh()
                fillvalueOnNavigation()
            End With

        Catch ex As System.Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub GaldatecGeneralWholeSaleGST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' IsCashCustomer is true only when _myCustomerID equals 27.
            If _myCustomerID = 27 Then
                IsCashCustomer = True
            Else
                IsCashCustomer = False
            End If


            With RecNavigator1
                '20170112: for New Navigator
                .SetConnString()
                '20200107: Set TableParent Filter for only galdatec
                .TableParent.Filter = "journalID =" & _myJournalID.ToString

                ' obs becomes the ItemTran source keyed by hID under the navigator's parent table.
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            ' When the journal has rows, the grid is loaded by journal GUID and the totals by
            ' journal ID. Otherwise the "1 = 0" queries return empty tables with the same columns,
            ' so the column setup below still finds the columns it indexes.
            If obs.Count > 0 Then
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & _myHguid.ToSave & " ORDER BY hID", eConnString.BussinessOrData, -100)
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If

            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True            '//Alternate Row will true or not
                .RowHeades.RowNumbersOn = True      '//will Show Row No or false to hide
                .RowHeades.HeadersWidth = 40
            End With
            With DataGridView1.ColDisplay
                ' A width of 0 hides the net amount and hID columns. Only the item name and
                ' quantity remain visible.
                .CaptionList = "Item, Quantity,Net Amount, hID"     'not mandatory
                .WidthList = "175,80,0,0"                         'not mandatory
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            With Me.DataGridView1
                .Font = New Drawing.Font(Me.DataGridView1.Font.FontFamily, 11)
            End With

            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Column 1 is totQty, shown with two decimals.
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            Me.DataGridView1.GoRowBottom()

            ' The previous-sales grid starts empty but with its full column set. The formats below
            ' address the query's columns by zero-based index: 4 to 7 are mrpall, TradeRate,
            ' idiscPercent and TradeDiscPercent, 8 is EDamt with one decimal, and 9 is LotPercent.
            Me.dgvPreviousSales.DataSource = DataMaster.oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt,totSaleQty FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
            With Me.dgvPreviousSales
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True            '//Alternate Row will true or not
                .RowHeades.RowNumbersOn = False      '//will Show Row No or false to hide
                .RowHeades.HeadersWidth = 20
            End With

            With Me.dgvPreviousSales.ColDisplay
                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,Qty,Lot%,Lot Ratio"
                .WidthList = "90,100,225,100,70,70,60,60,75,50,100"
            End With
            With Me.dgvPreviousSales
                .Font = New Drawing.Font(Me.DataGridView1.Font.FontFamily, 11)
            End With
            Me.dgvPreviousSales.ColHeades.HeadersHeight = 20
            Me.dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            Me.dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As System.Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After every mode change, the discount holders and the temporary bill rate are reset to zero.
    ''' The derived fields are locked, the purchase panel is hidden, and the tax combo rule from DE
    ''' is applied again.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            myED = 0.0
            myItemDisc = 0.0
            myTradeDisc = 0.0
            Me.txtBatch.Enabled = False
            Me.txtTotQty.Enabled = False
            Me.TxtNetPurchaseRate.Enabled = False
            Me.txtProductName.Enabled = False
            Me.PanelPurchase.Visible = False
            Me.cboTaxPercent.Enabled = False
            If oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 10 Then Me.cboTaxPercent.Enabled = True
            txtTdisP.Text = 0
            txtIdisP.Text = 0
            txtLotP.Text = ""
            lnTempBillRate = 0.0
        Catch ex As System.Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' Add mode clears tmpItemID and opens an empty, focused barcode box, so each new line
        ' starts from a scan.
        If oAEM1.addmode Then
            tmpItemID = Nothing
            Me.txtBarcode.Visible = True
            Me.txtBarcode.Enabled = True
            Me.txtBarcode.Text = ""
            Me.txtBarcode.Focus()

            Me.txtBarcode.Select()
        ElseIf oAEM1.editmode And oAEM1.addmode = False Then
            ' In edit mode the barcode is shown only under the barcode-billing option, and it is
            ' never editable.
            If oOPTION1.UseBarcodeBilling Then
                Me.txtBarcode.Visible = True
                Me.txtBarcode.Enabled = False
            Else
                Me.txtBarcode.Visible = False
                Me.txtBarcode.Enabled = False
            End If

            'nccd   next
            If oOPTION1.SupportCST Then
                Me.txtNccdPercent.Enabled = True
                Me.txtCessPercent.Enabled = True
                Me.txtAddlCessRt.Enabled = True
            Else
                Me.txtNccdPercent.Enabled = False
                Me.txtCessPercent.Enabled = False
                Me.txtAddlCessRt.Enabled = False
            End If

            'TaxSuffered next
            If oOPTION1.SupportSufferedTax Then
                Me.txtTaxSuff.Enabled = True
            Else
                Me.txtTaxSuff.Enabled = False
            End If


            Try
                ' The purchase panel is shown for reference only and is kept disabled.
                Me.PanelPurchase.Visible = True
                Me.PanelPurchase.Enabled = False
                txtTdisP.Text = 0
                txtIdisP.Text = 0
                txtLotP.Text = ""

                'Got total profit amount
                Me.lnTotProfit = Me.txtTotProfit.Value
                Me.lnTotNetAmount = Me.txtTotNet.Value

                If oAEM1.editmode And oAEM1.addmode = False Then
                    ' The query fetches the newest debit-side ledger row for the same reference
                    ' and item, ordered by journal_dt descending and limited to one row.
                    obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & myReferance.ToSave & " AND itemID =" & Me.obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                    If obsItemLedger.Count > 0 Then
                        txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                        ' The item discount shown is the lot percent plus the item discount
                        ' percent from that ledger row.
                        txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                        txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                        ' If trade rate and bill rate are equal, the trade discount percent is
                        ' used as the maximum. Otherwise the difference is taken as a percent of
                        ' the trade rate. For example, trade 200 and bill 180 give 20 / 200 × 100
                        ' = 10. With a nonzero difference and a trade rate of 0 or less, the value
                        ' stays at 0.
                        Dim tmpNetRateDiff As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")
                        Dim tmpDiscPercent As Decimal
                        If tmpNetRateDiff = 0 Then
                            tmpDiscPercent = obsItemLedger.Current("TradeDiscPercent")
                        ElseIf obsItemLedger.Current("TradeRate") > 0 Then
                            tmpDiscPercent = tmpNetRateDiff / obsItemLedger.Current("TradeRate") * 100
                        End If
                        txtMaxPercent.Text = tmpDiscPercent
                    End If
                End If

                ' Net purchase rate is the purchase rate plus its tax. For example, a rate of 100
                ' at 12 percent gives 100 + 100 × 12 × 0.01 = 112.
                Me.TxtNetPurchaseRate.Text = Me.TxtPrate.Value + (Me.TxtPrate.Value * Me.TxtTaxPercent.Text * 0.01)
                myTradeDisc = Nothing
                myItemDisc = Nothing
                myED = Nothing
                ' The form takes focus first so that selecting the quantity box starts editing at
                ' quantity.
                Me.Focus()
                Me.txtQty.Select()

            Catch ex As System.Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each failing branch shows a message and leaves isValid false. The result is turned into
    ''' e.Cancel, and any exception also cancels the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim isValid As Boolean = False
            ' A blank batch is replaced by "." so a batch value is always stored.
            If Me.txtBatch.Text.Trim = "" Then Me.txtBatch.Text = "."
            If txtTotQty.Value <= 0 Then
                Msg.Show("Stock Blank or Negative", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                isValid = False
                Me.txtQty.Focus()
            Else
                ' Available stock is the sum of saleQty over BatchStock rows for tmpItemID and the
                ' current reference. An empty result, meaning no matching rows, is treated as no
                ' stock.
                Dim tmpStock As Object = DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & myReferance.ToSave.ToString)
                If Len(tmpStock.ToString) <= 0 Then
                    Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                    isValid = False
                    Me.txtQty.Focus()
                ElseIf txtTotQty.Value > tmpStock And oAEM1.addmode Then
                    Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                    isValid = False
                    Me.txtQty.Focus()
                ElseIf (txtTotQty.Value - StockBeforeEdit) > tmpStock And oAEM1.editmode Then
                    Msg.Show("Adequete stock not available", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                    isValid = False
                    Me.txtQty.Focus()
                ElseIf lnDueLimit > 0 And txtTotNet.Value > lnAvailableLimit Then
                    Msg.Show("Credit Limit Exceed", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                    isValid = False
                    oAEM1.PerformCancel()
                Else
                    isValid = True
                End If
            End If
            e.Cancel = Not isValid
        Catch ex As System.Exception
            e.Cancel = True
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
