' Works out a purchase line's quantities, discounts, taxable value, tax, cess, net amount and unit
' rates from the entry controls, and loads the journal totals and item details around that entry.
' Koto writes each derived amount back into a text control and then reads it again in later steps,
' so its steps must run in the order shown. obs holds the current transaction row and obs1 the
' matching ItemsList row; Shown and BeforeEdit reload obs1 from obs, and Koto does nothing unless
' both have rows. Discounts are kept as negative numbers so that totals are plain sums.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError
Imports HisabSys.oLIB
Imports HisabGST.ModuleMain1

Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Needs rows in both obs and obs1, because hID and ConversionRatio are read from obs1.Current.
    ''' Any exception goes to ShowError, and controls already set before the failure keep their new
    ''' values.
    ''' </summary>
    Private Sub Koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                ' Val reads the leading number of the combo text, so "12 %" gives 12, and text
                ' that starts with no digits gives 0.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)

                ' Total quantity counts free goods, but the bill amount is charged on paid
                ' quantity only: qty 10, free 2 and rate 5 give a total quantity of 12 and a bill
                ' amount of 50.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value


                ' A positive percent is turned negative, so the discount amount comes out
                ' negative: 10 on a bill of 50 becomes -10 and -5. Both branches use the same
                ' formula; they differ only in the sign flip.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = (-1) * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01

                End If

                ' When trade discount follows item discount, it is taken on the bill plus the
                ' negative item discount: bill 50, item discount -5 and trade 2% give -0.9 instead
                ' of -1.
                If oOPTION1.TradeDisAfterIdisPurchase = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = (-1) * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = (-1) * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    End If
                End If
                ' Special discount is entered as an amount, not a percent, and is made negative in
                ' the same way as the others.
                If txtSplDiscAmt.Value > 0 Then
                    txtSplDiscAmt.Text = (-1) * txtSplDiscAmt.Value
                ElseIf txtSplDiscAmt.Value = 0 Then
                    txtSplDiscAmt.Text = 0
                End If

                ' All three parts are zero or negative, so their sum is the total reduction.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value


                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                ' SaleTaxType 0 taxes on the bill rate and 1 taxes on MRP. Any other value leaves
                ' the taxable amount and the tax untouched.
                If oOPTION1.SaleTaxType = 0 Then

                    If oOPTION1.TaxAfterDiscPurchase Then
                        If oOPTION1.TaxonFreePurchase Then

                            ' Discounts and additions enter the base only under
                            ' TaxAfterDiscPurchase, and TaxonFreePurchase taxes free goods too.
                            ' Qty 10, free 2, rate 5 and discount -5 give 12*5-5 = 55, or 45 when
                            ' free goods are not taxed.
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtTotDiscAmt.Value + _
                                                txtNccdAmt.Value + txtTaxSuff.Value

                        Else

                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtTotDiscAmt.Value + _
                                                txtNccdAmt.Value + txtTaxSuff.Value

                        End If
                    Else
                        If oOPTION1.TaxonFreePurchase Then

                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + _
                                               txtNccdAmt.Value + txtTaxSuff.Value
                        Else

                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + _
                                              txtNccdAmt.Value + txtTaxSuff.Value

                        End If
                    End If

                    ' Tax is the taxable amount times the percent over 100: 45 at 18% gives 8.1.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01

                    If txtCessPercent.Value > 0 Then
                        ' The item's YN1 value in ItemDetails picks the cess base: MRP-based when
                        ' it is true, taxable value when it is false or no row is returned.
                        Dim myyn1 = oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " + _
                                                      obs1.Current("hID").ToString, eConnString.BussinessOrData)
                        If myyn1 IsNot Nothing Then
                            If myyn1 = True Then
                                Dim lnCessRate As Decimal = 0
                                If txtMrpAll.Value > 0 Then
                                    ' The base is MRP divided by the item's ConversionRatio, times
                                    ' paid quantity: MRP 120, ratio 12 and qty 10 give 100, so 5%
                                    ' cess is 5. With MRP at zero the cess amount keeps its
                                    ' earlier value.
                                    lnCessRate = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value
                                    txtCessAmt.Text = (txtCessPercent.Value * lnCessRate) * 0.01
                                End If
                            Else

                                txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01

                            End If

                        Else
                            txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                        End If
                    ElseIf txtCessPercent.Value = 0 Then
                        txtCessAmt.Text = 0
                    End If

                ElseIf oOPTION1.SaleTaxType = 1 Then

                    ' In MRP mode, discounts and additions are added only under
                    ' TaxAfterDiscPurchase; otherwise the taxable amount is MRP times quantity
                    ' alone. Cess is not worked out in this mode, so txtCessAmt keeps its current
                    ' value and still enters the net amount.
                    If oOPTION1.TaxAfterDiscPurchase Then
                        If oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * CDbl(txtTotQty.Value)) + CDbl(txtTotDiscAmt.Value) + _
                                         CDbl(txtNccdAmt.Value) + CDbl(txtTaxSuff.Value)

                        Else
                            TxtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * CDbl(txtQty.Value)) + CDbl(txtTotDiscAmt.Value) + _
                                         CDbl(txtNccdAmt.Value) + CDbl(txtTaxSuff.Value)
                        End If
                    Else
                        If oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * CDbl(txtTotQty.Value))
                        Else
                            TxtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * CDbl(txtQty.Value))
                        End If
                    End If

                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01


                End If


                ' The item's AddlCessOn text decides whether the rate is per quantity or a percent
                ' of the bill. Rate 2 with "Per Main Unit" and qty 10 gives 20; otherwise 2% of 50
                ' gives 1. An empty AddlCessOn leaves the amount as it was.
                If txtAddlCessRt.Value > 0 Then
                    Dim CessOn = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " + _
                                                       obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If CessOn.ToString.Trim <> "" Then
                        If CessOn.ToString.Trim = "Per Main Unit" Or CessOn = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtQty.Value)
                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * 0.01
                        End If
                    End If

                Else
                    txtAddlCessAmt.Text = 0
                End If

                ' Net is bill plus tax, cess and additions, with discounts entering as negatives:
                ' 50 + 8.1 - 5 gives 53.1 when the other parts are zero.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + _
                                   txtNccdAmt.Value + txtTaxSuff.Value + txtAddlCessAmt.Value

                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' The rate is per sale unit, total quantity times ConversionRatio, so free
                    ' goods lower it: net 53.1 over 12 units at ratio 1 gives 4.425.
                    txtNetRate.Text = txtNetAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
                Else
                    txtNetRate.Text = 0
                End If

                ' Gross removes tax and both cesses from net, leaving the discounted cost before
                ' tax; the purchase rate below is that cost per sale unit.
                txtGrossAmt.Text = (txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value)

                If txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtPrate.Text = txtGrossAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
                Else
                    txtPrate.Text = 0
                End If

                If obs1.Count > 0 And txtTotQty.Value > 0 Then
                    ' Gives the sale quantity in sale units; when the total quantity is zero the
                    ' field is left unchanged.
                    txtSaleQty.Text = txtTotQty.Value * obs1.Current("ConversionRatio")
                End If

            Catch ex As Exception
                ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 dims the form and, when ItemScreen is 1, opens the item master as a dialog. For the other
    ''' values it only dims and then restores the form before activating it again.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, _
    e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown

        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Select Case oOPTION1.ItemScreen
                    Case 1
                        Dim FRMI1 As New frmItems1
                        FRMI1.ShowDialog()
                        FRMI1.Dispose()
                        FRMI1 = Nothing
                    Case 2

                    Case 3

                End Select
                Me.Opacity = 1
                Me.Activate()
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item master on the current row's item when there is one; an id of zero means no
    ''' item is preselected.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim tmpItemid As Integer
        If obs.Count > 0 Then
            tmpItemid = obs.Current("itemID")
        Else : tmpItemid = 0
        End If
        Try
            Dim FRMI1 As New frmItems1
            If tmpItemid > 0 Then
                FRMI1.myItemid = tmpItemid
            End If
            FRMI1.ShowDialog()
            FRMI1.Dispose()
            FRMI1 = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a cancel, Esc goes back to the exit button and focus moves to Add, ready for a new
    ''' entry.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel
        Try
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnAdd.Select()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the grouped totals for _myJournalID. The discount total picks the trade discount
    ''' column that matches TradeDisAfterIdisPurchase, the same rule Koto uses per line. With no
    ''' row, every total shows 0.
    ''' </summary>
    Private Sub TagTotal()
        Try
            obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotMRP,TotTrade,TotIDISC,TotTdisAfteIdis,TotSpDisc,TotTDiscNormal,TotNccd,TotTaxSuff,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " + _myJournalID.ToString, -100)
            If obsTotal.Count > 0 Then
                txtTotMRP.Text = obsTotal.Current("TotMRP")
                txtTotTrade.Text = obsTotal.Current("TotTrade")
                If oOPTION1.TradeDisAfterIdisPurchase Then
                    txtTotDisc.Text = obsTotal.Current("TotIDISC") + obsTotal.Current("TotTdisAfteIdis") + _
                    obsTotal.Current("TotSpDisc")
                Else
                    txtTotDisc.Text = obsTotal.Current("TotIDISC") + obsTotal.Current("TotTDiscNormal") + _
                        obsTotal.Current("TotSpDisc")
                End If

                ' Additions are NCCD plus TaxSuff, the same two extras that Koto adds to each
                ' line.
                txtTotAddition.Text = obsTotal.Current("TotNccd") + obsTotal.Current("TotTaxSuff")
                txtTotNet.Text = obsTotal.Current("NetAmt")
                txtTotTax.Text = obsTotal.Current("TotTax")
                txtTotCess.Text = obsTotal.Current("TotCess")
            Else
                txtTotMRP.Text = 0
                txtTotTrade.Text = 0
                txtTotDisc.Text = 0
                txtTotAddition.Text = 0
                txtTotNet.Text = 0
                txtTotTax.Text = 0
                txtTotCess.Text = 0
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the item list in Purchase mode as a dialog and returns myChoice, read from the form
    ''' after it closes.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim myfrmItemListGrid As New frmItemListGrid
            myfrmItemListGrid.myEntryMode = "Purchase"
            myfrmItemListGrid.ShowDialog()
            myfrmItemListGrid.Dispose()
            Return myfrmItemListGrid.myChoice
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function


    ''' <summary>
    ''' The WHERE 1 = 0 query returns no rows but the same columns, so controls bound to obs1 still
    ''' get a schema when obs is empty.
    ''' </summary>
    Private Sub frmPurTranWholesaleGST_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        SplashScreenManager1.CloseWaitForm()
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " + _
                                                 obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0", -100)
        End If
    End Sub

    ''' <summary>
    ''' Stops the edit with a message when there is no record. Otherwise it reloads obs1 for the
    ''' row's item, shows its unit, and keeps the item id, the current total quantity in
    ''' StockBeforeEdit and the reference.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            RecNavigator1.DeRefresh()
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " + _
                                                 obs.Current("ItemID").ToString, -100)
                lblUnit.Text = obs1.Current("UnitSymbol")
                lnItemID = obs.Current("itemID")
                StockBeforeEdit = txtTotQty.Value
                myReferance = obs.Current("referance").ToString
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the trimmed HSN text to the items row whose hID is tmpItemID.
    ''' </summary>
    Private Sub UpdateItem(ByVal tmpItemID As Integer)

        Dim so As New sUpdateSQL
        so.TABLEc = "items"
        so.SETc = GetExpr("hsn", txtHSN.Text.ToString.Trim, eDataType.Strings)
        so.WHEREc = "hID = " + tmpItemID.ToString

        Try
            ' A failure is shown as the message and then the stack trace, and is not raised again.
            oSQL.Run.UpdateCommand(so.GetSql)
        Catch exp As Exception
            MessageBox.Show(exp.Message)
            MessageBox.Show("Stack Trace: " + vbNewLine + exp.StackTrace)
        Finally

        End Try

        Try
            oSQL.Run.UpdateCommand(so.GetSql)
        Catch exp As Exception
            MessageBox.Show(exp.Message)
            MessageBox.Show("Stack Trace: " + vbNewLine + exp.StackTrace)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Pressing N turns a typed amount into a percent of the bill: amount*100 / (rate*qty), so 5 on
    ''' rate 5 and qty 10 gives 10. The caret moves to the end and focus moves on to trade discount.
    ''' All three values must be positive.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(sender As Object, _
                               e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = (txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value)
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the vendor's item discount percent from item_discount, or 0. The count query runs
    ''' first, so the percent is read only when a row with a non-null percent exists.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myVendorID As Integer, ByVal myitemID As Integer) As Decimal
        Try
            Dim lnDiscPer As Decimal = 0
            Dim myCount = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " + myVendorID.ToString + _
                                            " AND itemID = " + myitemID.ToString + " AND (idiscPercent is not null)", eConnString.BussinessOrData)
            If myCount IsNot Nothing Then
                If myCount > 0 Then
                    lnDiscPer = CDec(oSQL.Run.GetValue("SELECT idiscPercent FROM item_discount WHERE vendorid= " + myVendorID.ToString + _
                                                       " AND itemID = " + myitemID.ToString, eConnString.BussinessOrData))
                End If
            End If
            Return lnDiscPer
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

End Class
End Namespace
