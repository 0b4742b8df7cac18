' Prepares a product-line entry form when its DE event fires: it configures the add/edit/save
' controller, hides or locks panels, loads tax-rate choices, binds each input to a binding source
' and then loads the current record. Line-level fields bind to obs, product name and sale unit to
' obs1, and totals to obsTotal. All binding is finished before the navigator refresh, so the
' values that the refresh loads reach the controls.
Imports System.String
Imports HisabSys
Imports HisabSys.oSQLExt
Imports HisabGST.HisabError
Imports HisabSys.DataMaster
Imports HisabSys.clsCommon
Imports System.Math
Imports Newtonsoft.Json
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports System.Data.SqlClient

Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    Public Property myHguid As String = ""

    Public Property myJournalID As Integer = 0

    Public Property myJournal_Dt As Date

    Public Property myCustomerID As Integer = 0

    Private Sub GaldatecPositiveDiscount_DE() Handles Me.DE
        Try

            Me.CancelButton = btnExit
            ' The add/edit/save controller gets its save caption and Esc-to-cancel behaviour, and
            ' receives the add, edit, delete and exit buttons for its neutral mode.
            With Me.oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(btnItem)
                .setTagInvert(btnPurchase)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With

            Me.PanelPurchase.Visible = False
            ' Quantity boxes take the configured quantity precision from oOPTION1, and the bill
            ' rate takes the amount precision.
            Me.txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Panel1.Enabled = False
            ' Panel1 is read-only and is shown only to users whose role allows viewing sales
            ' profit.
            Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Panel3.Enabled = False

            ' The list offers only active entries of list group 8, sorted by name. The combo shows
            ' nm and stores hID, which is the value written through the taxID binding below.
            ' SelectedIndex -1 leaves nothing chosen until a bound record sets it.
            With Me.cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With

            Me.txtProductName.SetBind(Me.obs1, "nm")
            Me.txtBatch.SetBind(Me.obs, "batch")
            Me.txtQty.SetBind(Me.obs, "qty")
            Me.txtFree.SetBind(Me.obs, "freeqty")
            Me.txtTotQty.SetBind(Me.obs, "totqty")
            Me.dtExpDt.SetBind(Me.obs, "expdt")
            Me.txtBillRate.SetBind(Me.obs, "billRate")
            Me.txtIDiscPer.SetBind(Me.obs, "idiscPercent")
            Me.txtTDiscPer.setBind(Me.obs, "TradeDiscPercent")
            Me.lblUnit.setBind(obs1, "SaleUnit")
            Me.TxtExtraDiscount.SetBind(Me.obs, "SplDiscAmt")
            Me.txtTaxAmt.setBind(Me.obs, "TaxAmt")
            Me.txtMrpAll.SetBind(Me.obs, "mrpall")
            Me.txtGrossAmt.setBind(Me.obs, "gross_amt")
            Me.cboTaxPercent.SetBind(Me.obs, "taxID")
            Me.TxtTaxPercent.setBind(Me.obs, "TaxPercent")
            Me.TxtTaxableAmt.setBind(Me.obs, "TaxableAmt")
            Me.txtNetRate.SetBind(Me.obs, "NetRate")
            Me.txtNetAmt.SetBind(Me.obs, "NetAmt")
            Me.txtNetTradeRate.SetBind(Me.obs, "NetTradeRate")
            Me.TxtPrate.setBind(Me.obs, "prate")
            Me.txtMyBatch.setBind(Me.obs, "mybatch")
            Me.txtRemarks.setBind(Me.obs, "remarks")
            Me.txtNccdPercent.SetBind(Me.obs, "NCCDPercent")
            Me.txtCessPercent.SetBind(Me.obs, "CessPercent")
            Me.txtTaxSuff.SetBind(Me.obs, "cst_rt")
            Me.txtCessAmt.SetBind(Me.obs, "CessAmt")
            Me.txtNccdAmt.SetBind(Me.obs, "NCCDAmt")
            Me.txtTotMRP.SetBind(Me.obsTotal, "TotMRP")
            Me.txtTotTrade.setBind(Me.obsTotal, "TotTrade")
            Me.txtTotNet.SetBind(Me.obsTotal, "NetAmt")
            Me.txtTotPrate.SetBind(Me.obsTotal, "TotPrate")
            Me.txtTotProfit.SetBind(Me.obsTotal, "TotProfit")
            Me.txtAddlCessRt.SetBind(Me.obs, "aCessPercent")
            Me.txtAddlCessAmt.SetBind(Me.obs, "aCessAmt")

            ' This runs after every binding exists, so the record that the navigator loads appears
            ' in all bound controls.
            Me.RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            ' Any failure skips the remaining setup steps and is reported to the user instead of
            ' propagating.
            ShowError(ex)
        End Try

    End Sub

End Class
End Namespace
