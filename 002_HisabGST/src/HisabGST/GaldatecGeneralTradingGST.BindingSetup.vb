' Sets up a GST trading entry form when its DE event fires. It configures the add, edit and delete
' toolbar helper, and shows or hides controls by business type and user role. It loads the
' tax-rate list into a combo box and binds each entry control to a field of one of three binding
' sources: obs for line values, obs1 for product name, unit and bin, and obsTotal for the running
' totals. Only after all bindings exist does it refresh the record navigator and call
' fillvalueOnNavigation. Any exception is passed to the shared error display instead of being
' rethrown.
Imports HisabSys
Imports HisabSys.DataMaster

Imports HisabGST.Calculation

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Imports HisabSys.AEM.RecTrack
Imports HisabSys.GridChkBox
Imports HisabSys.Controls.DataGridView
Imports HisabSAP.Method2

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits oFormBase


    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer = 0


    Private Sub GaldatecGeneralTradingGST_DE() Handles Me.DE
        Try
            ' Pressing Esc on the form triggers btnExit.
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

            ' The fill-items button is usable only when BusinessType is 4; for any other value it
            ' is both disabled and hidden.
            If ModuleMain1.oOPTION1.BusinessType = 4 Then
                btnFillItems.Enabled = True
            Else
                btnFillItems.Enabled = False
                btnFillItems.Visible = False
            End If

            ' Quantity boxes take the configured quantity decimals, while the rate box takes the
            ' amount decimals.
            txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt

            Panel1.Enabled = False
            ' The profit panel is visible only to roles allowed to view sales profit, and stays
            ' disabled either way, so it can only be read.
            Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Panel3.Enabled = False

            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only active ListMaster rows of group 8 are listed, sorted by name, showing nm
                ' and storing hID as the value.
                .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                ' No rate is preselected, so the bound taxID decides the selection.
                .SelectedIndex = -1
            End With
            cboTaxPercent.Enabled = False


            txtProductName.SetBind(obs1, "nm")

            txtBatch.SetBind(obs, "batch")
            txtQty.SetBind(obs, "qty")
            txtFree.SetBind(obs, "freeqty")
            txtTotQty.SetBind(obs, "totqty")
            dtExpDt.SetBind(obs, "expdt")

            txtBillRate.SetBind(obs, "billRate")
            txtIDiscPer.SetBind(obs, "idiscPercent")
            txtTDiscPer.SetBind(obs, "TradeDiscPercent")
            lblUnit.SetBind(obs1, "SaleUnit")
            lblBin.SetBind(obs1, "BinName")
            TxtExtraDiscount.SetBind(obs, "SplDiscAmt")
            txtTaxAmt.SetBind(obs, "TaxAmt")
            txtMrpAll.SetBind(obs, "mrpall")

            txtGrossAmt.SetBind(obs, "gross_amt")
            ' Binds SelectedValue, so taxID must hold one of the loaded hID values.
            cboTaxPercent.SetBind(obs, "taxID", "SelectedValue")
            TxtTaxPercent.SetBind(obs, "TaxPercent")
            TxtTaxableAmt.SetBind(obs, "TaxableAmt")
            txtNetRate.SetBind(obs, "NetRate")
            txtNetAmt.SetBind(obs, "NetAmt")
            txtNetTradeRate.SetBind(obs, "NetTradeRate")
            TxtPrate.SetBind(obs, "prate")
            txtMyBatch.SetBind(obs, "mybatch")
            txtRemarks.SetBind(obs, "remarks")
            txtNccdPercent.SetBind(obs, "NCCDPercent")
            txtCessPercent.SetBind(obs, "CessPercent")
            txtTaxSuff.SetBind(obs, "cst_rt")
            txtCessAmt.SetBind(obs, "CessAmt")
            txtNccdAmt.SetBind(obs, "NCCDAmt")

            ''''''''''''''''''total
            txtTotMRP.SetBind(obsTotal, "TotMRP")
            txtTotTrade.SetBind(obsTotal, "TotTrade")
            txtTotNet.SetBind(obsTotal, "NetAmt")
            txtTotPrate.SetBind(obsTotal, "TotPrate")
            txtTotProfit.SetBind(obsTotal, "TotProfit")
            txtAddlCessRt.SetBind(obs, "AddlCessRt")
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt")

            ' Navigator refresh and the fill call come after the bindings so their values reach
            ' the controls.
            RecNavigator1.DeRefresh()

            fillvalueOnNavigation()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
