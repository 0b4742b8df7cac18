' Sets up and drives the item-line editor of a stock transfer journal. Load points the record
' navigator at the ItemTran rows of the journal identified by _myHguid, and the DE handler fills
' the lookup combos, binds the edit controls to obs and loads the journal's line grid. When an add
' begins, the user picks an item and then a stock batch reference, and that batch's newest inward
' ledger row prefills quantity, rates, batch and expiry. myReferance is set in that add path and
' read again by BeforeSave, which checks the quantity against the stock left under that reference.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.AEM
Namespace HisabGST
Partial Public Class frmStockTransferDetails
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Handles the form's DE event. It wires the Add, Edit, Delete and Exit buttons to oAEM1 and
    ''' fills the three lookup combos. It binds the edit controls to obs, except the unit label,
    ''' which reads from obs1. It then loads both grids and ends with RecNavigator1.DeRefresh.
    ''' </summary>
    Private Sub frmStockTransferDetails_DE() Handles Me.DE
        Try
            Me.CancelButton = Me.btnExit
            With Me.oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                .setTagInvert(Me.btnPurchase)
            End With
            ' Transfer lines reuse the sales permissions, so each button is enabled only when the
            ' user holds the matching sales right.
            Me.btnAdd.Enabled = LocalUsrRole.AddSales
            Me.btnEdit.Enabled = LocalUsrRole.EditSales
            Me.btnDelete.Enabled = LocalUsrRole.DeleteSales
            With Me.cboItem
                .DataSource = DataMaster.oSQL.openQuery("select nm,itemGUID from ItemsList ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "itemGUID"
                ' Index -1 leaves the combo blank until binding or code supplies a value.
                .SelectedIndex = -1
            End With
            With Me.cboTaxPercent
                .DataSource = DataMaster.oSQL.openQuery("select N1,accGUID from TaxType ORDER BY N1", eConnString.BussinessOrData, -100)
                .DisplayMember = "N1"
                .ValueMember = "accGUID"
                .SelectedIndex = -1
            End With
            With Me.cboBin
                ' Bins are limited to ListMaster entries under one fixed group GUID.
                .DataSource = DataMaster.oSQL.openQuery("select nm,hGUID from ListMaster where underGroupGUID='55554536-465D-4094-BBBF-C877F2B1E9C0' ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "hGUID"
                .SelectedIndex = -1
            End With
            ' WHERE 1 = 0 returns no rows but gives obs1 the ItemsList columns, so the SaleUnit
            ' binding below has a column to attach to before any item is chosen.
            obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
            Me.txtTotSaleQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.txtPurchaseRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.cboItem.SetBind(obs, "itemGUID", "SelectedValue", False)
            Me.cboTaxPercent.SetBind(obs, "TaxGUID", "SelectedValue", False)
            Me.cboBin.SetBind(obs, "BinGUID", "SelectedValue", False)
            Me.txtBatch.SetBind(Me.obs, "batch", False)
            Me.txtMyBatch.SetBind(Me.obs, "mybatch", False)
            Me.dtExpDt.SetBind(Me.obs, "expdt", False)
            Me.txtTotSaleQty.SetBind(Me.obs, "TotSaleQty", False)
            Me.lblUnit.SetBind(Me.obs1, "SaleUnit", False)
            Me.txtBillRate.SetBind(Me.obs, "billRate", False)
            Me.txtMrpAll.SetBind(Me.obs, "mrpall", False)
            Me.txtSplDiscAmt.SetBind(Me.obs, "SplDiscAmt", False)
            Me.txtTaxAmt.SetBind(Me.obs, "TaxAmt", False)
            Me.txtNetRate.SetBind(Me.obs, "NetRate", False)
            Me.txtNetAmt.SetBind(Me.obs, "NetAmt", False)
            Me.TxtTaxableAmt.SetBind(Me.obs, "TaxableAmt", False)
            Me.TxtNetTradeRate.SetBind(Me.obs, "NetTradeRate", False)
            Me.txtRemarks.SetBind(obs, "remarks", False)
            ' With a current line, the bill amount is quantity times bill rate: TotSaleQty 4 and
            ' billRate 12.5 give 50. Without one, the unbound fields show zero.
            If obs.Count > 0 Then

                Me.txtBillAmount.Text = obs.Current("TotSaleQty") * obs.Current("billRate")
                Me.txtPurchaseRate.Text = obs.Current("prate")
                ' The tax percent is copied from the combo's displayed N1 text, not from a bound
                ' column.
                Me.txtTaxPercent.Text = Me.cboTaxPercent.Text.ToString
            Else
                Me.txtBillAmount.Text = 0.0
                Me.txtPurchaseRate.Text = 0.0
                Me.txtTaxPercent.Text = 0.0
            End If
            If obs.Count > 0 Then

                ' Only the journal's dr_side = 0 ledger rows are listed, in hID order. The
                ' empty-result query keeps the grid's columns defined when the form has no line.
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE dr_side=0 AND journalGUID = " & HisabSys.oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            Else
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
            End If
            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
            End With
            With Me.DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity, Net Amount,hID"
                ' A width of 0 hides hID while keeping it in the grid's data.
                .WidthList = "175,80,115,0"
            End With
            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 1 and 2 are Qty and Amount.
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"


            ' The grid starts empty with the CurrentItemTran columns. During an add,
            ' ShowDgvPreviousPurchase is called with the picked item and batch.
            obsPreviousPurchase.DataSource = DataMaster.oSQL.openQuery("SELECT journal_dt,Party,voucher_id,RTRIM(batch) AS Batch,prate,mrpall,TradeRate,journalGUID FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
            Me.dgvPreviousPurchase.DataSource = obsPreviousPurchase
            With Me.dgvPreviousPurchase
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With Me.dgvPreviousPurchase.ColDisplay
                .CaptionList = "Date,Party,Bill No,Batch,Bill Rate,MRP,TradeRate"
                ' There are eight widths for seven captions; the last width, 0, hides journalGUID.
                .WidthList = "100,200,150,100,100,90,90,0"
            End With
            Me.dgvPreviousPurchase.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.dgvPreviousPurchase.ColHeades.HeadersHeight = 20
            ' Columns 4 to 6 are prate, mrpall and TradeRate.
            Me.dgvPreviousPurchase.Columns(4).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousPurchase.Columns(5).DefaultCellStyle.Format = "n2"
            Me.dgvPreviousPurchase.Columns(6).DefaultCellStyle.Format = "n2"
            ' Because the rows are ordered by hID, moving to the bottom shows the highest hID.
            Me.DataGridView1.GoRowBottom()

            Me.RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the navigator's parent table to the current journal and ties obs to ItemTran keyed
    ''' on hID, so navigation and saves in this form act on that journal's lines. Panel2 starts
    ''' disabled.
    ''' </summary>
    Private Sub frmStockTransferDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SplashScreenManager1.ShowWaitForm()
            With Me.RecNavigator1
                .SetConnString()
                .TableParent.Filter = "journalGUID =" & HisabSys.oLIB.Strings.ToSave(_myHguid)
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            Me.Panel2.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After every mode change, the item combo and batch box are locked and the details button is
    ''' hidden. The item is therefore set only by code in OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try

            Me.btnOpenDetails.Visible = False
            Me.txtBatch.Enabled = False
            Me.cboItem.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Before either an add or an edit, the rate, discount, batch and tax fields are locked. Focus
    ''' finally lands on the quantity box.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Me.txtBatch.Enabled = False
        Me.txtBillRate.Enabled = False
        Me.txtSplDiscAmt.Enabled = False
        Me.txtMyBatch.Enabled = False
        Me.cboTaxPercent.Enabled = False
        Try
            If oAEM1.addmode Then
                Dim itemGUID As String = ""
                myReferance = ""
                Dim myitemHID As Integer = 0
                Dim StockInHand As Decimal = 0.0
                Dim arr As ArrayList = Nothing
                ' ShowItemListArray gives the picked item's hID at position 0 and its stock in
                ' hand at position 1. When it returns Nothing, myitemHID stays 0 and the add is
                ' cancelled below.
                arr = ShowItemListArray()
                If Not arr Is Nothing Then
                    myitemHID = arr(0)
                    StockInHand = arr(1)
                End If
                ' A picked item with zero stock cancels the add and returns focus to the Add
                ' button.
                If myitemHID > 0 AndAlso StockInHand = 0 Then
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.Focus()
                    Me.btnAdd.Select()
                    Exit Sub
                End If
                If myitemHID > 0 Then
                    ' Loads the picked item into obs1 so that its GUID and sale unit are available
                    ' to the combo and the unit label.
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & myitemHID, -100)
                    itemGUID = obs1.Current("itemGUID")
                    tagItems()
                Else
                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    itemGUID = ""
                    oAEM1.PerformCancel()
                    Exit Sub
                End If
                Me.cboItem.SelectedValue = itemGUID
                Me.cboItem.Refresh()
                Dim myBatch As String = ""
                ' Counts the item's batches that still have SaleQty above zero. Only then is the
                ' user asked to choose a batch reference, which becomes myReferance.
                Dim itm As Object = DataMaster.oSQL.Run.GetValue("SELECT count(batch) FROM BatchStock WHERE SaleQty>0 AND ItemGUID = " & HisabSys.oLIB.Strings.ToSave(itemGUID))
                If itm > 0 Then
                    myReferance = oLookList1.lookList_BatchStockRetailDetails(obs1.Current("itemGUID"))
                Else
                    MessageBox.Show("No Stock Available")
                    oAEM1.PerformCancel()
                    Me.btnAdd.Select()
                End If
                ' Takes the newest inward (dr_side = 1) ledger row for the chosen reference to
                ' prefill the line.
                obsItemledger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " ORDER BY journal_dt DESC", eConnString.BussinessOrData, -100)
                If obsItemledger.Count > 0 Then
                    myBatch = obsItemledger.Current("batch")
                    If Len(myBatch) > 0 Then
                        Me.txtBatch.Text = myBatch
                        Me.txtMyBatch.Text = myBatch
                        ' The quantity defaults to everything left under that reference and item.
                        ' For example, rows with 6 and 4 remaining prefill 10.
                        Me.txtTotSaleQty.Text = DataMaster.oSQL.Run.GetValue("SELECT SUM(saleQty) FROM BatchStock WHERE referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " AND itemguid =" & HisabSys.oLIB.Strings.ToSave(itemGUID))
                        ' The bill rate is prefilled from the ledger row's NetRate.
                        Me.txtBillRate.Text = obsItemledger.Current("NetRate")
                        Me.txtMrpAll.Text = obsItemledger.Current("mrpall")
                        Me.txtPurchaseRate.Text = obsItemledger.Current("prate")
                        ' A DBNull expiry is shown as DateNull.
                        Me.dtExpDt.Value = IIf(IsDBNull(obsItemledger.Current("expdt")), HisabSys.oLIB.Dates.DateNull, obsItemledger.Current("expdt"))
                    Else
                        ' When the ledger row has an empty batch, only "." is shown and the other
                        ' fields are not prefilled.
                        Me.txtBatch.Text = "."
                    End If
                End If
                ShowDgvPreviousPurchase(itemGUID, myBatch)
            Else
                ' In edit mode, the item is reloaded from the combo's value, and obsItemledger is
                ' reloaded from the ledger row whose hID matches the current line.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE ItemGUID = " & HisabSys.oLIB.Strings.ToSave(Me.cboItem.SelectedValue.ToString), -100)
                tagItems()
                obsItemledger.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE  hID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("hID").ToString), eConnString.BussinessOrData, -100)
            End If
            Me.txtTotSaleQty.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim Validate As Boolean = False
            ' Computes the stock left under the chosen reference and item. A missing or NULL sum
            ' counts as 0.
            Dim StockInHandAtGodown As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(saleQty) FROM BatchStock WHERE referance = " & HisabSys.oLIB.Strings.ToSave(myReferance) & " AND itemguid =" & HisabSys.oLIB.Strings.ToSave(CStr(Me.cboItem.SelectedValue)).ToString)
            If StockInHandAtGodown Is Nothing OrElse IsDBNull(StockInHandAtGodown) Then StockInHandAtGodown = 0D

            ' In add mode, the whole entered quantity must fit within the remaining stock.
            If Me.txtTotSaleQty.Value > StockInHandAtGodown And oAEM1.addmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Validate = False
                Me.txtTotSaleQty.Focus()
            ElseIf Me.txtTotSaleQty.Value - StockBeforeEdit > StockInHandAtGodown And oAEM1.editmode Then
                oLIB.Msg.Show("Adequete stock not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Validate = False
                Me.txtTotSaleQty.Focus()
            ElseIf Me.cboItem.SelectedIndex = -1 Then
                oLIB.Msg.Show("No item selected", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Validate = False
                Me.cboItem.Focus()
            Else
                ' fillvalue runs only after every check has passed, just before the save is
                ' allowed.
                fillvalue()
                Validate = True
            End If
            ' Setting Cancel stops the save whenever any check failed.
            e.Cancel = Not Validate

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub


End Class
End Namespace
