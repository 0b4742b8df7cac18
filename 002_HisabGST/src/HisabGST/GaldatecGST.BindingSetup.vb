' Prepares the GaldatecGST form when its DE event fires. It sets up button and key handling, sets
' decimal precision from options, loads the tax-rate list and binds each entry control to a field.
' Product name, unit and bin bind to obs1, line fields to obs, and running totals to obsTotal.
' Navigation refresh and value filling run last, once every binding is in place.
Imports HisabSys
Imports HisabSys.Controls
Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Public settable values defaulting to empty and zero; this handler never reads them.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0

    Private Sub GaldatecGST_DE() Handles Me.DE
        Try
            ' Pressing Esc on the form acts on btnExit.
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setTagInvert(btnItem)
                .setTagInvert(btnPurchase)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With
            Me.PanelPurchase.Visible = False

            ' Quantity fields use the quantity precision option, while the bill rate uses the
            ' amount precision option.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            Panel1.Enabled = False
            ' The profit panel is shown only when the user's role allows viewing sales profit, and
            ' it is disabled so it only displays values.
            Panel1.Visible = LocalUsrRole.ViewSalesProfit
            Me.Panel3.Enabled = False
            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Loads active ListMaster rows with group id 8, showing nm and storing hID; index
                ' -1 leaves no row selected until a bound value arrives.
                .DataSource = oSQL.openQuery(sql:="select listvalue,nm,hID from ListMaster WHERE underGroupID=" & 8 & " and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With
            cboTaxPercent.Enabled = False

            ' The hidden discount box is bound to the "Excise" field below, so that field is only
            ' editable when the option is on.
            If oOPTION1.UseHiddenDiscount = True Then
                Me.lblHiddenDiscount.Visible = True
                Me.TxtHiddenDiscount.Visible = True
            Else
                Me.lblHiddenDiscount.Visible = False
                Me.TxtHiddenDiscount.Visible = False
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

            ' The bound taxID is matched against the hID value member loaded above.
            cboTaxPercent.SetBind(obs, "taxID")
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

            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            ' An error reports through MyError.ViewSingle and skips every step after the failing
            ' one, including later bindings.
            MyError.ViewSingle(ex)
        End Try
    End Sub
End Class
End Namespace
