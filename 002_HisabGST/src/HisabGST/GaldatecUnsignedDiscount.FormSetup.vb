' Configures this entry form when its DE event fires. The handler sets up button states, decimal
' precision, panel visibility and the tax-rate list, and binds each input to a field of obs, obs1
' or obsTotal. It then refreshes the record navigator and fills the displayed values. Any
' exception during setup goes to the shared error display instead of propagating.
Imports HisabSys
Imports HisabGST.ModuleMain1
Imports HisabGST.DataMaster
Imports Newtonsoft.Json
Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase

#Region "Public Property "
    ''' <summary>
    ''' Public so the caller can supply the record context; they default to an empty string and
    ''' zero.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer = 0
#End Region

Private Sub GaldatecUnsignedDiscount_DE() Handles Me.DE
        Try
            ' Pressing Esc triggers btnExit, consistent with CancelByEsc set below.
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

            ' Quantity boxes use the configured quantity decimal places, and the bill rate uses
            ' the amount decimal places from oOPTION1.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            'AddiProfit 
            Panel1.Enabled = False
            ' The profit panel is never editable here and is visible only when the user's role
            ' allows viewing sales profit.
            Panel1.Visible = LocalUsrRole.ViewSalesProfit

            Panel3.Enabled = False


            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Loads only active ListMaster rows of group 8, ordered by name; the list shows nm
                ' and yields hID.
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
                ' Starts with no rate chosen.
                .SelectedIndex = -1
            End With

            ' Product name and sale unit bind to obs1, the line fields bind to obs, and the footer
            ' totals bind to obsTotal.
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
            TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False)
            txtTaxAmt.SetBind(obs, "TaxAmt", False)
            txtMrpAll.SetBind(obs, "mrpall", False)

            txtGrossAmt.SetBind(obs, "gross_amt", False)
            ' Binds SelectedValue rather than the text, so taxID holds the hID of the chosen rate.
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
            txtTotMRP.SetBind(obsTotal, "TotMRP", False)
            txtTotTrade.SetBind(obsTotal, "TotTrade", False)
            txtTotNet.SetBind(obsTotal, "NetAmt", False)
            txtTotPrate.SetBind(obsTotal, "TotPrate", False)
            txtTotProfit.SetBind(obsTotal, "TotProfit", False)
            txtAddlCessRt.SetBind(obs, "AddlCessRt", False)
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt", False)

            ' Runs after every binding is in place, so the navigator and fillvalueOnNavigation
            ' work with bound controls.
            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

  
End Class
End Namespace
