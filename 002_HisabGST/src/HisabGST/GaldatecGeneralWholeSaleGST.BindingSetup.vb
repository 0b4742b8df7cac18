' Prepares a GST wholesale entry form when its DE event fires. It configures the add/edit helper,
' shows or hides item filling and tax-rate choice by business type, and sets decimal places from
' the options. It loads tax rates into a combo box and binds each entry control to a field of obs,
' obs1 or obsTotal. Then it refreshes the record navigator and fills values. Any exception goes to
' the common error display instead of propagating.
Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Until a caller sets them, these keep their defaults of an empty string and zero;
    ''' myJournal_Dt has no initializer, so it starts as Date's default value.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer = 0

    Private Sub GaldatecGeneralWholeSaleGST_DE() Handles Me.DE
        Try
            ' Esc triggers btnExit, and the helper's CancelByEsc lets Esc also cancel an edit in
            ' progress.
            Me.CancelButton = btnExit
            With Me.oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(Me.btnItem)
                .setTagInvert(Me.btnPurchase)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
            End With

            Me.PanelPurchase.Visible = False
            ' Item filling is offered only for business types 4 and 10; for any other type the
            ' button is both hidden and disabled.
            If ModuleMain1.oOPTION1.BusinessType = 4 Or ModuleMain1.oOPTION1.BusinessType = 10 Then
                btnFillItems.Visible = True
                Me.btnFillItems.Enabled = True
            Else
                Me.btnFillItems.Enabled = False
                btnFillItems.Visible = False
            End If

            ' Quantity boxes follow the quantity precision option, while the bill rate follows the
            ' amount precision option.
            Me.txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            Me.txtTotQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            Me.txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            Me.Panel1.Enabled = False
            ' Profit figures show only when the user's role allows viewing sales profit, and the
            ' panel stays disabled, so it is for display only.
            Me.Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Me.Panel3.Enabled = False

            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only active rows of group 8 load, sorted by name. Each row shows nm and carries
                ' hID as its value.
                .DataSource = DataMaster.oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                ' No rate is preselected, so the combo shows a value only once binding supplies
                ' one.
                .SelectedIndex = -1
            End With

            Me.cboTaxPercent.Enabled = False
            ' The tax-rate choice is editable under the same business-type rule as item filling.
            If ModuleMain1.oOPTION1.BusinessType = 4 Or ModuleMain1.oOPTION1.BusinessType = 10 Then
                Me.cboTaxPercent.Enabled = True
            End If

            ' Product name, unit and bin come from obs1. Line-item fields come from obs.
            Me.txtProductName.SetBind(Me.obs1, "nm")
            Me.txtBatch.SetBind(Me.obs, "batch")
            Me.txtQty.SetBind(Me.obs, "qty")
            Me.txtFree.SetBind(Me.obs, "freeqty")
            Me.txtTotQty.SetBind(Me.obs, "totqty")
            Me.dtExpDt.SetBind(Me.obs, "expdt")
            Me.txtBillRate.SetBind(Me.obs, "billRate")

            Me.txtIDiscPer.SetBind(Me.obs, "idiscPercent")
            Me.txtTDiscPer.SetBind(Me.obs, "TradeDiscPercent")

            Me.lblUnit.SetBind(Me.obs1, "SaleUnit")
            Me.lblBin.SetBind(Me.obs1, "BinName")
            Me.TxtExtraDiscount.SetBind(Me.obs, "SplDiscAmt")
            Me.txtTaxAmt.SetBind(Me.obs, "TaxAmt")
            Me.txtMrpAll.SetBind(Me.obs, "mrpall")
            Me.txtGrossAmt.SetBind(Me.obs, "gross_amt")

            ' The combo binds SelectedValue rather than text, so taxID holds the ListMaster hID of
            ' the chosen rate.
            Me.cboTaxPercent.SetBind(Me.obs, "taxID", "SelectedValue")
            Me.TxtTaxPercent.SetBind(Me.obs, "TaxPercent")
            Me.TxtTaxableAmt.SetBind(Me.obs, "TaxableAmt")

            Me.txtNetRate.SetBind(Me.obs, "NetRate")
            Me.txtNetAmt.SetBind(Me.obs, "NetAmt")
            Me.txtNetTradeRate.SetBind(Me.obs, "NetTradeRate")
            Me.TxtPrate.SetBind(Me.obs, "prate")
            Me.txtMyBatch.SetBind(Me.obs, "mybatch")
            Me.txtRemarks.SetBind(Me.obs, "remarks")
            Me.txtNccdPercent.SetBind(Me.obs, "NCCDPercent")
            Me.txtCessPercent.SetBind(Me.obs, "CessPercent")
            Me.txtTaxSuff.SetBind(Me.obs, "cst_rt")
            Me.txtCessAmt.SetBind(Me.obs, "CessAmt")
            Me.txtNccdAmt.SetBind(Me.obs, "NCCDAmt")
            ' Totals bind to obsTotal, kept apart from the current line's fields.
            Me.txtTotMRP.SetBind(Me.obsTotal, "TotMRP")
            Me.txtTotTrade.SetBind(Me.obsTotal, "TotTrade")
            Me.txtTotNet.SetBind(Me.obsTotal, "NetAmt")
            Me.txtTotPrate.SetBind(Me.obsTotal, "TotPrate")
            Me.txtTotProfit.SetBind(Me.obsTotal, "TotProfit")

            Me.txtAddlCessRt.SetBind(Me.obs, "AddlCessRt")
            Me.txtAddlCessAmt.SetBind(Me.obs, "AddlCessAmt")


            ' Bindings are in place before the navigator refresh and value fill, so the loaded
            ' record reaches the bound controls.
            Me.RecNavigator1.DeRefresh()
            Me.fillvalueOnNavigation()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
