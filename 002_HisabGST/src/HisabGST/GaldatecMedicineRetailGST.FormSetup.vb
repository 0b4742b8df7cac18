' Prepares the retail GST entry form when its DE event fires, in a fixed order. It first sets
' button behaviour through oAEM1 and hides the purchase panel. It then sets decimal precision from
' oOPTION1 and loads the tax combo from ListMaster. Next it binds controls to three sources: obs
' for line fields, obs1 for product details and obsTotal for totals. It refreshes RecNavigator1
' and fills values last. Four public properties carry journal and customer context.
Imports HisabSys
Imports HisabSAP

Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits oFormBase

    ''' <summary>
    ''' Any exception is passed to MyError.ViewSingle, and every setup step after the failing one is
    ''' skipped, including the final refresh and fill.
    ''' </summary>
    Private Sub GaldatecMedicineRetailGST_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(btnItem)
                .setTagInvert(btnPurchase)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)

                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With
            PanelPurchase.Visible = False

            ' Both quantity boxes take DecimalQty, while the bill rate takes DecimalAmt, so
            ' quantities and amounts can have different precision.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt


            Panel1.Enabled = False
            ' The profit panel is never editable here, and it is shown only when the user role has
            ' ViewSalesProfit.
            Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Panel3.Enabled = False

            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only rows with underGroupID 8 that are not inactive are listed, sorted by nm.
                ' The combo displays nm and holds hID as its value.
                .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
                ' Starting at -1 leaves no tax row selected until the binding supplies one.
                .SelectedIndex = -1
            End With
            cboTaxPercent.Enabled = False

            ' Product name, unit and bin come from obs1, while the batch and amount fields below
            ' come from obs.
            txtProductName.SetBind(obs1, "nm", False)

            txtBatch.SetBind(obs, "batch", False)
            txtQty.SetBind(obs, "qty", False)
            txtFree.SetBind(obs, "freeqty", False)
            txtTotQty.SetBind(obs, "totqty", False)
            dtExpDt.SetBind(obs, "expdt", False)
            txtBillRate.SetBind(obs, "billRate", False)
            txtIDiscPer.SetBind(obs, "idiscPercent", False)
            txtTDiscPer.SetBind(obs, "TradeDiscPercent", False)
            lblUnit.SetBind(obs1, "SaleUnit", False)
            lblBin.SetBind(obs1, "BinName", False)


            TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False)
            txtTaxAmt.SetBind(obs, "TaxAmt", False)
            txtMrpAll.SetBind(obs, "mrpall", False)
            txtGrossAmt.SetBind(obs, "gross_amt", False)
            ' Unlike the other bindings, this one ties the combo's SelectedValue (an hID) to
            ' taxID.
            cboTaxPercent.SetBind(obs, "taxID", "SelectedValue", False)
            TxtTaxPercent.SetBind(obs, "TaxPercent", False)
            TxtTaxableAmt.SetBind(obs, "TaxableAmt", False)
            txtNetRate.SetBind(obs, "NetRate", False)
            txtNetAmt.SetBind(obs, "NetAmt", False)
            txtNetTradeRate.SetBind(obs, "NetTradeRate", False)
            TxtPrate.SetBind(obs, "prate", False)
            txtMyBatch.SetBind(obs, "mybatch", False)
            txtRemarks.SetBind(obs, "remarks", False)
            txtNccdPercent.SetBind(obs, "NCCDPercent", False)
            txtCessPercent.SetBind(obs, "CessPercent", False)
            txtTaxSuff.SetBind(obs, "cst_rt", False)
            txtCessAmt.SetBind(obs, "CessAmt", False)
            txtNccdAmt.SetBind(obs, "NCCDAmt", False)

            ' txtTotNet reads NetAmt from obsTotal, which is a different value from the line
            ' NetAmt bound on obs.
            txtTotMRP.SetBind(obsTotal, "TotMRP", False)
            txtTotTrade.SetBind(obsTotal, "TotTrade", False)
            txtTotNet.SetBind(obsTotal, "NetAmt", False)
            txtTotPrate.SetBind(obsTotal, "TotPrate", False)
            txtTotProfit.SetBind(obsTotal, "TotProfit", False)

            txtAddlCessRt.SetBind(obs, "AddlCessRt", False)
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt", False)
            RecNavigator1.DeRefresh()

            fillvalueOnNavigation()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' myJournal_Dt has no initializer, so it holds the default Date until it is set.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer = 0


End Class
End Namespace
