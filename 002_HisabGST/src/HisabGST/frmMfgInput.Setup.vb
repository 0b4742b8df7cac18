' Sets up the manufacturing input form when its DE event fires: it configures the oAEM1 button
' modes, field precision, panel visibility, the tax-rate list and the data bindings, then loads
' the current navigator record. The input controls bind to three sources. Product name, unit and
' bin come from obs1, line fields come from obs, and summary totals come from obsTotal. The four
' public properties start as empty or zero and are not read by this code.
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.DataMaster
Imports HisabSys.dsMaster
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports HisabSys.Capture
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.Print
Imports HisabSys.Controls

Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits oFormBase




    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myJournal_Dt As DateTime
    Public Property myCustomerID As Integer = 0

    Private Sub frmMfgInput_DE() Handles Me.DE
        Try
            CancelButton = btnExit
            ' The buttons and grid passed to setTagInvert are configured before setNutralMode runs
            ' with the add, edit, delete and exit buttons.
            With oAEM1
                'FULL FILL SET  START HERE
                .SaveButtonCaption = "&Save"
                .setTagInvert(btnItem)
                .setTagInvert(btnPurchase)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                'FULL FILL SET  END HERE
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With

            ' The purchase panel and both summary panels start hidden or disabled. Panel1, which
            ' holds the profit totals, is visible only to users whose role allows viewing sales
            ' profit.
            PanelPurchase.Visible = False
            ' Quantity fields take their decimal places from DecimalQty, and the bill rate takes
            ' them from DecimalAmt.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Panel1.Enabled = False
            Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Panel3.Enabled = False

            ' DisplayMember and ValueMember are set before DataSource. Setting SelectedIndex to -1
            ' leaves no rate preselected, and the combo stays disabled.
            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm",
                                             HisabSys.eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With
            cboTaxPercent.Enabled = False

            ' The hidden-discount box is shown only when the option is on. It is still bound to
            ' the Excise field either way.
            If oOPTION1.UseHiddenDiscount = True Then
                lblHiddenDiscount.Visible = True
                TxtHiddenDiscount.Visible = True
            Else
                lblHiddenDiscount.Visible = False
                TxtHiddenDiscount.Visible = False
            End If

            txtProductName.SetBind(obs1, "nm")
            txtBatch.SetBind(obs, "batch")
            txtQty.SetBind(obs, "qty")
            txtFree.SetBind(obs, "freeqty")
            txtTotQty.SetBind(obs, "totqty")
            dtExpDt.SetBind(obs, "expdt")
            txtBillRate.SetBind(obs, "billRate")
            txtIDiscPer.SetBind(obs, "idiscPercent")
            txtTDiscPer.SetBind(obs, "TradeDiscPercent")
            TxtHiddenDiscount.SetBind(obs, "Excise")
            lblUnit.SetBind(obs1, "SaleUnit")
            lblBin.SetBind(obs1, "BinName")
            TxtExtraDiscount.SetBind(obs, "SplDiscAmt")
            txtTaxAmt.SetBind(obs, "TaxAmt")
            txtMrpAll.SetBind(obs, "mrpall")
            txtGrossAmt.SetBind(obs, "gross_amt")
            ' The combo binds its SelectedValue, which is hID, to the taxID field instead of its
            ' text.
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

            txtTotMRP.SetBind(obsTotal, "TotMRP")
            txtTotTrade.SetBind(obsTotal, "TotTrade")
            txtTotNet.SetBind(obsTotal, "NetAmt")
            txtTotPrate.SetBind(obsTotal, "TotPrate")
            txtTotProfit.SetBind(obsTotal, "TotProfit")
            txtAddlCessRt.SetBind(obs, "AddlCessRt")
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt")

            ' The navigator is refreshed and the current record filled only after every binding
            ' exists.
            RecNavigator1.DeRefresh()
            Call fillvalueOnNavigation()

        Catch ex As Exception
            ' Any failure skips the remaining setup steps and is passed to MyError.ViewSingle.
            Call MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

End Class
End Namespace
